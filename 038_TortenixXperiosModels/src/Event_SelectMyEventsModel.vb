Imports Tortenix.Xperios.Core

''' <summary>
''' <para><b>Auto-coded</b></para>
''' <para>Model for spEvent_SelectMyEvents stored procedure.</para>
''' </summary>
Public Class Event_SelectMyEventsModel
    Inherits ListBaseModel

    #Region "Data"
    Private _EventID As Guid
    ''' <summary>EventID.</summary>
    ''' <returns>Guid.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property EventID() As Guid
        Get
            Return _EventID
        End Get
        Set
            _EventID = Value
        End Set
    End Property

    Private _EventDsc As String
    ''' <summary>EventDsc.</summary>
    ''' <returns>String.</returns>
    <Runtime.Serialization.DataMember()>
    Public Property EventDsc() As String
        Get
            Return _EventDsc
        End Get
        Set
            _EventDsc = Value
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Creates the object with default values.
    ''' </summary>
    Public Sub New()
        ' A fresh random EventID per instance keeps default records distinct. A loaded record must
        ' overwrite it.
        EventID = Guid.NewGuid()
        ' This starts as an empty string rather than Nothing, so EventDsc can be read without a
        ' null check until something assigns Nothing.
        EventDsc = ""
    End Sub
#End Region

End Class
