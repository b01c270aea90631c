Imports Tortenix.CoreV4
Public NotInheritable Class frmSplash

#Region "Form Behaviour"


    ''' <summary>
    ''' Form Load event
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmSplash_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Set Form values to my application settings

        'ApplicationTitle
        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            ' When the assembly has no title, the assembly name without extension is shown
            ' instead.
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        'Version
        Version.Text = String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Revision, My.Application.Info.Version.Build)

        'Copyright
        Copyright.Text = My.Application.Info.Copyright

        'Set the application region
        Me.Region = GetRegion(Me.BackgroundImage, Color.Black)

        ' This is a case-sensitive substring test on the whole startup path, so any folder
        ' containing "Tortenix.Insight" passes.
        If Application.StartupPath.IndexOf("Tortenix.Insight") < 0 Then
            MessageBox.Show("This version of Tortenix Insight is not designed to be run directly.  Please run Tortenix Insight from the installed folder", "Run Tortenix Insight")
            Me.Close()
        End If
    End Sub

    Public Sub New()
        InitializeComponent()
        If Common.Product IsNot Nothing Then
            ' Any failure loading the style file is swallowed, so the splash still opens with
            ' default styling.
            Try
                Infragistics.Win.AppStyling.StyleManager.Load(Application.StartupPath & "\Styles\TortenixBlack.isl")
            Catch ex As Exception

            End Try

        End If


    End Sub

#End Region

#Region "Sets the form to have only non - transparent Color area visible"

    Public Shared Function GetRegion(ByVal _img As Bitmap, ByVal color As Color) As Region
        Dim c As Color
        ' The key colour is rebuilt from RGB alone, giving full alpha and no named-colour state,
        ' so it compares as a plain value against the pixels GetPixel returns.
        c = Color.FromArgb(color.R, color.G, color.B)
        Dim r As Region = New Region()
        r.MakeEmpty()
        Dim rect As Rectangle = New Rectangle(0, 0, 0, 0)
        Dim rectRegionStarted As Boolean = False
        For y As Integer = 0 To _img.Height - 1
            For x As Integer = 0 To _img.Width - 1
                If Not rectRegionStarted Then
                    ' A run of kept pixels starts at the first pixel that differs from the key
                    ' colour; each run is one row high.
                    If _img.GetPixel(x, y) <> c Then
                        rectRegionStarted = True
                        rect.X = x
                        rect.Y = y
                        rect.Height = 1
                    End If
                Else
                    If _img.GetPixel(x, y) = c Then
                        rectRegionStarted = False
                        ' A run starting at x=3 that meets the key colour at x=7 gets width 4,
                        ' covering pixels 3 to 6.
                        rect.Width = x - rect.X
                        r.Union(rect)
                    End If
                End If
            Next
            ' A run still open at the row's end is closed at the image edge, e.g. start 6 in a
            ' 10-wide image gives width 4.
            If rectRegionStarted Then
                rectRegionStarted = False
                rect.Width = _img.Width - rect.X
                r.Union(rect)
            End If
        Next
        Return r
    End Function
#End Region

End Class
