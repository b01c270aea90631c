' Wraps one tblDocument row with an integer SingleOrMultiple value for transfer as a data
' contract. Both properties simply read and write private backing fields.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports Tortenix.DataObject.Models

<DataContract()>
Public Class dtoDocument

    Private m_tblDocument As tblDocument

    <DataMember()>
    Public Property tblDocument() As tblDocument
        Get
            Return (m_tblDocument)
        End Get
        Set(ByVal Value As tblDocument)
            m_tblDocument = Value
        End Set
    End Property

    ''' <summary>
    ''' Accepts any integer, since no range is enforced here.
    ''' </summary>
    Private m_SingleorMultiple As Integer

    <DataMember()>
    Public Property SingleOrMultiple() As Integer
        Get
            Return (m_SingleorMultiple)
        End Get
        Set(ByVal Value As Integer)
            m_SingleorMultiple = Value
        End Set
    End Property

    ''' <summary>
    ''' Leaves tblDocument as Nothing and SingleOrMultiple at 0.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
