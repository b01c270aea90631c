Imports Xunit
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ViewModels

Public Class CoreLanguageTests

    ' A key the core text strings lack answers with its fallback and is kept for the windows' Ctrl+Shift+R copy.
    <Fact>
    Public Sub MissingKeyGivesFallbackAndIsRecorded()
        Dim Text = TortenixLanguage.GetLanguageString("NoSuchCoreTextKey", "Fallback text")

        Assert.Equal("Fallback text", Text)
        Assert.Equal("Fallback text", TortenixLanguage.MissingResources("NoSuchCoreTextKey"))
    End Sub

    ' The Xperios strings ask the core strings for a key they lack, which keeps it for the Ctrl+Shift+R copy.
    <Fact>
    Public Sub XperiosMissingKeyFallsThroughToCoreAndIsRecorded()
        XperiosLanguage.ViewModelAssembly = GetType(AcademicYearViewModel).Assembly

        Dim Text = XperiosLanguage.GetLanguageString("NoSuchXperiosTextKey", "Xperios fallback")

        Assert.Equal("Xperios fallback", Text)
        Assert.Equal("Xperios fallback", TortenixLanguage.MissingResources("NoSuchXperiosTextKey"))
    End Sub

End Class
