Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the Holiday Allowance 
''' </summary>
Public Interface ILKHolidayAllowanceViewModel
    Inherits ILKBaseViewModel

    ' Properties
    Property LKHolidayAllowanceModel As LKHolidayAllowanceModel

    ' Cols
    ReadOnly Property ContactID As Guid

    ''' <summary>
    ''' Year and day count are whole numbers, so part days cannot be stored.
    ''' </summary>
    ReadOnly Property AllowanceYear As Integer

    ReadOnly Property AllowanceDays As Integer


End Interface
