' Models a contract with its own key, a description and a list of per-year entries, exposed to the
' record-card base through the same three overrides. New years are created through
' AddTeacherContractYear, which stamps each one with this contract's key before adding it to the
' list. Because that key is copied at creation time, changing TeacherContract afterwards leaves
' years already added pointing at the old value.
Imports System
Imports System.Collections.Generic
Imports Tortenix.Core
Imports System.Runtime.Serialization
''' <summary>
''' Collection of contract details for a tutor
''' </summary>
Public Class TeacherContractModel

    Inherits RecordCardBaseModel

#Region "Enumerations"

#End Region

#Region "Interface Members"

    <DataMember>
    Public Property TeacherContract As Guid

    <DataMember>
    Public Property TeacherContractDsc As String

    <DataMember>
    Public Property TeacherContractYearModels As List(Of TeacherContractYearModel)

#End Region

#Region "Constructor"

    Public Sub New()

        TeacherContract = Guid.NewGuid
        TeacherContractDsc = ""
        Archive = False
        ' The list starts empty rather than Nothing, so AddTeacherContractYear can append to it
        ' straight away.
        TeacherContractYearModels = New List(Of TeacherContractYearModel)

    End Sub

    ''' <summary>
    ''' Adds a new year to the contract.
    ''' </summary>
    ''' <returns>A new instance of TeacherContractYearModel.</returns>
    Public Function AddTeacherContractYear() As TeacherContractYearModel
        Dim tmp As New TeacherContractYearModel
        ' Copying the parent key links the year back to this contract, and since Guid is a value
        ' type, a later change to TeacherContract is not reflected here.
        tmp.TeacherContract = Me.TeacherContract
        TeacherContractYearModels.Add(tmp)
        ' The returned object is the same instance now held in the list, so callers can fill in
        ' its fields in place.
        Return tmp
    End Function

#End Region

#Region "Overrides, Equals, GetHashCode"

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return TeacherContractDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblTeacherContract"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return TeacherContract
        End Get
    End Property

#End Region

End Class
