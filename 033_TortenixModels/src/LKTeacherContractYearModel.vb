Imports Tortenix.Core

''' <summary>
''' Lookup row of TeacherContractYear as the data proxy's local table holds it; the field names match
''' syncTeacherContractYearModel.
''' </summary>
Public Class LKTeacherContractYearModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property TeacherContractYear As Guid

    Public Property TeacherContract As Guid

    Public Property AcademicYear As Guid

    Public Property ContractedWeeks As Byte

    Public Property UnprogrammedHours As Integer

    Public Property ContactHours As Integer

    Public Property OtherDirectedHours As Integer

    Public Property Week1Hours As Byte

    Public Property Week2Hours As Byte

    Public Property Week3Hours As Byte

    Public Property Week4Hours As Byte

    Public Property Week5Hours As Byte

    Public Property Week6Hours As Byte

    Public Property Week7Hours As Byte

    Public Property Week8Hours As Byte

    Public Property Week9Hours As Byte

    Public Property Week10Hours As Byte

    Public Property Week11Hours As Byte

    Public Property Week12Hours As Byte

    Public Property Week13Hours As Byte

    Public Property Week14Hours As Byte

    Public Property Week15Hours As Byte

    Public Property Week16Hours As Byte

    Public Property Week17Hours As Byte

    Public Property Week18Hours As Byte

    Public Property Week19Hours As Byte

    Public Property Week20Hours As Byte

    Public Property Week21Hours As Byte

    Public Property Week22Hours As Byte

    Public Property Week23Hours As Byte

    Public Property Week24Hours As Byte

    Public Property Week25Hours As Byte

    Public Property Week26Hours As Byte

    Public Property Week27Hours As Byte

    Public Property Week28Hours As Byte

    Public Property Week29Hours As Byte

    Public Property Week30Hours As Byte

    Public Property Week31Hours As Byte

    Public Property Week32Hours As Byte

    Public Property Week33Hours As Byte

    Public Property Week34Hours As Byte

    Public Property Week35Hours As Byte

    Public Property Week36Hours As Byte

    Public Property Week37Hours As Byte

    Public Property Week38Hours As Byte

    Public Property Week39Hours As Byte

    Public Property Week40Hours As Byte

    Public Property Week41Hours As Byte

    Public Property Week42Hours As Byte

    Public Property Week43Hours As Byte

    Public Property Week44Hours As Byte

    Public Property Week45Hours As Byte

    Public Property Week46Hours As Byte

    Public Property Week47Hours As Byte

    Public Property Week48Hours As Byte

    Public Property Week49Hours As Byte

    Public Property Week50Hours As Byte

    Public Property Week51Hours As Byte

    Public Property Week52Hours As Byte

    Public Property Week53Hours As Byte

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return TeacherContractYear
        End Get
    End Property

End Class
