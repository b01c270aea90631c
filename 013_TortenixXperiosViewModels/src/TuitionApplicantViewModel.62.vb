Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Partial Class TuitionApplicantViewModel

#Region "Ctor"
#End Region

#Region "Methods"




#End Region

End Class
