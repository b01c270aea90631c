Imports Tortenix.ViewModels

Public Partial Class SchoolCategoryView 
End Class
