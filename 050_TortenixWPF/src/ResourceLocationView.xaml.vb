Imports Tortenix.ViewModels

Public Partial Class ResourceLocationView 
End Class
