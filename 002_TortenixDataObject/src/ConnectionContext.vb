Option Explicit On
Option Strict On

Imports System.ServiceModel
Imports System.Threading

''' <summary>
''' The ConnectionContext class contains a culture name.
''' This let the client and the server know what culture 
''' is in use when data is serialized and transmitted
''' </summary>
Public Class ConnectionContext

    ''' <summary>
    ''' Creates a new ConnectionContext and initializes it using the CurrentCulture 
    ''' of the current thread.
    ''' </summary>
    Public Sub New()
        ' The culture is taken from the thread that builds the context, so build it on the
        ' thread whose culture should travel with the data.
        Me.Culture = System.Threading.Thread.CurrentThread.CurrentCulture.Name
    End Sub

    ''' <summary>
    ''' Creates a new instance of the ConnectionContext class
    ''' </summary>
    ''' <param name="ConnectionKey">The connection key.</param>
    Public Sub New(ConnectionKey As Guid)
        Me.Culture = System.Threading.Thread.CurrentThread.CurrentCulture.Name
        Me.ConnectionKey = ConnectionKey
    End Sub

    ''' <summary>
    ''' Gets and sets the culture name.
    ''' </summary>
    Public Property Culture As String

    ''' <summary>
    ''' Left as Guid.Empty when the parameterless constructor is used.
    ''' </summary>
    Public Property ConnectionKey As Guid

End Class
