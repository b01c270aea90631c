Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityWB
                Dim ServiceTypeMod = ServiceTypesRR.ModelList.Where(Function(s) s.ContactCategory = ContactCategories.Activity AndAlso s.AllowForCentre).FirstOrDefault
                    Dim ServiceTypeMod = ServiceTypesRR.ModelList.Where(Function(s) s.ContactCategory = ContactCategories.Activity AndAlso s.AllowForSchool).FirstOrDefault

End Class
