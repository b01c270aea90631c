Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKTeacherContractYearModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncTeacherContractYearModel
    Inherits BaseModel

    <DataMember()>
    Public Property TeacherContractYear As Guid

    <DataMember()>
    Public Property TeacherContract As Guid

    <DataMember()>
    Public Property AcademicYear As Guid

    <DataMember()>
    Public Property ContractedWeeks As Byte

    <DataMember()>
    Public Property UnprogrammedHours As Integer

    <DataMember()>
    Public Property ContactHours As Integer

    <DataMember()>
    Public Property OtherDirectedHours As Integer

    <DataMember()>
    Public Property Week1Hours As Byte

    <DataMember()>
    Public Property Week2Hours As Byte

    <DataMember()>
    Public Property Week3Hours As Byte

    <DataMember()>
    Public Property Week4Hours As Byte

    <DataMember()>
    Public Property Week5Hours As Byte

    <DataMember()>
    Public Property Week6Hours As Byte

    <DataMember()>
    Public Property Week7Hours As Byte

    <DataMember()>
    Public Property Week8Hours As Byte

    <DataMember()>
    Public Property Week9Hours As Byte

    <DataMember()>
    Public Property Week10Hours As Byte

    <DataMember()>
    Public Property Week11Hours As Byte

    <DataMember()>
    Public Property Week12Hours As Byte

    <DataMember()>
    Public Property Week13Hours As Byte

    <DataMember()>
    Public Property Week14Hours As Byte

    <DataMember()>
    Public Property Week15Hours As Byte

    <DataMember()>
    Public Property Week16Hours As Byte

    <DataMember()>
    Public Property Week17Hours As Byte

    <DataMember()>
    Public Property Week18Hours As Byte

    <DataMember()>
    Public Property Week19Hours As Byte

    <DataMember()>
    Public Property Week20Hours As Byte

    <DataMember()>
    Public Property Week21Hours As Byte

    <DataMember()>
    Public Property Week22Hours As Byte

    <DataMember()>
    Public Property Week23Hours As Byte

    <DataMember()>
    Public Property Week24Hours As Byte

    <DataMember()>
    Public Property Week25Hours As Byte

    <DataMember()>
    Public Property Week26Hours As Byte

    <DataMember()>
    Public Property Week27Hours As Byte

    <DataMember()>
    Public Property Week28Hours As Byte

    <DataMember()>
    Public Property Week29Hours As Byte

    <DataMember()>
    Public Property Week30Hours As Byte

    <DataMember()>
    Public Property Week31Hours As Byte

    <DataMember()>
    Public Property Week32Hours As Byte

    <DataMember()>
    Public Property Week33Hours As Byte

    <DataMember()>
    Public Property Week34Hours As Byte

    <DataMember()>
    Public Property Week35Hours As Byte

    <DataMember()>
    Public Property Week36Hours As Byte

    <DataMember()>
    Public Property Week37Hours As Byte

    <DataMember()>
    Public Property Week38Hours As Byte

    <DataMember()>
    Public Property Week39Hours As Byte

    <DataMember()>
    Public Property Week40Hours As Byte

    <DataMember()>
    Public Property Week41Hours As Byte

    <DataMember()>
    Public Property Week42Hours As Byte

    <DataMember()>
    Public Property Week43Hours As Byte

    <DataMember()>
    Public Property Week44Hours As Byte

    <DataMember()>
    Public Property Week45Hours As Byte

    <DataMember()>
    Public Property Week46Hours As Byte

    <DataMember()>
    Public Property Week47Hours As Byte

    <DataMember()>
    Public Property Week48Hours As Byte

    <DataMember()>
    Public Property Week49Hours As Byte

    <DataMember()>
    Public Property Week50Hours As Byte

    <DataMember()>
    Public Property Week51Hours As Byte

    <DataMember()>
    Public Property Week52Hours As Byte

    <DataMember()>
    Public Property Week53Hours As Byte


End Class
