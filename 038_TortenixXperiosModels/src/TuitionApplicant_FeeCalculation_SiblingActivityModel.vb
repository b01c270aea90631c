' Links a debtor to a sibling activity number, a pupil, an academic year and a start date, as
' serializable members with no logic.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class TuitionApplicant_FeeCalculation_SiblingActivityModel
    Inherits BaseModel

#Region " Model Properties "

    <DataMember()>
    Public Overloads Property Debtor As Guid? = Nothing

    ''' <summary>
    ''' Nothing on a Long gives 0, while the Guid? and DateTime? members stay null until set.
    ''' </summary>
    <DataMember()>
    Public Overloads Property SiblingActivity As Long = Nothing

    <DataMember()>
    Public Overloads Property PupilID As Guid? = Nothing

    <DataMember()>
    Public Overloads Property AcademicYearNo As Integer = Nothing

    <DataMember()>
    Public Overloads Property StartDate As DateTime? = Nothing

#End Region

End Class
