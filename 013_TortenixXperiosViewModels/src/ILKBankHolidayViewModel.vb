''' <summary>
''' Lookup row holding a single HolidayDate.
''' </summary>
Public Interface ILKBankHolidayViewModel
    Inherits ILKBaseViewModel
    Property LKBankHolidayModel() As Models.LKBankHolidayModel
    ReadOnly Property HolidayDate As Date
End Interface
