Imports Tortenix.ViewModels

Public Partial Class ResourceGroupView 
End Class
