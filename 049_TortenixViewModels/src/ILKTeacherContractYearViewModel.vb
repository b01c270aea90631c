' Describes one teacher contract's figures for one academic year, read-only: the contract and year
' keys, contracted weeks, three hour totals, and a separate hours value for each of 53 weeks. The
' model property is the only member that can be set through this interface, so callers change the
' data by assigning a whole model, not single figures. Overloads redeclares each name by name and
' signature, so it can sit alongside any member of the same name inherited from ILKBaseViewModel.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKTeacherContractYearViewModel "

Public Interface ILKTeacherContractYearViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKTeacherContractYearModel As LKTeacherContractYearModel

    ''' <summary>
    ''' Both keys are non-nullable Guids, so an unset link reads as Guid.Empty rather than Nothing.
    ''' </summary>
    Overloads ReadOnly Property TeacherContract As System.Guid
    Overloads ReadOnly Property AcademicYear As System.Guid
    ''' <summary>
    ''' Byte caps the contracted week count at 255 and rules out negatives, while the three totals
    ''' below use Integer so larger annual sums fit.
    ''' </summary>
    Overloads ReadOnly Property ContractedWeeks As Byte
    Overloads ReadOnly Property UnprogrammedHours As Integer
    Overloads ReadOnly Property ContactHours As Integer
    Overloads ReadOnly Property OtherDirectedHours As Integer
    ''' <summary>
    ''' Each weekly value is a Byte, so one week holds 0 to 255 hours; a total over many weeks needs
    ''' a wider type such as Integer, e.g. 53 weeks at 40 hours gives 2120, past the Byte limit.
    ''' </summary>
    Overloads ReadOnly Property Week1Hours As Byte
    Overloads ReadOnly Property Week2Hours As Byte
    Overloads ReadOnly Property Week3Hours As Byte
    Overloads ReadOnly Property Week4Hours As Byte
    Overloads ReadOnly Property Week5Hours As Byte
    Overloads ReadOnly Property Week6Hours As Byte
    Overloads ReadOnly Property Week7Hours As Byte
    Overloads ReadOnly Property Week8Hours As Byte
    Overloads ReadOnly Property Week9Hours As Byte
    Overloads ReadOnly Property Week10Hours As Byte
    Overloads ReadOnly Property Week11Hours As Byte
    Overloads ReadOnly Property Week12Hours As Byte
    Overloads ReadOnly Property Week13Hours As Byte
    Overloads ReadOnly Property Week14Hours As Byte
    Overloads ReadOnly Property Week15Hours As Byte
    Overloads ReadOnly Property Week16Hours As Byte
    Overloads ReadOnly Property Week17Hours As Byte
    Overloads ReadOnly Property Week18Hours As Byte
    Overloads ReadOnly Property Week19Hours As Byte
    Overloads ReadOnly Property Week20Hours As Byte
    Overloads ReadOnly Property Week21Hours As Byte
    Overloads ReadOnly Property Week22Hours As Byte
    Overloads ReadOnly Property Week23Hours As Byte
    Overloads ReadOnly Property Week24Hours As Byte
    Overloads ReadOnly Property Week25Hours As Byte
    Overloads ReadOnly Property Week26Hours As Byte
    Overloads ReadOnly Property Week27Hours As Byte
    Overloads ReadOnly Property Week28Hours As Byte
    Overloads ReadOnly Property Week29Hours As Byte
    Overloads ReadOnly Property Week30Hours As Byte
    Overloads ReadOnly Property Week31Hours As Byte
    Overloads ReadOnly Property Week32Hours As Byte
    Overloads ReadOnly Property Week33Hours As Byte
    Overloads ReadOnly Property Week34Hours As Byte
    Overloads ReadOnly Property Week35Hours As Byte
    Overloads ReadOnly Property Week36Hours As Byte
    Overloads ReadOnly Property Week37Hours As Byte
    Overloads ReadOnly Property Week38Hours As Byte
    Overloads ReadOnly Property Week39Hours As Byte
    Overloads ReadOnly Property Week40Hours As Byte
    Overloads ReadOnly Property Week41Hours As Byte
    Overloads ReadOnly Property Week42Hours As Byte
    Overloads ReadOnly Property Week43Hours As Byte
    Overloads ReadOnly Property Week44Hours As Byte
    Overloads ReadOnly Property Week45Hours As Byte
    Overloads ReadOnly Property Week46Hours As Byte
    Overloads ReadOnly Property Week47Hours As Byte
    Overloads ReadOnly Property Week48Hours As Byte
    Overloads ReadOnly Property Week49Hours As Byte
    Overloads ReadOnly Property Week50Hours As Byte
    Overloads ReadOnly Property Week51Hours As Byte
    Overloads ReadOnly Property Week52Hours As Byte
    ''' <summary>
    ''' A 53rd slot exists because 52 weeks cover only 364 days, so a 365- or 366-day span can touch
    ''' a 53rd week.
    ''' </summary>
    Overloads ReadOnly Property Week53Hours As Byte


#End Region


End Interface

#End Region
