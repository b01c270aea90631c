' Declares a read-only view of a school type over an LKSchoolTypeModel, including its school-year
' span.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKSchoolTypeViewModel
    Inherits ILKBaseViewModel

    Property LKSchoolTypeModel As LKSchoolTypeModel

    ReadOnly Property SchoolTypeDsc As String
    ''' <summary>
    ''' Both bounds are plain Integers, and nothing here orders them.
    ''' </summary>
    ReadOnly Property SchoolYearFrom As Integer
    ReadOnly Property SchoolYearTo As Integer

End Interface
