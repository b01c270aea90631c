' Holds a result record made of two optional Guid identifiers, an error number and an error
' message. The constructor sets their starting values, and each property reads and writes its
' private field with no checks.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class ServiceRequest_SubmitAndProcessBasketModel
      Inherits ListBaseModel

        Public Sub New()
           ContactActivity = Nothing
SLA = Nothing
' Both identifiers start with no value, ErrorNumber at 0 and ErrorMessage as an empty string.
ErrorNumber = 0
ErrorMessage = ""

        End Sub
        ''' <summary>
        ''' ContactActivity and SLA are Guid?, so assigning Nothing clears them rather than storing
        ''' Guid.Empty.
        ''' </summary>
        <DataMember()> _
        Public Property ContactActivity As Guid?
            Get
                Return _ContactActivity
            End Get
            Set(value As Guid?)
                   _ContactActivity = value
            End Set
        End Property
        Private _ContactActivity As Guid?
          <DataMember()>
        Public Property SLA As Guid?
            Get
                Return _SLA
            End Get
            Set(value As Guid?)
                   _SLA = value
            End Set
        End Property
        Private _SLA As Guid?
          <DataMember()>
        Public Property ErrorNumber As Integer
            Get
                Return _ErrorNumber
            End Get
            Set(value As Integer)
                   _ErrorNumber = value
            End Set
        End Property
        Private _ErrorNumber As Integer
          <DataMember()>
        Public Property ErrorMessage As String
            Get
                Return _ErrorMessage
            End Get
            Set(value As String)
                   _ErrorMessage = value
            End Set
        End Property
        Private _ErrorMessage As String
          
End Class
