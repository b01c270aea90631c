' Holds a count of activities for a debtor within one category byte, as serializable members.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class TuitionApplicant_FeeCalculation_ServiceTypeCategoryModel
    Inherits BaseModel

#Region " Model Properties "

    <DataMember()>
    Public Overloads Property Debtor As Guid? = Nothing

    ''' <summary>
    ''' Both numeric fields start at 0 rather than null.
    ''' </summary>
    <DataMember()>
    Public Overloads Property ServiceTypeCategory As Byte = 0

    <DataMember()>
    Public Overloads Property NoOfActivity As Integer = 0

#End Region

End Class
