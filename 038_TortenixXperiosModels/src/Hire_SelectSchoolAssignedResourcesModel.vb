' Describes one resource under a hire: location section, group, type and description texts, a text
' reference, and nullable assigned and return-due dates. Properties are plain pass-throughs marked
' for data-contract serialization, and only the constructor sets starting values.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Hire_SelectSchoolAssignedResourcesModel
    Inherits ListBaseModel

#Region "Declarations"

    Private _HireID As Guid
    Private _LocationSection As String
    Private _ResourceGroupDsc As String
    ''' <summary>
    ''' Held as text rather than a Guid, so no format is enforced. It starts as "".
    ''' </summary>
    Private _RefID As String
    Private _ResourceTypeDsc As String
    Private _ResourceDsc As String
    ''' <summary>
    ''' Both dates are nullable and a new instance has neither, so comparing DateAssigned with
    ''' DateReturnDue must test HasValue on each first.
    ''' </summary>
    Private _DateAssigned As DateTime?
    Private _DateReturnDue As DateTime?

#End Region

#Region "Properties"

    <DataMember()>
    Public Property HireID As Guid
        Get
            Return _HireID
        End Get
        Set(value As Guid)
            _HireID = value
        End Set
    End Property

    <DataMember()>
    Public Property LocationSection As String
        Get
            Return _LocationSection
        End Get
        Set(value As String)
            _LocationSection = value
        End Set
    End Property

    <DataMember()>
    Public Property ResourceGroupDsc As String
        Get
            Return _ResourceGroupDsc
        End Get
        Set(value As String)
            _ResourceGroupDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property RefID As String
        Get
            Return _RefID
        End Get
        Set(value As String)
            _RefID = value
        End Set
    End Property

    <DataMember()>
    Public Property ResourceTypeDsc As String
        Get
            Return _ResourceTypeDsc
        End Get
        Set(value As String)
            _ResourceTypeDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property ResourceDsc As String
        Get
            Return _ResourceDsc
        End Get
        Set(value As String)
            _ResourceDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property DateAssigned As DateTime?
        Get
            Return _DateAssigned
        End Get
        Set(value As DateTime?)
            _DateAssigned = value
        End Set
    End Property

    <DataMember()>
    Public Property DateReturnDue As DateTime?
        Get
            Return _DateReturnDue
        End Get
        Set(value As DateTime?)
            _DateReturnDue = value
        End Set
    End Property

#End Region

#Region "Ctor"

    Public Sub New()
        MyBase.New()
        ' A fresh random Guid per instance, as in Hire_ProgressSchoolHiresModel. LocationSection,
        ' RefID and ResourceDsc start as "", while ResourceGroupDsc and ResourceTypeDsc start as
        ' Nothing and need a Nothing check before string members are used.
        HireID = Guid.NewGuid
        LocationSection = ""
        ResourceGroupDsc = Nothing
        RefID = ""
        ResourceTypeDsc = Nothing
        ResourceDsc = ""
        DateAssigned = Nothing
        DateReturnDue = Nothing
    End Sub

#End Region

End Class
