Imports Xunit
Imports Tortenix.Core.ViewModels

Public Class CoreLanguageTests

    ' A key the core text strings lack answers with its fallback and is kept for the windows' Ctrl+Shift+R copy.
    <Fact>
    Public Sub MissingKeyGivesFallbackAndIsRecorded()
        Dim Text = TortenixLanguage.GetLanguageString("NoSuchCoreTextKey", "Fallback text")

        Assert.Equal("Fallback text", Text)
        Assert.Equal("Fallback text", TortenixLanguage.MissingResources("NoSuchCoreTextKey"))
    End Sub

End Class
