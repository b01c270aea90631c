' Keeps product logos and theme style files in folders beside the running assembly. Logos are
' written once from embedded resources into an Images folder, named with the current product's
' key, and later loaded from those files. Style .isl files are unpacked into a Styles folder and
' refreshed whenever Version.txt holds a number below the built-in version. A refresh also deletes
' every cached PNG, so the logos are written again on the next request. The colour helpers pick
' shades from the current user's Theme, so Common.CurrenttblUser must be set before they are
' called.
Imports System.IO
Imports System.Reflection

Public Class StyleManager

    ''' <summary>
    ''' Does nothing until a product is known. Each logo is written only when its file is missing,
    ''' so an existing file is never replaced; with key "Quorum", the resource Logo16Quorum becomes
    ''' Images\Logo16Quorum.png.
    ''' </summary>
    Public Shared Sub EnsureStyleImagesExist()

        If Common.Product Is Nothing Then Exit Sub

        Dim oassem As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strRunningPath As String = System.IO.Path.GetDirectoryName(oassem.Location)
        Dim diImages As DirectoryInfo = New DirectoryInfo(Path.Combine(strRunningPath, "Images"))
        ' Bitmap.Save fails when the target folder is absent, so the folder is created first.
        If Not diImages.Exists Then diImages.Create()

        Dim diff = New FileInfo(Path.Combine(strRunningPath, "Images", String.Format("Logo16{0}.png", Common.Product.Key)))
        If Not diff.Exists Then
            '//Save from resource..
            Dim bImage As Bitmap = My.Resources.ResourceManager.GetObject(String.Format("Logo16{0}", Common.Product.Key))
            bImage.Save(diff.FullName)
        End If

        diff = New FileInfo(Path.Combine(strRunningPath, "Images", String.Format("Logo32{0}.png", Common.Product.Key)))
        If Not diff.Exists Then
            '//Save from resource..
            Dim bImage As Bitmap = My.Resources.ResourceManager.GetObject(String.Format("Logo32{0}", Common.Product.Key))
            bImage.Save(diff.FullName)
        End If

        diff = New FileInfo(Path.Combine(strRunningPath, "Images", String.Format("LogoMenu{0}.png", Common.Product.Key)))
        If Not diff.Exists Then
            '//Save from resource..
            Dim bImage As Bitmap = My.Resources.ResourceManager.GetObject(String.Format("LogoMenu{0}", Common.Product.Key))
            bImage.Save(diff.FullName)
        End If

    End Sub

    ''' <summary>
    ''' Without a current user or product, this returns the built-in Logo32Ensemble whatever name is
    ''' asked for. Otherwise the logo files are ensured and ImageName plus the product key is
    ''' loaded, so "Logo32" with key "EnsembleLite" opens Images\Logo32EnsembleLite.png. Only the
    ''' three logo names written by EnsureStyleImagesExist are sure to exist.
    ''' </summary>
    Public Shared Function GetImage(ByVal ImageName As String) As Image

        Dim oassem As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strRunningPath As String = System.IO.Path.GetDirectoryName(oassem.Location)

        Dim curStyle As String = "Black"
        If Common.CurrenttblUser Is Nothing Or Common.Product Is Nothing Then
            '// Default..

            Return My.Resources.Logo32Ensemble
        Else
            curStyle = Common.CurrenttblUser.Theme
        End If

        EnsureStyleImagesExist()

        Dim strImage As String = Path.Combine(strRunningPath, "Images", ImageName & Common.Product.Key & ".png")

        ' A Bitmap loaded from a path keeps the file open while the image is alive. GDI+ opens the
        ' path as given, so it is built with the system's separator.
        Dim bImage As New Bitmap(strImage)

        Return bImage

    End Function
    ''' <summary>
    ''' Unlike GetImage, this neither checks Common.Product nor writes missing logos, so the file
    ''' must already exist. The file is copied into memory and closed, leaving the returned stream
    ''' at position 0 and the file free.
    ''' </summary>
    Public Shared Function GetImageStream(ByVal ImageName As String) As Stream

        Dim oassem As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strRunningPath As String = System.IO.Path.GetDirectoryName(oassem.Location)

        Dim strImage As String = Path.Combine(strRunningPath, "Images", ImageName & Common.Product.Key & ".png")

        Dim fs As FileStream = System.IO.File.OpenRead(strImage)
        Dim ms As New MemoryStream
        ms.SetLength(fs.Length)
        fs.Read(ms.GetBuffer, 0, fs.Length)
        fs.Close()
        Return ms
    End Function
    ''' <summary>
    ''' Loads the resource "TortenixLogo" plus the colour, such as TortenixLogoGreen. An unknown
    ''' name gives Nothing.
    ''' </summary>
    Public Shared Function GetTortenixImage(ByVal TortenixColour As String) As Image

        Dim StyleIcon As Image = My.Resources.ResourceManager.GetObject("TortenixLogo" & TortenixColour)

        Return StyleIcon
    End Function

    Public Shared Sub EnsureValidStyleList(ByRef CurStyle As String)
        ' Raising this number makes every installation unpack the styles again and clear its
        ' cached logos on the next call.
        Dim CurrentVersion As Integer = 12
        Dim oassem As Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim strRunningPath As String = System.IO.Path.GetDirectoryName(oassem.Location)

        Dim diStyles As DirectoryInfo = New DirectoryInfo(strRunningPath & "\Styles")
        Dim diImages As DirectoryInfo = New DirectoryInfo(Path.Combine(strRunningPath, "Images"))

        Dim boolStyleAdded As Boolean = False

        If Not diStyles.Exists Then
            diStyles.Create()
            ' A newly created folder forces an unpack even if the version check would pass.
            boolStyleAdded = True
        End If

        Dim OutOfDate As Integer = 0
        Dim diff As FileInfo = New FileInfo(Path.Combine(diStyles.FullName, "Version.txt"))
        Dim fi As FileInfo = Nothing

        Try
            ' The text is converted to an integer implicitly. A missing, unreadable or non-numeric
            ' file leaves 0, which triggers a refresh.
            If diff.Exists Then OutOfDate = File.ReadAllText(diff.FullName)
        Catch ex2 As Exception

        End Try
        If OutOfDate < CurrentVersion Or boolStyleAdded Then
            UnpackStyle(diStyles.FullName, "TortenixBlack")
            UnpackStyle(diStyles.FullName, "TortenixGreen")
            UnpackStyle(diStyles.FullName, "TortenixGrey")
            UnpackStyle(diStyles.FullName, "TortenixWhite")
            UnpackStyle(diStyles.FullName, "TortenixBlue")

            ' Written after unpacking, so a run that stops earlier will refresh again next time.
            File.WriteAllText(diff.FullName, CurrentVersion)

            '// So that we do not keep using old images..
            Try
                ' Any other .isl file is removed. Attributes are reset first so that read-only
                ' files can be deleted too.
                Dim arrFI() As FileInfo = diStyles.GetFiles("*.isl")
                For Each fi In arrFI
                    If fi.Name <> "TortenixBlack.isl" And
                   fi.Name <> "TortenixGreen.isl" And
                   fi.Name <> "TortenixGrey.isl" And
                   fi.Name <> "TortenixWhite.isl" And
                   fi.Name <> "TortenixBlue.isl" Then
                        File.SetAttributes(fi.FullName, FileAttributes.Normal)
                        fi.Delete()
                    End If
                Next

                ' With the PNGs gone, EnsureStyleImagesExist writes them again from the resources
                ' the next time a logo is requested.
                Dim arrFIImages() As FileInfo = diImages.GetFiles("*.png")
                For Each fi In arrFIImages
                    File.SetAttributes(fi.FullName, FileAttributes.Normal)
                    fi.Delete()
                Next
            Catch ex As Exception
                '// Do nothing it doesn't matter.
            End Try

        End If
        ' An unknown theme falls back to "Black". CurStyle is ByRef, so the caller sees the
        ' corrected value.
        If CurStyle <> "Black" And CurStyle <> "Green" And CurStyle <> "Grey" And CurStyle <> "White" And CurStyle <> "Blue" Then CurStyle = "Black"
        ' The chosen style's file, such as TortenixGrey.isl for "Grey", is unpacked again if it
        ' has been removed since the last refresh.
        fi = New FileInfo(Path.Combine(diStyles.FullName, "Tortenix" & CurStyle & ".isl"))
        Try
            If Not fi.Exists Then
                UnpackStyle(diStyles.FullName, Path.GetFileNameWithoutExtension(fi.FullName))
            End If

        Catch ex2 As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Writes resource "Tortenix.CoreV4.&lt;StyleName&gt;.isl" to Folder, overwriting any existing
    ''' file. A missing resource or any write failure is swallowed.
    ''' </summary>
    Private Shared Sub UnpackStyle(Folder As String, StyleName As String)
        Try

            Dim iStr As IO.Stream
            iStr = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Tortenix.CoreV4." & StyleName & ".isl")

            ' The resource is read into one buffer sized from its length and then written out byte
            ' for byte.
            Dim bResult(CInt(iStr.Length) - 1) As Byte
            iStr.Read(bResult, 0, iStr.Length)
            Dim r As FileStream = Nothing
            r = File.Open(Path.Combine(Folder, StyleName & ".isl"), FileMode.Create, FileAccess.Write)

            r.Write(bResult, 0, bResult.Length)

            r.Flush()
            r.Close()
        Catch ex As Exception
            '// Do nothing..

        End Try

    End Sub

    ''' <summary>
    ''' Always the built-in logo, with no product, user or file involved.
    ''' </summary>
    Public Shared Function GetDefaultLogo32() As Image

        Return My.Resources.Logo32Ensemble

    End Function
    Public Shared Function Logo16() As Image

        ' Each logo helper passes its base name to GetImage, which appends the product key.
        Return GetImage("Logo16")

    End Function

    Public Shared Function Logo32() As Image

        Return GetImage("Logo32")

    End Function

    Public Shared Function LogoMenu() As Image

        Return GetImage("LogoMenu")

    End Function
    Public Shared Function Icon() As Icon

        ' The logo is copied into a fresh Bitmap, and both are disposed on exit, which releases
        ' the logo file.
        Using src As Image = StyleManager.GetImage("Logo32")
            Using bmp As New Bitmap(src)
                Dim hIcon As IntPtr = bmp.GetHicon()
                Try
                    ' An icon made from a handle does not own it, so a clone is returned and the
                    ' handle can be destroyed in Finally.
                    Using tmp As Drawing.Icon = Drawing.Icon.FromHandle(hIcon)
                        Return CType(tmp.Clone(), Drawing.Icon)
                    End Using
                Finally
                    ' DestroyIcon comes from user32, so it is called only on Windows NT platforms.
                    If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
                End Try
            End Using
        End Using

    End Function

    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    ''' <summary>
    ''' The Black theme gets a lighter shade and every other theme gets the standard one; the green
    ''' and blue helpers below follow the same rule.
    ''' </summary>
    Public Shared Function ForeColourRed() As Color

        Select Case Common.CurrenttblUser.Theme
            Case "Black"
                Return Color.Tomato
            Case Else
                Return Color.Red
        End Select

    End Function

    Public Shared Function ForeColourGreen() As Color

        Select Case Common.CurrenttblUser.Theme
            Case "Black"
                Return Color.SpringGreen
            Case Else
                Return Color.Green
        End Select

    End Function

    Public Shared Function ForeColourBlue() As Color

        Select Case Common.CurrenttblUser.Theme
            Case "Black"
                Return Color.CornflowerBlue
            Case Else
                Return Color.MediumBlue
        End Select

    End Function

    ''' <summary>
    ''' Alternate rows are gray on Black, light gray on White, and white on every other theme.
    ''' </summary>
    Public Shared Function RowAlternateBackColor() As Color

        Select Case Common.CurrenttblUser.Theme
            Case "Black"
                Return Color.Gray
            Case "White"
                Return Color.LightGray
            Case Else
                Return Color.White
        End Select

    End Function

End Class
