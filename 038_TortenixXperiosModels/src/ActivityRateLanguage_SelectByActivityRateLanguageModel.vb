' Holds an optional Guid key, a required Guid, a second optional Guid and a description, all
' exposed as DataMember properties. The constructor, placed after the properties, leaves the
' optional keys without a value, sets the required Guid to Guid.Empty and the text to an empty
' string.
Imports System.Runtime.Serialization

Public Class ActivityRateLanguage_SelectByActivityRateLanguageModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

#Region "Property Declarations"

    ''' <summary>
    ''' Nullable, so a new instance has no value here and callers test HasValue first. ActivityRate,
    ''' being a plain Guid, always has a value.
    ''' </summary>
    Private _ActivityRateLanguage As Guid?
    <DataMember()>
    Public Property ActivityRateLanguage As Guid?
        Get
            Return Me._ActivityRateLanguage
        End Get
        Set(ByVal value As Guid?)
            Me._ActivityRateLanguage = value
        End Set
    End Property

    Private _ActivityRate As Guid
    <DataMember()>
    Public Property ActivityRate As Guid
        Get
            Return Me._ActivityRate
        End Get
        Set(ByVal value As Guid)
            Me._ActivityRate = value
        End Set
    End Property

    Private _Language As Guid?
    <DataMember()>
    Public Property Language As Guid?
        Get
            Return Me._Language
        End Get
        Set(ByVal value As Guid?)
            Me._Language = value
        End Set
    End Property

    Private _ActivityRateDsc As String
    <DataMember()>
    Public Property ActivityRateDsc As String
        Get
            Return Me._ActivityRateDsc
        End Get
        Set(ByVal Value As String)
            Me._ActivityRateDsc = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' ActivityRateDsc starts as an empty string rather than Nothing, so string operations on a new
    ''' instance do not meet a null reference.
    ''' </summary>
    Public Sub New()
        _ActivityRateLanguage = Nothing
        _ActivityRate = Guid.Empty
        _Language = Nothing
        _ActivityRateDsc = ""
    End Sub

End Class
