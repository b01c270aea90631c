Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class TuitionApplicantViewModel

#Region "Methods"
#End Region

#Region "Tuition Question Item Lookup View-model"
#End Region

#Region "Search and Filter Methods"

#End Region


End Class
