' Holds one teacher contract's figures for a single academic year as a flat record of properties
' with no behaviour of its own. Every property carries DataMember, so a data-contract serializer
' can read and write each one, and anything else the record needs comes from ListBaseModel. The
' record links to its contract and its academic year by Guid. It keeps three Integer hour totals
' and stores hours for each week in 53 separate Byte properties numbered from 1. No code in the
' class checks the weekly values against ContractedWeeks or against the totals.
Imports System.CodeDom.Compiler
Imports Newtonsoft.Json

''' <summary>
''' Only the properties below are declared here; members inherited from ListBaseModel also belong to
''' every instance.
''' </summary>
Public Class TeacherContractYearModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Properties"
    <System.Runtime.Serialization.DataMember()>
    Public Property TeacherContractYear As System.Guid = System.Guid.NewGuid
    <System.Runtime.Serialization.DataMember()>
    Public Property TeacherContract As System.Guid = System.Guid.Empty
    <System.Runtime.Serialization.DataMember()>
    Public Property AcademicYear As System.Guid = System.Guid.Empty
    <System.Runtime.Serialization.DataMember()>
    Public Property ContractedWeeks As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property UnprogrammedHours As Integer = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property ContactHours As Integer = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property OtherDirectedHours As Integer = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week1Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week2Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week3Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week4Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week5Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week6Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week7Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week8Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week9Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week10Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week11Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week12Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week13Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week14Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week15Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week16Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week17Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week18Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week19Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week20Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week21Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week22Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week23Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week24Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week25Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week26Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week27Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week28Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week29Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week30Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week31Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week32Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week33Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week34Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week35Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week36Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week37Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week38Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week39Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week40Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week41Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week42Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week43Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week44Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week45Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week46Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week47Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week48Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week49Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week50Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week51Hours As Byte = 0
    <System.Runtime.Serialization.DataMember()>
    Public Property Week52Hours As Byte = 0
    ''' <summary>
    ''' Week53Hours is the last slot. The weeks are separate properties rather than an array, so
    ''' code that walks them must name each one or find them by the WeekNHours name pattern. A week
    ''' number outside 1 to 53 has no property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()>
    Public Property Week53Hours As Byte = 0
#End Region

End Class
