Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml
Imports Xunit

''' <summary>
''' Xperios' views (030, 052) name their styles, brushes and templates by key, and WPF can't load them here. So each
''' XAML file is read as XML: every StaticResource/DynamicResource key it names must stand in its own resources (with
''' the dictionaries it merges) or in what the program merges: the themes 030's StyleManager loads (Tortenix.xaml, and
''' Tortenix{ThemeName}.xaml, so a key there must stand in every theme) and the program's Application.xaml (025).
''' </summary>
Public Class XamlResourceTests

    Private Const XamlNs As String = "http://schemas.microsoft.com/winfx/2006/xaml"
    Private Shared ReadOnly UsedKey As New Regex("\{(?:Static|Dynamic)Resource\s+(?:ResourceKey\s*=\s*)?([^\s,{}=]+)(?=[\s,}])")
    Private Shared ReadOnly Root As String = FindRoot()

    <Fact>
    Public Sub XperiosViews_NameOnlyKeysTheProgramDefines()
        Dim ProgramKeys As HashSet(Of String) = KeysOf(Path.Combine(Root, "025_Tortenix", "src", "Application.xaml"))
        Dim Fixed As New List(Of String)
        Dim Themes As New List(Of String)
        For Each Uri As Match In Regex.Matches(File.ReadAllText(Path.Combine(Root, "030_TortenixXperiosWPF", "src", "StyleManager.vb")), "pack://application:,,,[^""]+\.xaml")
            Dim Files As String() = Resolve(Uri.Value, Root)
            Assert.True(Files.Length > 0, "StyleManager loads a theme that stands nowhere: " & Uri.Value)
            If Uri.Value.Contains("{ThemeName}") Then Themes.AddRange(Files) Else Fixed.AddRange(Files)
        Next
        For Each ThemeFile As String In Fixed
            ProgramKeys.UnionWith(KeysOf(ThemeFile))
        Next
        Dim InEveryTheme As HashSet(Of String) = Nothing
        For Each ThemeFile As String In Themes.Except(Fixed)
            If InEveryTheme Is Nothing Then InEveryTheme = KeysOf(ThemeFile) Else InEveryTheme.IntersectWith(KeysOf(ThemeFile))
        Next
        If InEveryTheme IsNot Nothing Then ProgramKeys.UnionWith(InEveryTheme)

        Dim Missing As New List(Of String)
        For Each Part As String In {"030_TortenixXperiosWPF", "052_TortenixXperiosInsightWPF"}
            For Each XamlFile As String In Directory.GetFiles(Path.Combine(Root, Part, "src"), "*.xaml", SearchOption.AllDirectories)
                If XamlFile.Contains($"{Path.DirectorySeparatorChar}obj{Path.DirectorySeparatorChar}") OrElse XamlFile.Contains($"{Path.DirectorySeparatorChar}bin{Path.DirectorySeparatorChar}") Then Continue For
                Dim OwnKeys As HashSet(Of String) = KeysOf(XamlFile)
                For Each Key As String In UsedKeys(XamlFile)
                    If Not OwnKeys.Contains(Key) AndAlso Not ProgramKeys.Contains(Key) Then Missing.Add($"{Path.GetFileName(XamlFile)}: {Key}")
                Next
            Next
        Next
        Assert.True(Missing.Count = 0, "Keys defined nowhere: " & String.Join(", ", Missing.Distinct()))
    End Sub

    ''' <summary>The x:Key of every element of a XAML file and of the dictionaries it merges by Source.</summary>
    Private Shared Function KeysOf(XamlFile As String) As HashSet(Of String)
        Dim Doc As New XmlDocument
        Doc.Load(XamlFile)
        Dim Keys As New HashSet(Of String)
        For Each Element As XmlElement In Doc.SelectNodes("//*")
            If Element.HasAttribute("Key", XamlNs) Then Keys.Add(Element.GetAttribute("Key", XamlNs))
            If Element.LocalName = "ResourceDictionary" AndAlso Element.HasAttribute("Source") Then
                For Each Merged As String In Resolve(Element.GetAttribute("Source"), Path.GetDirectoryName(XamlFile))
                    Keys.UnionWith(KeysOf(Merged))
                Next
            End If
        Next
        Return Keys
    End Function

    Private Shared Function UsedKeys(XamlFile As String) As IEnumerable(Of String)
        Dim Doc As New XmlDocument
        Doc.Load(XamlFile)
        Dim Keys As New List(Of String)
        For Each Element As XmlElement In Doc.SelectNodes("//*")
            If (Element.LocalName = "StaticResource" OrElse Element.LocalName = "DynamicResource") AndAlso Element.HasAttribute("ResourceKey") Then Keys.Add(Element.GetAttribute("ResourceKey"))
            For Each Attribute As XmlAttribute In Element.Attributes
                Keys.AddRange(UsedKey.Matches(Attribute.Value).Cast(Of Match).Select(Function(m) m.Groups(1).Value))
            Next
        Next
        Return Keys.Where(Function(k) Not k.StartsWith("{"))
    End Function

    ''' <summary>
    ''' The files a resource address names: "/Assembly;component/Path" in the project that builds that assembly, "/Path"
    ''' in the program's own (025, as WPF reads it from any assembly), "Path" beside the file; "{ThemeName}" is any theme.
    ''' </summary>
    Private Shared Function Resolve(Source As String, XamlFolder As String) As String()
        Source = Source.Replace("pack://application:,,,", "")
        Dim Component As Match = Regex.Match(Source, "^/([^;]+);component(/.+)$", RegexOptions.IgnoreCase)
        If Component.Success Then
            XamlFolder = BuildingProject(Component.Groups(1).Value)
            Source = Component.Groups(2).Value
        ElseIf Source.StartsWith("/") Then
            XamlFolder = Path.Combine(Root, "025_Tortenix", "src")
        End If
        Dim FullName As String = Path.Combine(XamlFolder, Source.TrimStart("/"c).Replace("/"c, Path.DirectorySeparatorChar))
        If Not Directory.Exists(Path.GetDirectoryName(FullName)) Then Return {}
        Return Directory.GetFiles(Path.GetDirectoryName(FullName), Path.GetFileName(FullName).Replace("{ThemeName}", "*"))
    End Function

    Private Shared Function BuildingProject(AssemblyName As String) As String
        For Each PartFolder As String In Directory.GetDirectories(Root)
            If Not Directory.Exists(Path.Combine(PartFolder, "src")) Then Continue For
            For Each Project As String In Directory.GetFiles(Path.Combine(PartFolder, "src"), "*.vbproj")
                If File.ReadAllText(Project).Contains($"<AssemblyName>{AssemblyName}</AssemblyName>") Then Return Path.GetDirectoryName(Project)
            Next
        Next
        Return Path.Combine(Root, "no project builds " & AssemblyName)
    End Function

    Private Shared Function FindRoot() As String
        Dim Folder As String = Path.GetDirectoryName(GetType(XamlResourceTests).Assembly.Location)
        Do Until File.Exists(Path.Combine(Folder, "Tortenix.slnx"))
            Folder = Path.GetDirectoryName(Folder)
        Loop
        Return Folder
    End Function

End Class
