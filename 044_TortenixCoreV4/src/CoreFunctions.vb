' Static helpers for a desktop client. They probe the environment through the registry and native
' calls, merge record values into template text, and rewrite image sources in HTML. There are
' field validators that show an error window and return False, and routines that merge toolbar and
' ribbon tools into a destination toolbars manager. The only mutable state held here is the cached
' version number in MSWordVersion; product, proxy, connection and favourites helpers read shared
' data kept in Common and Connector. The ribbon and toolbar merges first clone each source tool
' into the destination manager under the prefix plus its key, then place instances through the
' Add* helpers, which refer to tools only by that prefixed key.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

Public Class CoreFunctions

    ''' <summary>
    ''' Bit masks tested against the flags word that InternetGetConnectedStateEx fills in;
    ''' IsConnectionAvailable turns them into the connection type text.
    ''' </summary>
    Private Const INTERNET_CONNECTION_MODEM As Long = &H1&
    Private Const INTERNET_CONNECTION_LAN As Long = &H2&
    Private Const INTERNET_CONNECTION_PROXY As Long = &H4&
    Private Const INTERNET_RAS_INSTALLED As Long = &H10&
    Private Const INTERNET_CONNECTION_OFFLINE As Long = &H20&
    Private Const INTERNET_CONNECTION_CONFIGURED As Long = &H40&

    ''' <summary>
    ''' URI that RefreshProxy asks the system proxy about; only its bypass status and the proxy
    ''' returned for it are used, never a request to it.
    ''' </summary>
    Public Const PROXY_TEST_ADDRESS As String = "https://web01.example"  'Any address on the world wide web would suffice I would expect.

    ''' <summary>
    ''' The ANSI entry point is bound explicitly; VBByRefStr lets the native call write the
    ''' connection name into the caller's preallocated String buffer, whose length is passed as
    ''' dwNameLen.
    ''' </summary>
    Private Declare Ansi Function InternetGetConnectedStateEx Lib "wininet.dll" Alias "InternetGetConnectedStateExA" (ByRef lpdwFlags As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszConnectionName As String, ByVal dwNameLen As Integer, ByVal dwReserved As Integer) As Integer

    ''' <summary>
    ''' Fills the StringBuilder with the long form of a short path; cchBuffer is the builder's
    ''' capacity in characters, and Auto picks the string width at run time.
    ''' </summary>
    Private Declare Auto Function GetLongPathName Lib "kernel32.dll" Alias "GetLongPathName" (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszShortPath As String, ByVal lpszLongPath As System.Text.StringBuilder, ByVal cchBuffer As Int32) As Int32
    ''' <summary>
    ''' Cache for GetWordVersion: -1 means not probed yet, 0 means nothing was found or the probe
    ''' failed, and any other value is kept for the life of the process.
    ''' </summary>
    Private Shared MSWordVersion As Integer = -1
    ''' <summary>
    ''' Mirrors the structure the shell fills in for SHGetFileInfo; a VB Structure is laid out
    ''' sequentially, and the ByValTStr fields become fixed inline buffers of 260 and 80 characters,
    ''' so Marshal.SizeOf gives the size the call expects.
    ''' </summary>
    Private Structure SHFILEINFO

        Public IconHandle As IntPtr   ' : icon
        Public IconIndex As Integer   ' : icoIndex
        Public Attributes As Integer    ' : SFGAO_ flags
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
        Public DisplayString As String '    : Display name (or path)
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> _
        Public TypeName As String  '    : Type name
    End Structure

    ''' <summary>
    ''' Returns a nonzero handle on success; FindAssocIcon treats zero as failure and reads the icon
    ''' handle from the filled structure.
    ''' </summary>
    Private Declare Auto Function SHGetFileInfo Lib "Shell32.dll" _
 (<MarshalAs(UnmanagedType.VBByRefStr)> ByVal path As String, ByVal attributes As Integer, ByRef info As SHFILEINFO, ByVal infoSize As Integer, ByVal flags As Integer) As IntPtr

    ''' <summary>
    ''' The machine name is lowered before its first eight characters are compared, so the prefix
    ''' test ignores case; a name shorter than eight characters simply compares what Mid returns and
    ''' fails.
    ''' </summary>
    Public Shared Function IsRunningOnTortenixMachine() As Boolean
        If Mid(My.Computer.Name.ToLower, 1, 8) = "tortenix" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Resolves an extension such as ".txt" in two registry hops: its default value names a file
    ''' type, and that type's DefaultIcon default value gives "path,index" or just a path. Every
    ''' missing key or empty value ends in Nothing, and any exception on the way is swallowed into
    ''' Nothing as well. The caller owns the returned Icon.
    ''' </summary>
    Public Shared Function FindAssocIcon(Ext As String) As Icon
        Try
            Dim Key = Registry.ClassesRoot.OpenSubKey(Ext)
            If (Not Key Is Nothing) Then
                ' The default value is read by passing an empty name; DirectCast throws if the
                ' value is not a string, which the Catch turns into Nothing.
                Dim FileType As String = DirectCast(Key.GetValue(""), String)

                ' In VB, comparing a String to Nothing treats Nothing as empty, so both tests
                ' reject the same empty value.
                If (Not FileType = Nothing AndAlso Not FileType = String.Empty) Then
                    Key = Registry.ClassesRoot.OpenSubKey(FileType)
                    If (Not Key Is Nothing) Then
                        Key = Key.OpenSubKey("DefaultIcon")
                        If (Not Key Is Nothing) Then
                            Dim Value As String = DirectCast(Key.GetValue(""), String)
                            If (Not Value = Nothing AndAlso Not Value = String.Empty) Then
                                Dim iconPath As String
                                Dim IconIndex As Integer = -1
                                'save the path
                                Dim index = Value.LastIndexOf(","c)
                                'if has index
                                If (index > 0) Then
                                    ' For "C:\app.exe,2" the comma sits at 10, so the path is
                                    ' "C:\app.exe" and the text after it is "2". A comma at
                                    ' position 0 falls to the Else branch and keeps the whole
                                    ' value as the path.
                                    iconPath = Value.Substring(0, index)

                                    'get index

                                    If (index < Value.Length - 1) Then
                                        ' A trailing comma leaves IconIndex at -1; non-numeric
                                        ' text after the comma makes Convert.ToInt32 throw, and
                                        ' the Catch returns Nothing.
                                        IconIndex = Convert.ToInt32(Value.Substring(index + 1))
                                    End If

                                Else
                                    'no index- case "C:\sample.ico"
                                    iconPath = Value
                                End If

                                'we will get the icon now

                                'create struct to fill
                                Dim fileInfo As New SHFILEINFO()

                                ' Removes surrounding quotes when present: a quoted C:\app.exe
                                ' becomes C:\app.exe. A zero handle
                                ' raises the exception below, which the Catch turns into Nothing.
                                Dim hImg As IntPtr = SHGetFileInfo(iconPath.Trim(""""c), 0, fileInfo, Marshal.SizeOf(fileInfo), 256)
                                If hImg = IntPtr.Zero Then
                                    Throw New ApplicationException("Could not retrieve icon")
                                End If

                                'create the icon
                                Dim ctorParams = {GetType(IntPtr), GetType(Boolean)}
                                ' The Icon constructor taking a handle and ownership is not public, so it is
                                ' located through reflection; if it cannot be found or invoked,
                                ' the exception lands in the Catch and Nothing is returned. The icon
                                ' owns the shell's handle and destroys it when disposed or finalized.
                                Dim ctor = GetType(Icon).GetConstructor(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, ctorParams, Nothing)
                                Return CType(ctor.Invoke({fileInfo.IconHandle, True}), Icon)
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any failure along the registry, shell or reflection path gives Nothing rather than
            ' an exception, so callers must handle a missing icon.
            Return Nothing
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Probes the current user's registry from the newest version key down and returns the first
    ''' match mapped to a year (16.0 gives 2016, 8.0 gives 97). The result, including 0 for none
    ''' found or a failed read, is cached in MSWordVersion, so registry changes after the first call
    ''' are not seen.
    ''' </summary>
    Public Shared Function GetWordVersion() As Integer

        If MSWordVersion = -1 Then
            Try
                ' The order of the ElseIf chain matters: when several version keys exist, the
                ' newest one wins.
                If Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\16.0\Word") IsNot Nothing Then
                    MSWordVersion = 2016
                ElseIf Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\15.0\Word") IsNot Nothing Then
                    MSWordVersion = 2013
                ElseIf Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\14.0\Word") IsNot Nothing Then
                    MSWordVersion = 2010
                ElseIf Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\12.0\Word") IsNot Nothing Then
                    MSWordVersion = 2007
                ElseIf Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\11.0\Word") IsNot Nothing Then
                    MSWordVersion = 2003
                ElseIf Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\10.0\Word") IsNot Nothing Then
                    MSWordVersion = 2002
                ElseIf Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\9.0\Word") IsNot Nothing Then
                    MSWordVersion = 2000
                ElseIf Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\8.0\Word") IsNot Nothing Then
                    MSWordVersion = 97
                Else
                    MSWordVersion = 0
                End If
            Catch ex As Exception
                ' A failure to read the registry is cached as 0 like an absent install, so it is
                ' not retried.
                MSWordVersion = 0
            End Try

        End If
        Return MSWordVersion

    End Function

    ''' <summary>
    ''' Writes every row error in the data set to the console, then clears them. Each affected row
    ''' prints one line per column, with an empty text for columns without an error. Because the
    ''' errors are cleared, a second call prints nothing for the same rows.
    ''' </summary>
    Public Shared Sub PrintAllErrs(ByVal myDataSet As System.Data.DataSet)


        Dim rowErrors() As DataRow
        Dim tTable As DataTable
        Dim tCol As DataColumn
        Dim i As Integer

        For Each tTable In myDataSet.Tables
            ' Tables without errors are skipped; GetErrors returns only the rows flagged with
            ' errors.
            If tTable.HasErrors Then

                'Get an array of all rows with errors
                rowErrors = tTable.GetErrors()

                For i = 0 To rowErrors.GetUpperBound(0)
                    'Print the error and it's column name.
                    'Use the column name to get the text of
                    'the error.

                    For Each tCol In tTable.Columns
                        ' GetColumnError returns an empty string for a clean column, so each
                        ' affected row prints all of its columns.
                        Console.WriteLine("{0}: {1}", tCol.ColumnName, rowErrors(i).GetColumnError(tCol))
                    Next tCol

                    'Clear the row errors
                    rowErrors(i).ClearErrors()

                Next i
            End If
        Next

    End Sub


    ''' <summary>
    ''' Turns a minute count into text. For 125, hours = 2 and mins = 125 - 120 = 5, giving "2 hrs 5
    ''' mins". For 61 the result is "1hr 1 min", and for 0 it is an empty string.
    ''' </summary>
    Public Shared Function GetHoursAndMinutes(ByVal Duration As Integer) As String

        Dim hours As Integer
        Dim mins As Integer
        Dim txthoursandmins As String

        ' Integer division truncates, so the remainder on the next line is always 0 to 59 for
        ' non-negative input.
        hours = Duration \ 60
        mins = Duration - (hours * 60)

        txthoursandmins = ""
        ' Case 0 adds nothing, so 60 yields only the hours part with its trailing space.
        Select Case hours
            Case 0
            Case 1
                txthoursandmins = 1 & "hr "
            Case Else
                txthoursandmins = hours & " hrs "
        End Select

        Select Case mins
            Case 0
            Case 1
                txthoursandmins = txthoursandmins & "1 min"
            Case Else
                txthoursandmins = txthoursandmins & mins & " mins"
        End Select

        Return txthoursandmins

    End Function

    ''' <summary>
    ''' An empty list means the item applies to every product. Otherwise the comma-separated names
    ''' are compared without case against the current product key. Entries are not trimmed: "a, b"
    ''' yields " b", which does not match "b".
    ''' </summary>
    Public Shared Function IncludeItemWithThisProduct(ByVal Products As String) As Boolean

        ' The function-name variable doubles as the result: it starts True and is cleared to False
        ' only once a non-empty list has to be searched.
        IncludeItemWithThisProduct = True
        If Products <> "" Then
            IncludeItemWithThisProduct = False
            Dim GivenProducts() As String = Products.Split(CChar(","))
            For Each Product As String In GivenProducts
                If Product.ToLower = Common.Product.Key.ToLower() Then
                    IncludeItemWithThisProduct = True
                    Exit For
                End If
            Next
        End If

        Return IncludeItemWithThisProduct

    End Function

    ''' <summary>
    ''' Asks wininet whether an internet connection is configured and, when it is, returns True and
    ''' fills the two ByRef outputs with the connection name and a type description. When the call
    ''' reports no connection, False is returned and both outputs keep the values the caller passed
    ''' in.
    ''' </summary>
    Public Shared Function IsConnectionAvailable(Optional ByRef ConnectionType As String = "", Optional ByRef sConnectionName As String = "") As Boolean

        Dim flags As Integer
        Dim connected As Boolean
        Dim sBuffer As String = ""

        ' The buffer is 513 null characters while 512 is declared to the API, which leaves room
        ' for a terminating null after the longest name.
        sBuffer = sBuffer.PadRight(513, ChrW(0))
        connected = (0 <> InternetGetConnectedStateEx(flags _
         , sBuffer, 512, 0&))

        ' InternetGetConnectedStateEx doesn't always seem to detect LAN
        ' connections (such as routers).

        If (connected) Then
            ' The API writes a null-terminated name into the padded buffer; everything before the
            ' first null is the name. InStr is 1-based, so i - 1 characters are kept.
            Dim i As Long = InStr(sBuffer, vbNullChar)
            If (i > 0) Then
                sConnectionName = Left$(sBuffer, i - 1)
            End If

            ' LAN wins over modem when both bits are set. If neither is set, ConnectionType keeps
            ' its incoming value and the suffixes below are appended to it.
            If (flags And INTERNET_CONNECTION_LAN) Then
                ConnectionType = "LAN"
            ElseIf (flags And INTERNET_CONNECTION_MODEM) Then
                ConnectionType = "Modem"
            End If

            ' Suffixes accumulate in this order. Flags of &H2 Or &H4 give "LAN (Proxy)", and &H1
            ' Or &H10 give "Modem (Remote)".
            If (flags And INTERNET_CONNECTION_PROXY) Then
                ConnectionType = ConnectionType & " (Proxy)"
            End If

            If (flags And INTERNET_RAS_INSTALLED) Then
                ConnectionType = ConnectionType & " (Remote)"
            End If

            If (flags And INTERNET_CONNECTION_OFFLINE) Then
                ConnectionType = ConnectionType & " (Offline)"
            End If

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Replaces each {Tag} in the text with the matching value from dataItem: a DataRow column, a
    ''' property, or a property of the object held in its tblContact property. Values are formatted
    ''' by column type, and tags that resolve to nothing, or whose value cannot be converted, stay
    ''' in the text unchanged. Text beginning with the RTF header uses &lt;&lt; and &gt;&gt; as
    ''' delimiters instead. dataItem is used late-bound, so a wrong type fails at run time.
    ''' </summary>
    Public Shared Function MergeContentText(ByVal MergedContent As String, ByVal dataItem As Object) As String

        Dim StartMergeText As String = "{"
        Dim EndMergeText As String = "}"

        Dim jumpCh As Integer = 1
        ' jumpCh is the width of the start delimiter; it drives both the tag extraction and how
        ' far past the end delimiter the replacement resumes.
        If Mid(MergedContent, 1, 5) = "{\rtf" Then
            'This occurs when we save an html doc as a word doc then save back as html
            StartMergeText = "<<"
            EndMergeText = ">>"
            jumpCh = 2
        End If

        Dim MergeText As String = MergedContent
        Dim ch As Integer
        Dim ch2 As Integer
        ' IndexOf is 0-based while Mid is 1-based; the + 1 adjustments below convert between them.
        ch = MergeText.IndexOf(StartMergeText)
        Do Until ch < 0

            ' With the << delimiter this test never matches, so every << is treated as a tag.
            If Mid(MergeText, ch + 1, 2) <> "{\" Then 'If it is "{\" then we are within a Microsoft trailer which should not be merged

                ' The end is searched from one past the start. If no end delimiter is found,
                ' IndexOf gives -1, the test below is true, and merging stops, leaving the rest of
                ' the text as it is.
                ch2 = MergeText.IndexOf(EndMergeText, ch + 1)
                If ch2 < ch Then Exit Do
                Dim newtext As String = ""
                ' For "Dear {Name}," the brace is at 5 and the closing brace at 10, so Mid from 7
                ' for 10 - 5 - 1 = 4 characters gives "Name". With << and >> the same arithmetic
                ' skips two characters at each end.
                Dim TagText As String = Mid(MergeText, ch + 1 + jumpCh, ch2 - ch - jumpCh)
                Dim DataType As String = ""

                Dim instProp As Reflection.PropertyInfo = Nothing
                Dim dataValue As Object = Nothing
                ' Only the DataRow branch sets DataType. Values read from properties keep an empty
                ' DataType and are converted by the Case Else below with CStr.
                If TypeOf dataItem Is DataRow Then
                    If dataItem.Table.Columns.Contains(TagText) Then
                        DataType = dataItem.table.columns(TagText).DataType.ToString.ToLower
                        dataValue = dataItem(TagText)
                    End If
                Else
                    ' Property lookup is by exact name and public instance properties only; a
                    ' missing property returns Nothing rather than throwing.
                    instProp = dataItem.GetType().GetProperty(TagText)
                    If instProp Is Nothing Then
                        'Special for newtab quick menu - Does not use a dataview. If this pre-fix is there then get contact information
                        instProp = dataItem.GetType().GetProperty("tblContact")
                        If Not instProp Is Nothing Then
                            Dim childobject As Object = instProp.GetValue(dataItem, Nothing)
                            If Not childobject Is Nothing Then
                                instProp = childobject.GetType().GetProperty(TagText)
                                If Not instProp Is Nothing Then
                                    dataValue = instProp.GetValue(childobject, Nothing)
                                End If
                            End If
                        End If
                    Else
                        dataValue = instProp.GetValue(dataItem, Nothing)
                    End If
                End If
                Try
                    If dataValue IsNot Nothing Then


                        ' DataType is the column's .NET type name in lower case, such as
                        ' "system.int32".
                        Select Case DataType
                            Case "system.byte"
                                ' The pattern has one fewer "#" than the value has characters,
                                ' followed by "0". For 1234 the pattern is "###0", giving "1234",
                                ' so a zero still prints as "0".
                                newtext = Format(dataValue, New String("#"c, (CStr(dataValue)).Length - 1) & "0")
                            Case "system.int16", "system.int32", "system.int64", "system.bigint"
                                newtext = Format(dataValue, New String("#"c, (CStr(dataValue)).Length - 1) & "0")
                            Case "system.double", "system.decimal", "system.single"
                                ' The integer part is sized from CLng of the value, and at most
                                ' two decimals are kept. For 3.75, CLng gives 4, the pattern is
                                ' "#.##", and the text is "3.75".
                                newtext = Format(dataValue, New String("#"c, CStr(CLng(dataValue)).Length) & ".##")
                            Case "system.date", "system.datetime"
                                ' DBNull is not Nothing, so null database dates reach this branch
                                ' and become empty, which leaves the tag in place.
                                If dataValue Is DBNull.Value Then
                                    newtext = ""
                                Else
                                    newtext = Format(dataValue, "Medium Date")
                                End If
                            Case "system.guid"
                                newtext = dataValue.ToString
                            Case "system.boolean"
                                If dataValue Then
                                    newtext = "Yes"
                                Else
                                    newtext = "No"
                                End If
                            Case Else
                                newtext = CStr(dataValue)
                        End Select
                    Else
                        ' Only $todaysdate has a built-in value when nothing was resolved from the
                        ' data item; any other unresolved tag gets empty text.
                        Select Case TagText.ToLower
                            Case "$todaysdate"
                                newtext = Format(Now.Date, "Medium Date")
                            Case Else
                                newtext = ""
                        End Select
                    End If
                Catch ex As Exception
                    newtext = ""
                End Try

                ' An empty value leaves the tag untouched. Otherwise the text before the start
                ' delimiter, the new value, and everything after the end delimiter are joined
                ' together.
                If newtext <> "" Then
                    MergeText = Mid(MergeText, 1, ch) & newtext & Mid(MergeText, ch2 + 1 + jumpCh)
                End If

            End If

            ' Searching resumes one character past the replaced position, so the text just
            ' inserted is scanned for further delimiters as well.
            ch = MergeText.IndexOf(StartMergeText, ch + 1)

        Loop
        Return MergeText

    End Function


    ''' <summary>
    ''' Runs the SQL text on a fresh connection built from the current shared connection string and
    ''' returns the filled DataSet. Fill opens and closes the connection itself when it is closed.
    ''' Failures propagate to the caller.
    ''' </summary>
    Public Shared Function GetDataFromSQLCommand(ByVal Sql As String) As DataSet

        Dim myDataSet As New DataSet
        Dim Conn As New SqlClient.SqlConnection(Connector.ConnectorSharedData.curConnection.ConnectionString)
        Dim sqlCmd As New SqlClient.SqlCommand(Sql, Conn)
        sqlCmd.CommandType = CommandType.Text
        Dim da As New SqlClient.SqlDataAdapter(sqlCmd)

        Try
            da.Fill(myDataSet)
        Catch ex As Exception
            Throw ex
        End Try
        Return myDataSet

    End Function

    ''' <summary>
    ''' Joins the message of the exception and of each inner exception with single spaces, outermost
    ''' first. An exception "Outer" wrapping "Inner" gives "Outer Inner".
    ''' </summary>
    Public Shared Function GetCompleteErrorText(ByVal ex As Exception) As String

        'ex.Message - as default
        Dim errText As String = ex.Message

        'Look into inner exceptions
        While Not (ex.InnerException Is Nothing)
            ' The parameter is reassigned while walking down the chain; being ByVal, the caller's
            ' reference is unaffected.
            ex = ex.InnerException
            'adding each inner exception message
            errText = errText & " " & ex.Message
        End While
        Return errText

    End Function

    ''' <summary>
    ''' With preserveAspectRatio set, the image is scaled by the smaller of the two ratios so it
    ''' fits inside size. A 400x200 image into 100x100 gives ratios 0.25 and 0.5, so it uses 0.25
    ''' and becomes 100x50. Without it, the image is stretched to exactly size.
    ''' </summary>
    Public Shared Function ResizeImage(ByVal image As Image, ByVal size As Size, Optional ByVal preserveAspectRatio As Boolean = True) As Image
        Dim newWidth As Int32
        Dim newHeight As Int32
        If preserveAspectRatio Then
            Dim originalWidth As Int32 = image.Width
            Dim originalHeight As Int32 = image.Height
            Dim percentWidth As Single = CSng(size.Width) / CSng(originalWidth)
            Dim percentHeight As Single = CSng(size.Height) / CSng(originalHeight)
            ' Taking the smaller ratio keeps both dimensions within the target box.
            Dim percent As Single = If(percentHeight < percentWidth, percentHeight, percentWidth)
            newWidth = CInt(originalWidth * percent)
            newHeight = CInt(originalHeight * percent)
        Else
            newWidth = size.Width
            newHeight = size.Height
        End If
        Return ResizeImage(image, newWidth, newHeight)
    End Function

    ''' <summary>
    ''' Scales the width by the same ratio as the height. A 400x200 image at height 100 uses 0.5 and
    ''' becomes 200x100.
    ''' </summary>
    Public Shared Function ResizeImage(ByVal image As Image, ByVal NewHeight As Integer) As Image
        Dim newWidth As Int32
        Dim Percent As Single = CSng(NewHeight) / CSng(image.Height)
        ' Integer times Single is Single, and the implicit conversion to Int32 rounds.
        newWidth = image.Width * Percent
        Return ResizeImage(image, newWidth, NewHeight)
    End Function

    ''' <summary>
    ''' Draws the source onto a new bitmap of the requested size. The caller owns both the returned
    ''' image and the source, which is not disposed here. A width or height of zero or less makes
    ''' the Bitmap constructor throw.
    ''' </summary>
    Private Shared Function ResizeImage(ByVal image As Image, ByVal newWidth As Integer, ByVal newHeight As Integer) As Image
        Dim newImage As Image = New Bitmap(newWidth, newHeight)
        Using graphicsHandle As Graphics = Graphics.FromImage(newImage)
            graphicsHandle.InterpolationMode = Drawing2D.InterpolationMode.Low
            graphicsHandle.DrawImage(image, 0, 0, newWidth, newHeight)
        End Using
        Return newImage
    End Function


    Public Shared Function ValidMultiEmail(ByVal EmailAddresses As String) As Boolean

        Dim v_Boolean As Boolean = True
        For Each Email As String In EmailAddresses.Split(CChar(";"))
            If Email.Trim() <> "" Then
                v_Boolean = ValidEmail(Email.Trim())
                If Not v_Boolean Then
                    Exit For
                End If
            End If
        Next
        Return v_Boolean

    End Function

    ''' <summary>
    ''' Pattern check only. The local part is one or more listed characters, followed by "@" and
    ''' dot-separated domain labels of 1 to 63 letters, digits or hyphens that neither start nor end
    ''' with a hyphen. A single label, as in "user@localhost", is accepted.
    ''' </summary>
    Public Shared Function ValidEmail(ByVal EmailAddress As String) As Boolean

        Return Regex.IsMatch(EmailAddress, "^[a-zA-Z0-9.!#$%&""'*+/=?^_`{|}~-]+@[a-zA-Z0-9](?:[a-zA-Z0-9-]{0,61}[a-zA-Z0-9])?(?:\." + "[a-zA-Z0-9](?:[a-zA-Z0-9-]{0,61}[a-zA-Z0-9])?)*$")

    End Function

    ''' <summary>
    ''' Sets the process-wide default web proxy from the system settings, overridden by the server,
    ''' port and login stored in the current connection settings. It does nothing when those
    ''' settings are Nothing. The system proxy is installed first so it can be queried for the test
    ''' URI.
    ''' </summary>
    Public Shared Sub RefreshProxy()

        If Not Connector.ConnectorSharedData.curConnectionSettings Is Nothing Then
            System.Net.WebRequest.DefaultWebProxy = System.Net.WebRequest.GetSystemWebProxy  'Default web proxy will now contain the one set in the registry if one has been specified.  Otherwise it will be empty
            'This will look up the proxy set in the registry and will automatically add login details if this is set in the registry using the "system.net" section of the app.config file
            'IE also has special settings in the registry so even though the details are stored in the app.config file, if they have not been set in IE then the proxy will not work
            Dim examplewebrequest As System.Net.IWebProxy = System.Net.WebRequest.DefaultWebProxy
            ' When the system proxy is used for the test URI, a WebProxy is built from the proxy
            ' it returns and then adjusted from the settings.
            If Not examplewebrequest.IsBypassed(New Uri(PROXY_TEST_ADDRESS)) Then
                Dim newwebproxy As System.Net.WebProxy = New System.Net.WebProxy(examplewebrequest.GetProxy(New Uri(PROXY_TEST_ADDRESS)))
                newwebproxy.UseDefaultCredentials = True
                Dim ProxySet As Boolean = False
                If Connector.ConnectorSharedData.curConnectionSettings.ProxyServer <> "" Then
                    'Override with proxy from setup
                    newwebproxy.Address = New Uri(String.Format("http://{0}:{1}", Connector.ConnectorSharedData.curConnectionSettings.ProxyServer, Connector.ConnectorSharedData.curConnectionSettings.ProxyPortNo))
                    ProxySet = True
                Else
                    'leave as per registry
                    newwebproxy.Address = examplewebrequest.GetProxy(New Uri(PROXY_TEST_ADDRESS))
                    ProxySet = True
                End If
                If Connector.ConnectorSharedData.curConnectionSettings.ProxyUsername <> "" Then
                    'Override with login from setup
                    newwebproxy.Credentials = New System.Net.NetworkCredential(Connector.ConnectorSharedData.curConnectionSettings.ProxyUsername, Connector.ConnectorSharedData.curConnectionSettings.getPlainTextPassword)
                    ProxySet = True
                Else
                    'leave as per registry
                End If
                ' ProxySet is True on both branches above, so the new proxy always replaces the
                ' default in this branch.
                If ProxySet Then
                    System.Net.WebRequest.DefaultWebProxy = newwebproxy
                End If
            Else
                'This else suggests that there is a proxy in the registry but it is being bypassed. I have found that this just sometimes pops up when making webqueries. (used in the update function) 
                'Now, without testing, it may be that if a proxy is being bypassed we still want to use the one in theregistry - we cannot be sure.
                'There may be another explanation and indeed, if we get to here, maybe we should just leave it - however, I dont think the update is working properly from here.
                If Connector.ConnectorSharedData.curConnectionSettings.ProxyServer <> "" Then
                    ' Reached only when the system proxy bypasses the test URI and a server is
                    ' configured; that server and port are then used with default credentials, or
                    ' the stored login when one is set.
                    Dim newwebproxy As System.Net.WebProxy = New System.Net.WebProxy(Connector.ConnectorSharedData.curConnectionSettings.ProxyServer, Connector.ConnectorSharedData.curConnectionSettings.ProxyPortNo)
                    newwebproxy.UseDefaultCredentials = True
                    Dim ProxySet As Boolean = False
                    ProxySet = True
                    If Connector.ConnectorSharedData.curConnectionSettings.ProxyUsername <> "" Then
                        'Override with login from setup
                        newwebproxy.Credentials = New System.Net.NetworkCredential(Connector.ConnectorSharedData.curConnectionSettings.ProxyUsername, Connector.ConnectorSharedData.curConnectionSettings.getPlainTextPassword)
                    End If
                    System.Net.WebRequest.DefaultWebProxy = newwebproxy
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' An empty address is accepted. Otherwise an invalid address shows an error window and returns
    ''' False.
    ''' </summary>
    Public Shared Function ValidEmailCheck(ByVal EmailAddress As String) As Boolean

        If EmailAddress <> "" Then
            If Not ValidEmail(EmailAddress) Then
                ShowErrorMessage("Please enter a valid email address.", "Email")
                Return False
            End If
        End If
        Return True

    End Function

    ''' <summary>
    ''' The five number checks below share ValidNumberCheck and differ only in the field name shown
    ''' in the error title.
    ''' </summary>
    Public Shared Function ValidEmergencyNoCheck(ByVal MobNo As String) As Boolean
        Return ValidNumberCheck(MobNo, "Emergency Number")
    End Function

    Public Shared Function ValidMobTelNoCheck(ByVal MobNo As String) As Boolean
        Return ValidNumberCheck(MobNo, "Mobile Telephone Number")
    End Function

    Public Shared Function ValidHomeTelNoCheck(ByVal HomeNo As String) As Boolean
        Return ValidNumberCheck(HomeNo, "Home Telephone Number")
    End Function

    Public Shared Function ValidFaxNoCheck(ByVal FaxNo As String) As Boolean
        Return ValidNumberCheck(FaxNo, "Fax Number")
    End Function

    Public Shared Function ValidBusNoCheck(ByVal BusNo As String) As Boolean
        Return ValidNumberCheck(BusNo, "Business Number")
    End Function

    ''' <summary>
    ''' Empty input passes. Otherwise the number may be at most 20 characters long, must start with
    ''' "+", a space or a digit, and may contain only digits and spaces after that. "+44 1234"
    ''' passes, while "01-234" fails at the hyphen. Each failure shows its own message and returns
    ''' False.
    ''' </summary>
    Private Shared Function ValidNumberCheck(ByVal Number As String, ByVal FieldName As String) As Boolean

        If Number <> "" Then
            ' Length 20 is still accepted; only 21 or more fails.
            If Number.Length > 20 Then
                ShowErrorMessage("Please enter less than 20 Characters", FieldName)
                Return False
            End If
            If Number(0) <> "+" AndAlso Number(0) <> " " AndAlso Not Char.IsNumber(Number(0)) Then
                ShowErrorMessage("Please enter a number starting with either ""+"", a space or a number digit", FieldName)
                Return False
            End If
            ' The loop starts at index 1 because the first character was already checked with its
            ' own wider rule, which also allows "+".
            If Number.Length > 1 Then
                For cnt As Integer = 1 To Number.Length - 1
                    If Number.Chars(cnt) <> " " AndAlso Not Char.IsNumber(Number.Chars(cnt)) Then
                        ShowErrorMessage("A number can only contain number digits and spaces", FieldName)
                        Return False
                    End If
                Next
            End If
        End If
        Return True

    End Function

    ''' <summary>
    ''' An empty sort code passes. Otherwise it must be exactly six digits, so "123456" passes and
    ''' "12-34-56" fails.
    ''' </summary>
    Public Shared Function ValidDDSortCodeCheck(ByVal DDSortCode As String) As Boolean

        If DDSortCode <> "" Then
            Dim v_Boolean As Boolean = System.Text.RegularExpressions.Regex.IsMatch(DDSortCode, "^(\d){6}$")
            If Not v_Boolean Then
                ShowErrorMessage("Please enter a valid sort code.", "Sort Code")
                Return False
            End If
        End If
        Return True
    End Function

    Public Shared Function ValidAccountNoCheck(ByVal DDAccountNo As String) As Boolean

        If DDAccountNo <> "" Then
            ' Seven or eight digits with nothing else; "1234567" and "12345678" pass, and "123456"
            ' fails.
            Dim v_Boolean As Boolean = System.Text.RegularExpressions.Regex.IsMatch(DDAccountNo, "^(\d){7,8}$")
            If Not v_Boolean Then
                ShowErrorMessage("Please enter a valid account number", "Account Number")
                Return False
            End If
        End If
        Return True
    End Function

    Public Shared Function ValidHoursCheck(ByVal Hours As String) As Boolean

        If Hours <> "" Then
            ' One or more digits only, so "08" passes while "8.5" and "-1" fail.
            Dim v_Boolean As Boolean = System.Text.RegularExpressions.Regex.IsMatch(Hours, "^[0-9]+$")
            If Not v_Boolean Then
                ShowErrorMessage("Hours must only contain digits 0-9", "Hours")
                Return False
            End If
        End If
        Return True

    End Function

    Public Shared Function ValidAssessementValueCheck(ByVal AssessmentValue As String) As Boolean

        If AssessmentValue <> "" Then
            Dim v_Boolean As Boolean = System.Text.RegularExpressions.Regex.IsMatch(AssessmentValue, "^[0-9]+$")
            If Not v_Boolean Then
                ShowErrorMessage("Assessment value must only contain digits 0-9", "Assessment Code")
                Return False
            End If
        End If
        Return True

    End Function

    ''' <summary>
    ''' Accepts empty input or a single digit from 0 to 6. "06" fails because of its length, and "7"
    ''' fails the range check.
    ''' </summary>
    Public Shared Function ValidNECheck(ByVal NEValue As String) As Boolean

        If NEValue <> "" Then
            Dim v_Boolean As Boolean = System.Text.RegularExpressions.Regex.IsMatch(NEValue, "^[0-9]+$")
            ' Or does not short-circuit, so Val runs even on text the regex has already rejected;
            ' Val does not throw on such text.
            If Not v_Boolean Or NEValue.Length > 1 Or Val(NEValue) < 0 Or Val(NEValue) > 6 Then
                ShowErrorMessage("The National Equivalent Value must be in the range 0 to 6", "National Equivalent")
                Return False
            End If
        End If
        Return True

    End Function

    ''' <summary>
    ''' Disposes the whole control tree depth-first, so children are disposed before the control
    ''' that holds them.
    ''' </summary>
    Public Shared Sub DisposeChildControls(ByVal ctl As Control)

        For Each subCtl As Control In ctl.Controls
            DisposeChildControls(subCtl)
        Next
        ctl.Dispose()

    End Sub


    Public Shared Function GetLongName(ByVal ShortName As String) As String

        ShortName = ShortName.Replace("file:///", "")
        Dim sb As New Text.StringBuilder(256)
        GetLongPathName(ShortName, sb, sb.Capacity)
        Return sb.ToString

    End Function

    ''' <summary>
    ''' Writes each embedded image data URI to a temporary file and puts that file's path into the
    ''' text in place of the URI. Each match runs from "data:" to the end of its line. The encoding
    ''' group is not checked, so all data is decoded as Base64. Any failure returns the original
    ''' input unchanged, discarding replacements already made.
    ''' </summary>
    Public Shared Function ConvertInlineImagesToSystemImages(ByVal Html As String) As String

        Try
            Dim fragment As String = Html
            Dim options As RegexOptions = RegexOptions.Multiline + RegexOptions.IgnoreCase + RegexOptions.IgnorePatternWhitespace
            ' IgnorePatternWhitespace does not change this pattern because it has no literal
            ' whitespace; "." stops at a line break, so a URI must end on its own line.
            Dim matches As MatchCollection = Regex.Matches(fragment, "data:(?<mime>[\w/\-\.]+);(?<encoding>\w+),(?<data>.*)", options)
            Dim tempPath As String = System.IO.Path.GetTempPath()
            Dim SaveAsTemporaryImagefile As Integer = 0
            For Each match As Match In matches
                ' Only MIME types beginning with "image" are processed; others are left in the
                ' text.
                If Mid(match.Groups("mime").Value, 1, 5).ToLower = "image" Then
                    Dim imagedata As String = match.Groups("data").Value
                    imagedata = Mid(imagedata, 1, imagedata.Length - 3) 'This is to remove '" />' that appears after every embedded image data
                    ' Convert Base64 encoded bytes to Image
                    Dim bmpBytes = Convert.FromBase64String(imagedata)
                    Using ms As New MemoryStream(bmpBytes)
                        ms.Position = 0
                        Using bm As Bitmap = CType(Image.FromStream(ms), Bitmap)
                            'Save the image
                            Dim tempFile As String = System.IO.Path.Combine(tempPath, Guid.NewGuid().ToString() & "." & Mid(match.Groups("mime").Value, 7))
                            ' Save the image to Temp folder in selected file format
                            Select Case Mid(match.Groups("mime").Value, 7).ToLower
                                ' Mid from 7 skips "image/", so "image/png" gives "png", and that
                                ' subtype is used both for the file extension and for choosing the
                                ' save format.
                                Case "bmp"
                                    bm.Save(tempFile, System.Drawing.Imaging.ImageFormat.Bmp)
                                Case "emf"
                                    bm.Save(tempFile, System.Drawing.Imaging.ImageFormat.Emf)
                                Case "gif"
                                    bm.Save(tempFile, System.Drawing.Imaging.ImageFormat.Gif)
                                Case "jpeg", "jpg"
                                    bm.Save(tempFile, System.Drawing.Imaging.ImageFormat.Jpeg)
                                Case "png"
                                    bm.Save(tempFile, System.Drawing.Imaging.ImageFormat.Png)
                                Case "tiff"
                                    bm.Save(tempFile, System.Drawing.Imaging.ImageFormat.Tiff)
                                Case Else : 'Images as files currently only allows *.bmp *.jpg *.jpeg, *.png *.emf, *.gif, *.tiff so we will leave everything else
                            End Select
                            ' The whole match, from "data:" to the end of the line, becomes the file
                            ' path followed by the characters cut from the end of the data; every
                            ' occurrence of that text in the fragment is replaced.
                            fragment = fragment.Replace(match.Groups(0).Value, tempFile & Mid(match.Groups("data").Value, imagedata.Length + 1))
                        End Using
                        ms.Close()
                    End Using
                End If
            Next
            ' The temporary files are not deleted here; the returned text refers to them by path.
            Return fragment
        Catch ex As Exception
            Return Html
        End Try

    End Function

    ''' <summary>
    ''' Replaces each image source that names an existing file with a Base64 data URI built from the
    ''' file's bytes. The MIME subtype is the file extension, so "photo.jpg" becomes
    ''' "data:image/jpg;base64,...". Sources that are not existing files are left as they are.
    ''' </summary>
    Public Shared Function ConvertFileSystemImagesToInLineImages(ByVal html As String) As String

        ' Group 1 captures the source value together with its closing quote and any opening quote;
        ' a value with no closing quote is not matched at all.
        Dim matches As MatchCollection = Regex.Matches(html, "<img[^>]*?src\s*=\s*([""']?[^'"">]+?['""])[^>]*?>", RegexOptions.Multiline + RegexOptions.IgnoreCase + RegexOptions.IgnorePatternWhitespace)
        For Each match As Match In matches
            Dim src As String = match.Groups(1).Value
            ' Only double quotes are trimmed. A single-quoted source keeps its quotes and so fails
            ' the File.Exists test.
            src = src.Trim(New Char() {""""c})
            ' A ~ suggests a short 8.3 path, which is expanded first so File.Exists sees the long
            ' form.
            If src.Contains("~") Then
                src = GetLongName(src)
            End If
            If File.Exists(src) Then

                Dim strExtension As String = System.IO.Path.GetExtension(src)

                ' A file without an extension is left unchanged because no subtype can be formed.
                If strExtension.Length > 0 Then
                    strExtension = strExtension.Substring(1)
                    'replace the existing src value with a base64 encoded inline image
                    src = String.Format("data:image/{0};base64,{1}", strExtension, Convert.ToBase64String(File.ReadAllBytes(src)))

                    ' Replace changes every occurrence of the captured text in the HTML, not only
                    ' this tag.
                    html = html.Replace(match.Groups(1).Value, src)
                End If
            End If
        Next

        Return html

    End Function

    ''' <summary>
    ''' Makes image sources absolute by joining them to HTMLFileLocation. Any run of leading ".",
    ''' "/" or "\" characters is removed first, so "../img/a.png" and "./img/a.png" both become
    ''' HTMLFileLocation joined with "img/a.png". The HTML is changed only where the resulting file
    ''' exists.
    ''' </summary>
    Public Shared Function ConvertRelativeToAbsoluteImageURLs(ByVal HTMLFileLocation As String, ByVal html As String) As String

        Dim matches As MatchCollection = Regex.Matches(html, "<img[^>]*?src\s*=\s*([""']?[^'"">]+?['""])[^>]*?>", RegexOptions.Multiline + RegexOptions.IgnoreCase + RegexOptions.IgnorePatternWhitespace)
        For Each match As Match In matches
            Dim src As String = match.Groups(1).Value
            src = src.Trim(New Char() {""""c})
            ' Sources without one of these leading characters are taken as already absolute and
            ' are only checked for existence.
            If Mid(src, 1, 1) = "." Or Mid(src, 1, 1) = "/" Or Mid(src, 1, 1) = "\" Then
                Do Until Mid(src, 1, 1) <> "." And Mid(src, 1, 1) <> "/" And Mid(src, 1, 1) <> "\"
                    src = Mid(src, 2) 'This is to take out leading './'
                Loop
                ' The stripped path is always combined with HTMLFileLocation itself, so a leading
                ' "../" does not step up to the parent folder.
                src = Path.Combine(HTMLFileLocation, src)
            End If
            If src.Contains("~") Then
                src = GetLongName(src)
            End If
            If File.Exists(src) Then
                html = html.Replace(match.Groups(1).Value, src)
            End If
        Next

        Return html

    End Function


    ''' <summary>
    ''' Walks up the Parent chain and returns the first Form, which is the control itself if it is a
    ''' Form. It returns Nothing when the chain ends without one, including for a Nothing argument.
    ''' </summary>
    Public Shared Function GetParentForm(ctl As Control) As Form

        While (Not ctl Is Nothing)
            If (TypeOf ctl Is Form) Then
                Return CType(ctl, Form)
            End If
            ctl = ctl.Parent
        End While

        Return Nothing

    End Function


    ''' <summary>
    ''' Depth-first search that checks a directory's files before its subdirectories and returns the
    ''' first full path whose name matches exactly, with case. It returns "" when nothing matches.
    ''' An inaccessible directory makes GetFiles or GetDirectories throw, and the exception
    ''' propagates.
    ''' </summary>
    Public Shared Function FindFile(ByVal Dir As DirectoryInfo, ByVal FileNameToSearchFor As String) As String

        For Each myFile As FileInfo In Dir.GetFiles
            If myFile.Name = FileNameToSearchFor Then
                Return myFile.FullName
            End If
        Next
        For Each myDir As DirectoryInfo In Dir.GetDirectories
            Dim myFilePath As String = FindFile(myDir, FileNameToSearchFor)
            If myFilePath <> "" Then
                Return myFilePath
            End If
        Next
        Return ""

    End Function

    ''' <summary>
    ''' Shows the message in the application's error window; the argument order of Display is title
    ''' first, then message.
    ''' </summary>
    Public Shared Sub ShowErrorMessage(ByVal msg As String, ByVal Title As String)

        Dim msgbox As New winShowError
        msgbox.Display(Title, msg)

    End Sub

    Public Shared Sub ShowMessage(ByVal msg As String, ByVal Title As String)

        Dim msgbox As New winShowInformation
        msgbox.Display(Title, msg)

    End Sub

    ''' <summary>
    ''' Uses the standard MessageBox with the question icon; the caller chooses the buttons and
    ''' reads the DialogResult.
    ''' </summary>
    Public Shared Function Prompt(ByVal msg As String, ByVal Title As String, ByVal PromptType As MessageBoxButtons) As DialogResult

        Return MessageBox.Show(msg, Title, PromptType, MessageBoxIcon.Question)

    End Function

    Public Shared Sub ShowInformation(ByVal msg As String, ByVal Title As String)

        Dim msgbox As New winShowInformation
        msgbox.Display(Title, msg)

    End Sub

    ''' <summary>
    ''' Yes or No question shown in the application's question window, returned as a Boolean.
    ''' </summary>
    Public Shared Function Question(ByVal msg As String, ByVal Title As String) As Boolean

        Dim msgbox As New winQuestion
        Return msgbox.Display(Title, msg)

    End Function

    ''' <summary>
    ''' Overload that can add a Cancel button; the window reports the choice as an Integer whose
    ''' meaning Display defines.
    ''' </summary>
    Public Shared Function Question(ByVal msg As String, ByVal Title As String, ByVal IncludeCancel As Boolean) As Integer

        Dim msgbox As New winQuestion
        Return msgbox.Display(Title, msg, IncludeCancel)

    End Function

    ''' <summary>
    ''' Copies every tab, group and tool of the source ribbon into the destination ribbon. Tabs and
    ''' groups are matched by their unprefixed keys and created when missing, while tools are cloned
    ''' under Prefix plus their key. For each tool, the root clone is added to the destination
    ''' manager before an instance is placed in the group, because the helpers add instances by key.
    ''' Errors while placing a single tool are swallowed so the remaining tools still merge.
    ''' </summary>
    Public Shared Sub MergeRibbon(ByVal Prefix As String, ByVal DestinationRibbon As Infragistics.Win.UltraWinToolbars.Ribbon, ByVal SourceRibbon As Infragistics.Win.UltraWinToolbars.Ribbon)

        For Each NewRibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab In SourceRibbon.Tabs

            Dim NewRibbonGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup
            Dim ExistingRibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab = Nothing
            If DestinationRibbon.Tabs.Exists(NewRibbonTab.Key) Then
                ExistingRibbonTab = DestinationRibbon.Tabs(NewRibbonTab.Key)
            Else
                ExistingRibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab(NewRibbonTab.Key, NewRibbonTab.Caption)
                DestinationRibbon.Tabs.Add(ExistingRibbonTab)
            End If
            For Each BtnGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup In NewRibbonTab.Groups
                NewRibbonGroup = Nothing
                If ExistingRibbonTab.Groups.Exists(BtnGroup.Key) Then
                    NewRibbonGroup = ExistingRibbonTab.Groups(BtnGroup.Key)
                Else
                    NewRibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup(BtnGroup.Key, BtnGroup.Caption)
                    ExistingRibbonTab.Groups.Add(NewRibbonGroup)
                End If

                Dim tbMerge As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager = DestinationRibbon.ToolbarsManager
                For Each BtnTool As Infragistics.Win.UltraWinToolbars.ToolBase In BtnGroup.Tools
                    ' The group holds an instance; the root tool with the full shared properties
                    ' is fetched from the source manager by the same key.
                    Dim OrgTool As Infragistics.Win.UltraWinToolbars.ToolBase = SourceRibbon.ToolbarsManager.Tools(BtnTool.Key)
                    Dim NewTool As Infragistics.Win.UltraWinToolbars.ToolBase = AddTool(Prefix, OrgTool)
                    ' AddTool returns Nothing for unsupported types, and an existing key is kept,
                    ' so merging the same ribbon twice does not add the root tool again.
                    If NewTool IsNot Nothing AndAlso Not tbMerge.Tools.Exists(NewTool.Key) Then tbMerge.Tools.Add(NewTool)
                    Try
                        If TypeOf OrgTool Is Infragistics.Win.UltraWinToolbars.PopupMenuTool Then
                            AddMenu(Prefix, tbMerge, NewRibbonGroup, Nothing, CType(BtnTool, Infragistics.Win.UltraWinToolbars.PopupMenuTool))
                        ElseIf TypeOf OrgTool Is Infragistics.Win.UltraWinToolbars.ButtonTool Then
                            AddButtonTool(Prefix, NewRibbonGroup, Nothing, CType(BtnTool, Infragistics.Win.UltraWinToolbars.ButtonTool))
                        ElseIf TypeOf OrgTool Is Infragistics.Win.UltraWinToolbars.ControlContainerTool Then
                            AddControlContainerTool(Prefix, NewRibbonGroup, Nothing, CType(BtnTool, Infragistics.Win.UltraWinToolbars.ControlContainerTool))
                        ElseIf TypeOf OrgTool Is Infragistics.Win.UltraWinToolbars.LabelTool Then
                            AddLabelTool(Prefix, NewRibbonGroup, Nothing, CType(BtnTool, Infragistics.Win.UltraWinToolbars.LabelTool))
                        Else
                            ShowErrorMessage("Tool of type " & OrgTool.GetType().ToString & " cannot be merged with main form ribbon", "Merge Ribbon")
                        End If
                    Catch ex As System.Exception

                    End Try
                Next

            Next

        Next

    End Sub

    ''' <summary>
    ''' Merges the groups of one tab of the source manager's ribbon, chosen by TabNo, into an
    ''' existing destination tab. Every source tool is cloned under Prefix first, then each group is
    ''' recreated with a prefixed key and its tools placed, and finally empty popup menus are filled
    ''' with prefixed references to their items. The source ribbon is hidden at the end.
    ''' </summary>
    Public Shared Sub MergeRibbon(ByVal Prefix As String, ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab, ByVal tbManagerSource As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager, Optional ByVal TabNo As Integer = 0)

        Dim tbManagerDestination As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager = RibbonTab.Ribbon.ToolbarsManager

        'Add the tools
        For Each ctl As Infragistics.Win.UltraWinToolbars.ToolBase In tbManagerSource.Tools
            ' Cloning all root tools up front means every prefixed key exists before groups and
            ' menus refer to it.
            If Not tbManagerDestination.Tools.Exists(Prefix & ctl.Key) Then
                tbManagerDestination.Tools.Add(AddTool(Prefix, ctl))
            End If
        Next

        'Add the groups
        For Each NewRibbonGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup In tbManagerSource.Ribbon.Tabs(TabNo).Groups
            ' The group key is prefixed but the caption is copied as it is.
            Dim NewGroup As New Infragistics.Win.UltraWinToolbars.RibbonGroup(Prefix & NewRibbonGroup.Key, NewRibbonGroup.Caption)
            RibbonTab.Groups.Add(NewGroup)
            For Each Tool As Infragistics.Win.UltraWinToolbars.ToolBase In NewRibbonGroup.Tools
                AddTool(Prefix, Tool, NewGroup)
            Next

            'Need to do something with popup menus (Have taken out the complicated code that added the popup tools to the popups, this is now done above so just need to be sure the popup tools are added to the group.

            For Each BtnTool As Infragistics.Win.UltraWinToolbars.ToolBase In NewGroup.Tools
                If TypeOf BtnTool Is Infragistics.Win.UltraWinToolbars.PopupMenuTool Then
                    Dim NewTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = CType(tbManagerDestination.Tools(BtnTool.Key), Infragistics.Win.UltraWinToolbars.PopupMenuTool)
                    ' Menus that already have items, such as those filled by AddMenu, are left
                    ' alone; only empty ones receive the prefixed item keys.
                    If NewTool.Tools.Count = 0 Then
                        For Each subtool As Infragistics.Win.UltraWinToolbars.ToolBase In CType(BtnTool, Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools
                            NewTool.Tools.AddTool(Prefix & subtool.Key)
                        Next
                    End If
                End If
            Next

        Next

        'Need to do something with popup menus (Have taken out the complicated code that added the popup tools to the popups, this is now done above so just need to be sure the popup tools are added to the group.

        For Each BtnTool As Infragistics.Win.UltraWinToolbars.ToolBase In tbManagerSource.Tools
            ' Covers popup menus that are not placed in any group, so their item lists are filled
            ' as well.
            If TypeOf BtnTool Is Infragistics.Win.UltraWinToolbars.PopupMenuTool Then
                Dim NewTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = CType(tbManagerDestination.Tools(Prefix & BtnTool.Key), Infragistics.Win.UltraWinToolbars.PopupMenuTool)
                If NewTool.Tools.Count = 0 Then
                    For Each subtool As Infragistics.Win.UltraWinToolbars.ToolBase In CType(BtnTool, Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools
                        NewTool.Tools.AddTool(Prefix & subtool.Key)
                    Next
                End If
            End If
        Next

        ' Hiding the source ribbon leaves only the merged copy visible.
        tbManagerSource.Ribbon.Visible = False

    End Sub

    ''' <summary>
    ''' Merges the first toolbar of a toolbars manager into a new group on the tab. The group is
    ''' keyed Prefix plus the toolbar key and captioned with the tab's caption. Root clones are
    ''' added first and instances placed afterwards, and the source toolbar is then hidden. Menus,
    ''' buttons and control containers are placed; other types show an error message.
    ''' </summary>
    Public Shared Sub MergeToolbar(ByVal Prefix As String, ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab, ByVal Toolbar As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager)

        Dim tbMerge As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager = RibbonTab.Ribbon.ToolbarsManager

        ' Tools.Add is not guarded here, so this expects none of the prefixed keys to be present
        ' yet.
        For Each BtnTool As Infragistics.Win.UltraWinToolbars.ToolBase In CType(Toolbar.Toolbars(0), Infragistics.Win.UltraWinToolbars.UltraToolbarBase).Tools
            Dim NewTool As Infragistics.Win.UltraWinToolbars.ToolBase = AddTool(Prefix, BtnTool)
            tbMerge.Tools.Add(NewTool)
        Next


        Dim NewRibbonGroup As New Infragistics.Win.UltraWinToolbars.RibbonGroup(Prefix & Toolbar.Toolbars(0).Key, RibbonTab.Caption)
        RibbonTab.Groups.Add(NewRibbonGroup)


        For Each tool As Infragistics.Win.UltraWinToolbars.ToolBase In CType(Toolbar.Toolbars(0), Infragistics.Win.UltraWinToolbars.UltraToolbarBase).Tools
            If TypeOf tool Is Infragistics.Win.UltraWinToolbars.PopupMenuTool Then
                AddMenu(Prefix, tbMerge, NewRibbonGroup, Nothing, CType(tool, Infragistics.Win.UltraWinToolbars.PopupMenuTool))
            ElseIf TypeOf tool Is Infragistics.Win.UltraWinToolbars.ButtonTool Then
                AddButtonTool(Prefix, NewRibbonGroup, Nothing, CType(tool, Infragistics.Win.UltraWinToolbars.ButtonTool))
            ElseIf TypeOf tool Is Infragistics.Win.UltraWinToolbars.ControlContainerTool Then
                AddControlContainerTool(Prefix, NewRibbonGroup, Nothing, CType(tool, Infragistics.Win.UltraWinToolbars.ControlContainerTool))
            Else
                ShowErrorMessage("Tool of type " & tool.GetType().ToString & " cannot be merged with main form ribbon", "Merge Ribbon")
            End If
        Next

        Toolbar.Visible = False

    End Sub

    ''' <summary>
    ''' Variant for a tab that already has groups. Buttons and control containers from the first
    ''' toolbar, and every popup menu in the manager, are cloned with prefixed keys, and each menu
    ''' is filled with its prefixed items up front. A new group captioned GroupKey is then inserted
    ''' as the tab's second group. AddMenu later skips items the menus already hold, so nothing is
    ''' listed twice.
    ''' </summary>
    Public Shared Sub MergeToolbarToHomeTab(ByVal Prefix As String, ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab, ByVal Toolbar As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager, ByVal GroupKey As String)

        Dim tbMerge As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager = RibbonTab.Ribbon.ToolbarsManager

        For Each ctlTool As Infragistics.Win.UltraWinToolbars.ToolBase In CType(Toolbar.Toolbars(0), Infragistics.Win.UltraWinToolbars.UltraToolbarBase).Tools
            If TypeOf ctlTool Is Infragistics.Win.UltraWinToolbars.ButtonTool Then
                Dim newTool As New Infragistics.Win.UltraWinToolbars.ButtonTool(Prefix & ctlTool.Key)
                newTool.SharedProps.Caption = ctlTool.SharedProps.Caption
                newTool.SharedProps.ToolTipText = ctlTool.SharedProps.ToolTipText
                newTool.SharedProps.AppearancesLarge.Appearance.Image = ctlTool.SharedProps.AppearancesLarge.Appearance.Image
                newTool.SharedProps.AppearancesSmall.Appearance.Image = ctlTool.SharedProps.AppearancesSmall.Appearance.Image
                newTool.SharedProps.Enabled = ctlTool.SharedProps.Enabled
                tbMerge.Tools.Add(newTool)
            ElseIf TypeOf ctlTool Is Infragistics.Win.UltraWinToolbars.ControlContainerTool Then
                Dim newTool As New Infragistics.Win.UltraWinToolbars.ControlContainerTool(Prefix & ctlTool.Key)
                newTool.SharedProps.Caption = ctlTool.SharedProps.Caption
                newTool.SharedProps.ToolTipText = ctlTool.SharedProps.ToolTipText
                newTool.SharedProps.AppearancesLarge.Appearance.Image = ctlTool.SharedProps.AppearancesLarge.Appearance.Image
                newTool.SharedProps.AppearancesSmall.Appearance.Image = ctlTool.SharedProps.AppearancesSmall.Appearance.Image
                tbMerge.Tools.Add(newTool)
            Else
                ShowErrorMessage("Tool of type " & ctlTool.GetType().ToString & " cannot be merged into main form ribbon", "Merge Ribbon")
            End If
        Next

        ' This loop covers the whole manager, not only the first toolbar, so submenus that AddMenu
        ' reaches through a parent menu already exist as root tools.
        For Each ctlTool As Infragistics.Win.UltraWinToolbars.ToolBase In Toolbar.Tools
            If TypeOf ctlTool Is Infragistics.Win.UltraWinToolbars.PopupMenuTool Then
                Dim newTool As New Infragistics.Win.UltraWinToolbars.PopupMenuTool(Prefix & ctlTool.Key)
                newTool.SharedProps.Caption = ctlTool.SharedProps.Caption
                newTool.SharedProps.DisplayStyle = ctlTool.SharedProps.DisplayStyle
                newTool.SharedProps.ToolTipText = ctlTool.SharedProps.ToolTipText
                newTool.SharedProps.AppearancesLarge.Appearance.Image = ctlTool.SharedProps.AppearancesLarge.Appearance.Image
                newTool.SharedProps.AppearancesSmall.Appearance.Image = ctlTool.SharedProps.AppearancesSmall.Appearance.Image
                tbMerge.Tools.Add(newTool)
                For Each subTool As Infragistics.Win.UltraWinToolbars.ToolBase In CType(ctlTool, Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools
                    newTool.Tools.AddTool(Prefix & subTool.Key)
                Next
            End If
        Next

        Dim NewRibbonGroup As New Infragistics.Win.UltraWinToolbars.RibbonGroup(Prefix & Toolbar.Toolbars(0).Key, GroupKey)
        ' Index 1 places the group right after the tab's first group; the tab needs at least one
        ' existing group.
        RibbonTab.Groups.Insert(1, NewRibbonGroup)

        For Each tool As Infragistics.Win.UltraWinToolbars.ToolBase In CType(Toolbar.Toolbars(0), Infragistics.Win.UltraWinToolbars.UltraToolbarBase).Tools
            If TypeOf tool Is Infragistics.Win.UltraWinToolbars.PopupMenuTool Then
                AddMenu(Prefix, tbMerge, NewRibbonGroup, Nothing, CType(tool, Infragistics.Win.UltraWinToolbars.PopupMenuTool))
            ElseIf TypeOf tool Is Infragistics.Win.UltraWinToolbars.ButtonTool Then
                AddButtonTool(Prefix, NewRibbonGroup, Nothing, CType(tool, Infragistics.Win.UltraWinToolbars.ButtonTool))
            ElseIf TypeOf tool Is Infragistics.Win.UltraWinToolbars.ControlContainerTool Then
                AddControlContainerTool(Prefix, NewRibbonGroup, Nothing, CType(tool, Infragistics.Win.UltraWinToolbars.ControlContainerTool))
            ElseIf TypeOf tool Is Infragistics.Win.UltraWinToolbars.ComboBoxTool Then
                AddComboBoxTool(Prefix, NewRibbonGroup, Nothing, CType(tool, Infragistics.Win.UltraWinToolbars.ComboBoxTool))
            Else
                ShowErrorMessage("Tool of type " & tool.GetType().ToString & " cannot be merged with main form ribbon", "Merge Ribbon")
            End If
        Next

        Toolbar.Visible = False

    End Sub

    ''' <summary>
    ''' Places an instance of the prefixed menu either in a ribbon group, copying its size settings,
    ''' or inside a parent menu. It then adds the source menu's items to the destination root menu,
    ''' recursing into submenus. Items are added by prefixed key, so their root tools must already
    ''' be in ContainerToolBarManager.
    ''' </summary>
    Private Shared Sub AddMenu(ByVal Prefix As String, ByVal ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager, ByVal ParentRibbonGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup, ByVal ParentPopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool, ByVal orgPopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool)

        Dim KeyName As String = Prefix & orgPopupMenuTool.Key

        If Not ParentRibbonGroup Is Nothing Then
            ParentRibbonGroup.Tools.AddTool(KeyName)
            ' Without instance settings on the source, the menu defaults to Normal size on the
            ' ribbon.
            If orgPopupMenuTool.InstanceProps Is Nothing Then
                ParentRibbonGroup.Tools(KeyName).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
            Else
                ParentRibbonGroup.Tools(KeyName).InstanceProps.PreferredSizeOnRibbon = orgPopupMenuTool.InstanceProps.PreferredSizeOnRibbon
                ParentRibbonGroup.Tools(KeyName).InstanceProps.MinimumSizeOnRibbon = orgPopupMenuTool.InstanceProps.MinimumSizeOnRibbon
                ParentRibbonGroup.Tools(KeyName).InstanceProps.IsFirstInGroup = orgPopupMenuTool.InstanceProps.IsFirstInGroup
            End If
        Else
            ' With no group, ParentPopupMenuTool must be set; the recursive call below always
            ' supplies it.
            ParentPopupMenuTool.Tools.AddTool(KeyName)
        End If

        For Each tool As Infragistics.Win.UltraWinToolbars.ToolBase In orgPopupMenuTool.Tools
            ' Items already in the copied menu (MergeToolbarToHomeTab fills menus first) are not added again.
            If CType(ContainerToolBarManager.Tools(KeyName), Infragistics.Win.UltraWinToolbars.PopupMenuTool).Tools.Exists(Prefix & tool.Key) Then Continue For
            If TypeOf tool Is Infragistics.Win.UltraWinToolbars.PopupMenuTool Then
                ' The submenu is added under the destination root menu looked up by KeyName, so
                ' the nesting follows the source menu's structure.
                AddMenu(Prefix, ContainerToolBarManager, Nothing, CType(ContainerToolBarManager.Tools(KeyName), Infragistics.Win.UltraWinToolbars.PopupMenuTool), CType(tool, Infragistics.Win.UltraWinToolbars.PopupMenuTool))
            ElseIf TypeOf tool Is Infragistics.Win.UltraWinToolbars.ButtonTool Then
                Dim newTool As Infragistics.Win.UltraWinToolbars.ButtonTool = CType(tool, Infragistics.Win.UltraWinToolbars.ButtonTool)
                AddButtonTool(Prefix, Nothing, CType(ContainerToolBarManager.Tools(KeyName), Infragistics.Win.UltraWinToolbars.PopupMenuTool), newTool)
            Else
                ShowErrorMessage("Tool of type " & tool.GetType().ToString() & " cannot be merged from a user control", "Merge Schedule User Control Menu")
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds a ribbon-group instance of the prefixed combo box, copying size and first-in-group
    ''' settings or defaulting both sizes to Normal. Nothing is added when no group is given.
    ''' </summary>
    Private Shared Sub AddComboBoxTool(ByVal Prefix As String, ByVal ParentRibbonGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup, ByVal ParentPopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool, ByVal orgTool As Infragistics.Win.UltraWinToolbars.ComboBoxTool)

        Dim KeyName As String = Prefix & orgTool.Key

        If Not ParentRibbonGroup Is Nothing Then
            ParentRibbonGroup.Tools.AddTool(KeyName)
            If orgTool.InstanceProps Is Nothing Then
                ParentRibbonGroup.Tools(KeyName).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
                ParentRibbonGroup.Tools(KeyName).InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
            Else
                ParentRibbonGroup.Tools(KeyName).InstanceProps.PreferredSizeOnRibbon = orgTool.InstanceProps.PreferredSizeOnRibbon
                ParentRibbonGroup.Tools(KeyName).InstanceProps.MinimumSizeOnRibbon = orgTool.InstanceProps.MinimumSizeOnRibbon
                ParentRibbonGroup.Tools(KeyName).InstanceProps.IsFirstInGroup = orgTool.InstanceProps.IsFirstInGroup
            End If
        End If

    End Sub


    ''' <summary>
    ''' Adds an instance of the prefixed button to a ribbon group with copied size settings, or
    ''' appends it to a popup menu when no group is given. The root button with this key must
    ''' already exist in the manager.
    ''' </summary>
    Private Shared Sub AddButtonTool(ByVal Prefix As String, ByVal ParentRibbonGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup, ByVal ParentPopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool, ByVal orgTool As Infragistics.Win.UltraWinToolbars.ButtonTool)

        Dim KeyName As String = Prefix & orgTool.Key

        If Not ParentRibbonGroup Is Nothing Then
            ParentRibbonGroup.Tools.AddTool(KeyName)
            ' Instance settings on the source are copied when present; otherwise both sizes
            ' default to Normal and IsFirstInGroup keeps its default.
            If orgTool.InstanceProps Is Nothing Then
                ParentRibbonGroup.Tools(KeyName).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
                ParentRibbonGroup.Tools(KeyName).InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
            Else
                ParentRibbonGroup.Tools(KeyName).InstanceProps.PreferredSizeOnRibbon = orgTool.InstanceProps.PreferredSizeOnRibbon
                ParentRibbonGroup.Tools(KeyName).InstanceProps.MinimumSizeOnRibbon = orgTool.InstanceProps.MinimumSizeOnRibbon
                ParentRibbonGroup.Tools(KeyName).InstanceProps.IsFirstInGroup = orgTool.InstanceProps.IsFirstInGroup
            End If
        Else
            ParentPopupMenuTool.Tools.AddTool(KeyName)
        End If

    End Sub

    ''' <summary>
    ''' Hosts the source control in the destination root tool and then adds an instance to the group
    ''' or menu. Only UltraCombo and UltraDateTimeEditor controls are accepted; any other control,
    ''' or none, shows an error and adds nothing. The destination manager is found through
    ''' ParentRibbonGroup, so a group must be given.
    ''' </summary>
    Private Shared Sub AddControlContainerTool(ByVal Prefix As String, ByVal ParentRibbonGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup, ByVal ParentPopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool, ByVal orgTool As Infragistics.Win.UltraWinToolbars.ControlContainerTool)

        Dim ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager = ParentRibbonGroup.Tab.Ribbon.ToolbarsManager
        Dim KeyName As String = Prefix & orgTool.Key
        If TypeOf orgTool.Control Is Infragistics.Win.UltraWinGrid.UltraCombo Then
            Dim orgCombo As Infragistics.Win.UltraWinGrid.UltraCombo = CType(orgTool.Control, Infragistics.Win.UltraWinGrid.UltraCombo)
            Dim newCombo As New Infragistics.Win.UltraWinGrid.UltraCombo
            newCombo.AlwaysInEditMode = orgCombo.AlwaysInEditMode
            newCombo.CharacterCasing = orgCombo.CharacterCasing
            newCombo.DisplayLayout.CaptionVisible = orgCombo.DisplayLayout.CaptionVisible
            newCombo.DisplayLayout.MaxColScrollRegions = orgCombo.DisplayLayout.MaxColScrollRegions
            newCombo.DisplayLayout.MaxRowScrollRegions = orgCombo.DisplayLayout.MaxRowScrollRegions
            newCombo.DisplayLayout.Override.CellClickAction = orgCombo.DisplayLayout.Override.CellClickAction
            newCombo.DisplayLayout.Override.HeaderClickAction = orgCombo.DisplayLayout.Override.HeaderClickAction
            newCombo.DisplayLayout.Override.RowSelectors = orgCombo.DisplayLayout.Override.RowSelectors
            newCombo.DisplayLayout.ScrollBounds = orgCombo.DisplayLayout.ScrollBounds
            newCombo.LimitToList = orgCombo.LimitToList
            newCombo.Location = orgCombo.Location
            newCombo.Name = orgCombo.Name
            newCombo.Size = orgCombo.Size
            ' The destination root tool is given the source tool's own control instance, so that
            ' control is then hosted by the merged tool.
            ContainerToolBarManager.Tools(KeyName).Control = orgCombo
        ElseIf TypeOf orgTool.Control Is Infragistics.Win.UltraWinEditors.UltraDateTimeEditor Then
            Dim orgDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor = CType(orgTool.Control, Infragistics.Win.UltraWinEditors.UltraDateTimeEditor)
            Dim newDate As New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
            newDate.AlwaysInEditMode = orgDate.AlwaysInEditMode
            newDate.Location = orgDate.Location
            newDate.Name = orgDate.Name
            newDate.Size = orgDate.Size
            ContainerToolBarManager.Tools(KeyName).Control = orgDate
        Else
            If orgTool.Control Is Nothing Then
                ShowErrorMessage("Container tool " & orgTool.Key & " does not contain a control and cannot be merged into main form ribbon", "Merge Ribbon Menu")
            Else
                ShowErrorMessage("Container tool " & orgTool.Key & " contains a control of type " & orgTool.Control.GetType().ToString & " and cannot be merged into main form ribbon", "Merge Ribbon Menu")
            End If
            ' Leaving here means no instance is placed for an unsupported container.
            Exit Sub
        End If

        If Not ParentRibbonGroup Is Nothing Then
            ParentRibbonGroup.Tools.AddTool(KeyName)
        Else
            ParentPopupMenuTool.Tools.AddTool(KeyName)
        End If

    End Sub

    ''' <summary>
    ''' Same placement rule as the button helper, except that a label without source instance
    ''' settings defaults to Large on the ribbon.
    ''' </summary>
    Private Shared Sub AddLabelTool(ByVal Prefix As String, ByVal ParentRibbonGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup, ByVal ParentPopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool, ByVal orgTool As Infragistics.Win.UltraWinToolbars.LabelTool)

        Dim KeyName As String = Prefix & orgTool.Key

        If Not ParentRibbonGroup Is Nothing Then
            ParentRibbonGroup.Tools.AddTool(KeyName)
            If orgTool.InstanceProps Is Nothing Then
                ParentRibbonGroup.Tools(KeyName).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
            Else
                ParentRibbonGroup.Tools(KeyName).InstanceProps.PreferredSizeOnRibbon = orgTool.InstanceProps.PreferredSizeOnRibbon
                ParentRibbonGroup.Tools(KeyName).InstanceProps.IsFirstInGroup = orgTool.InstanceProps.IsFirstInGroup
                ParentRibbonGroup.Tools(KeyName).InstanceProps.MinimumSizeOnRibbon = orgTool.InstanceProps.MinimumSizeOnRibbon
            End If
        Else
            ParentPopupMenuTool.Tools.AddTool(KeyName)
        End If

    End Sub

    ''' <summary>
    ''' Builds a new root tool of the same type under Prefix plus the key and copies caption,
    ''' tooltip, shortcut, large and small images, and, for most types, Enabled. Menu items and
    ''' instance settings are not copied; the Add* helpers handle those. An unsupported type shows
    ''' an error and returns Nothing.
    ''' </summary>
    Private Shared Function AddTool(ByVal Prefix As String, ByVal tool As Infragistics.Win.UltraWinToolbars.ToolBase) As Infragistics.Win.UltraWinToolbars.ToolBase

        If TypeOf tool Is Infragistics.Win.UltraWinToolbars.PopupMenuTool Then
            Dim newTool As New Infragistics.Win.UltraWinToolbars.PopupMenuTool(Prefix & tool.Key)
            newTool.SharedProps.Caption = tool.SharedProps.Caption
            ' DisplayStyle is copied only for menus; the other branches leave it at its default.
            newTool.SharedProps.DisplayStyle = tool.SharedProps.DisplayStyle
            newTool.SharedProps.ToolTipText = tool.SharedProps.ToolTipText
            newTool.SharedProps.Shortcut = tool.SharedProps.Shortcut
            newTool.SharedProps.AppearancesLarge.Appearance.Image = tool.SharedProps.AppearancesLarge.Appearance.Image
            newTool.SharedProps.AppearancesSmall.Appearance.Image = tool.SharedProps.AppearancesSmall.Appearance.Image
            Return newTool
        ElseIf TypeOf tool Is Infragistics.Win.UltraWinToolbars.StateButtonTool Then
            Dim newTool As New Infragistics.Win.UltraWinToolbars.StateButtonTool(Prefix & tool.Key)
            newTool.SharedProps.Caption = tool.SharedProps.Caption
            newTool.SharedProps.ToolTipText = tool.SharedProps.ToolTipText
            newTool.SharedProps.AppearancesLarge.Appearance.Image = tool.SharedProps.AppearancesLarge.Appearance.Image
            newTool.SharedProps.AppearancesSmall.Appearance.Image = tool.SharedProps.AppearancesSmall.Appearance.Image
            newTool.SharedProps.Shortcut = tool.SharedProps.Shortcut
            newTool.SharedProps.Enabled = tool.SharedProps.Enabled
            Return newTool
        ElseIf TypeOf tool Is Infragistics.Win.UltraWinToolbars.ButtonTool Then
            Dim newTool As New Infragistics.Win.UltraWinToolbars.ButtonTool(Prefix & tool.Key)
            newTool.SharedProps.Caption = tool.SharedProps.Caption
            newTool.SharedProps.ToolTipText = tool.SharedProps.ToolTipText
            newTool.SharedProps.AppearancesLarge.Appearance.Image = tool.SharedProps.AppearancesLarge.Appearance.Image
            newTool.SharedProps.AppearancesSmall.Appearance.Image = tool.SharedProps.AppearancesSmall.Appearance.Image
            newTool.SharedProps.Shortcut = tool.SharedProps.Shortcut
            newTool.SharedProps.Enabled = tool.SharedProps.Enabled
            Return newTool
        ElseIf TypeOf tool Is Infragistics.Win.UltraWinToolbars.ControlContainerTool Then
            Dim newTool As New Infragistics.Win.UltraWinToolbars.ControlContainerTool(Prefix & tool.Key)
            newTool.SharedProps.Caption = tool.SharedProps.Caption
            newTool.SharedProps.ToolTipText = tool.SharedProps.ToolTipText
            newTool.SharedProps.Shortcut = tool.SharedProps.Shortcut
            newTool.SharedProps.AppearancesLarge.Appearance.Image = tool.SharedProps.AppearancesLarge.Appearance.Image
            newTool.SharedProps.AppearancesSmall.Appearance.Image = tool.SharedProps.AppearancesSmall.Appearance.Image
            Return newTool
        ElseIf TypeOf tool Is Infragistics.Win.UltraWinToolbars.LabelTool Then
            Dim newTool As New Infragistics.Win.UltraWinToolbars.LabelTool(Prefix & tool.Key)
            newTool.SharedProps.Caption = tool.SharedProps.Caption
            newTool.SharedProps.ToolTipText = tool.SharedProps.ToolTipText
            newTool.SharedProps.Shortcut = tool.SharedProps.Shortcut
            newTool.SharedProps.AppearancesLarge.Appearance.Image = tool.SharedProps.AppearancesLarge.Appearance.Image
            newTool.SharedProps.AppearancesSmall.Appearance.Image = tool.SharedProps.AppearancesSmall.Appearance.Image
            newTool.SharedProps.Enabled = tool.SharedProps.Enabled
            Return newTool
        ElseIf TypeOf tool Is Infragistics.Win.UltraWinToolbars.ComboBoxTool Then
            Dim newTool As New Infragistics.Win.UltraWinToolbars.ComboBoxTool(Prefix & tool.Key)
            newTool.SharedProps.Caption = tool.SharedProps.Caption
            newTool.SharedProps.ToolTipText = tool.SharedProps.ToolTipText
            newTool.SharedProps.Shortcut = tool.SharedProps.Shortcut
            newTool.SharedProps.AppearancesLarge.Appearance.Image = tool.SharedProps.AppearancesLarge.Appearance.Image
            newTool.SharedProps.AppearancesSmall.Appearance.Image = tool.SharedProps.AppearancesSmall.Appearance.Image
            newTool.SharedProps.Enabled = tool.SharedProps.Enabled
            Return newTool
        Else
            ' Callers that add the result must check for Nothing, as the ribbon merge does before
            ' Tools.Add.
            ShowErrorMessage("Tool of type " & tool.GetType().ToString & " cannot be merged into main form ribbon", "Merge Ribbon")
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Places an instance of an already cloned tool into the group by dispatching on its type.
    ''' Menus get the destination manager from the group's ribbon so their items can be filled.
    ''' Exceptions are swallowed so one bad tool does not stop the rest of the group.
    ''' </summary>
    Private Shared Sub AddTool(ByVal Prefix As String, ByVal tool As Infragistics.Win.UltraWinToolbars.ToolBase, ByVal NewRibbonGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup)
        Try
            If TypeOf tool Is Infragistics.Win.UltraWinToolbars.PopupMenuTool Then
                AddMenu(Prefix, NewRibbonGroup.Ribbon.ToolbarsManager, NewRibbonGroup, Nothing, CType(tool, Infragistics.Win.UltraWinToolbars.PopupMenuTool))
            ElseIf TypeOf tool Is Infragistics.Win.UltraWinToolbars.ButtonTool Then
                AddButtonTool(Prefix, NewRibbonGroup, Nothing, CType(tool, Infragistics.Win.UltraWinToolbars.ButtonTool))
            ElseIf TypeOf tool Is Infragistics.Win.UltraWinToolbars.ControlContainerTool Then
                AddControlContainerTool(Prefix, NewRibbonGroup, Nothing, CType(tool, Infragistics.Win.UltraWinToolbars.ControlContainerTool))
            ElseIf TypeOf tool Is Infragistics.Win.UltraWinToolbars.LabelTool Then
                AddLabelTool(Prefix, NewRibbonGroup, Nothing, CType(tool, Infragistics.Win.UltraWinToolbars.LabelTool))
            ElseIf TypeOf tool Is Infragistics.Win.UltraWinToolbars.ComboBoxTool Then
                AddComboBoxTool(Prefix, NewRibbonGroup, Nothing, CType(tool, Infragistics.Win.UltraWinToolbars.ComboBoxTool))
            Else
                ShowErrorMessage("Tool of type " & tool.GetType().ToString & " cannot be merged with main form ribbon", "Merge Ribbon")
            End If
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Joins the non-empty parts in order, each followed by a new line, so the result ends with a
    ''' new line and is empty when every part is empty. Every argument must be non-null because its
    ''' Length is read.
    ''' </summary>
    Public Shared Function FormatAddress(ByVal AddressLine1 As String, ByVal AddressLine2 As String, ByVal Town As String, ByVal County As String, ByVal PostCode As String) As String

        Dim Address As New StringBuilder
        If AddressLine1.Length > 0 Then Address.Append(AddressLine1 & vbNewLine)
        If AddressLine2.Length > 0 Then Address.Append(AddressLine2 & vbNewLine)
        If Town.Length > 0 Then Address.Append(Town & vbNewLine)
        If County.Length > 0 Then Address.Append(County & vbNewLine)
        If PostCode.Length > 0 Then Address.Append(PostCode & vbNewLine)
        Return Address.ToString

    End Function

    ''' <summary>
    ''' The "/" in the pattern is the current culture's date separator and MMM its abbreviated month
    ''' name, so the output follows the culture settings.
    ''' </summary>
    Public Shared Function FormatDate(ByVal date1 As Date) As String

        Return Format(date1, "dd/MMM/yyyy")

    End Function

    ''' <summary>
    ''' "c" formats with the current culture's currency symbol, grouping and decimal places.
    ''' </summary>
    Public Shared Function FormatCurrency(ByVal decimal1 As Decimal) As String

        Return String.Format("{0:c}", decimal1)

    End Function

    ''' <summary>
    ''' Returns up to eight function keys with the highest use counts, highest first, and fewer when
    ''' fewer have been logged. An empty list comes back when no log dictionary exists. The ordering
    ''' is stable, so ties keep the dictionary's enumeration order.
    ''' </summary>
    Public Shared Function GetFavouriteFunctions() As List(Of String)

        If Not Common.FunctionLogEntries Is Nothing Then
            Return (From O In Common.FunctionLogEntries Order By O.Value Descending Take 8 Select O.Key).ToList
        End If

        Return New List(Of String)

    End Function

    ''' <summary>
    ''' Counts one use of the key, starting it at 1 the first time; it does nothing when the log
    ''' dictionary is Nothing. GetFavouriteFunctions ranks keys by these counts.
    ''' </summary>
    Public Shared Sub LogFunction(ByVal FunctionKey As String)

        If Not Common.FunctionLogEntries Is Nothing Then
            If Common.FunctionLogEntries.ContainsKey(FunctionKey) Then
                Common.FunctionLogEntries(FunctionKey) += 1
            Else
                Common.FunctionLogEntries.Add(FunctionKey, 1)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds groups of four characters, each an uppercase letter, a lowercase letter, a digit 2 to
    ''' 9 and a symbol, and cuts the result to the requested length. The letter sets leave out I, O,
    ''' Q, U, V and i, l, o, q, u, v, and the digits leave out 0 and 1. A length of 10 builds three
    ''' groups (12 characters) and keeps the first 10; every position follows the fixed class order.
    ''' </summary>
    Public Shared Function GeneratePassword(Optional ByVal PasswordLength As Integer = 8) As String

        Dim sb As New Text.StringBuilder
        Dim bigs = "ABCDEFGHJKLMNPRSTWXYZ"
        Dim smalls = "abcdefghjkmnprstwxyz"
        Dim myNos = "23456789"
        Dim Specials = "!@#$%&*"
        Using rand As Security.Cryptography.RandomNumberGenerator = Security.Cryptography.RandomNumberGenerator.Create()
            ' (PasswordLength - 1) \ 4 + 1 groups are built: 8 gives 2 groups, and 9 gives 3. A
            ' length of 0 still builds one group and returns "", while a negative length makes
            ' Substring throw.
            For i = 0 To (PasswordLength - 1) \ 4
                sb.Append(bigs(RandomIndex(rand, bigs.Length)))
                sb.Append(smalls(RandomIndex(rand, smalls.Length)))
                sb.Append(myNos(RandomIndex(rand, myNos.Length)))
                sb.Append(Specials(RandomIndex(rand, Specials.Length)))
            Next
        End Using

        Return sb.ToString.Substring(0, PasswordLength)

    End Function

    ''' <summary>
    ''' Draws four random bytes, reads them as an unsigned 32-bit value and takes it modulo count,
    ''' giving 0 to count - 1. A value of 13 with count 8 gives 5. A count of 0 makes the modulo
    ''' throw.
    ''' </summary>
    Private Shared Function RandomIndex(ByVal rng As Security.Cryptography.RandomNumberGenerator, ByVal count As Integer) As Integer

        Dim bytes(3) As Byte
        rng.GetBytes(bytes)
        Return CInt(BitConverter.ToUInt32(bytes, 0) Mod CUInt(count))

    End Function


End Class
