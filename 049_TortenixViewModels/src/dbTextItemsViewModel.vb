Imports Tortenix.Core.ViewModels

''' <summary>
''' The text items behind the debtor labels of the invoice record card: the core language
''' strings by key, or the fallback where they hold none. EnsembleViewModel.GetTextString is the
''' other source, the product's own resources.
''' </summary>
Public NotInheritable Class dbTextItemsViewModel

    Public Shared Function GetTextString(Key As String, Fallback As String) As String
        Return BaseViewModel.GetTextString(Key, Fallback)
    End Function

End Class
