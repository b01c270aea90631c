Imports Tortenix.ViewModels

Public Partial Class SchoolTypeView 

End Class
