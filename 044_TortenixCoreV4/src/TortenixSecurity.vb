''' <summary>
''' Gives the current security options for the connected customer and caches them in shared fields.
''' The getter rebuilds the cache on first use and whenever the current connection's customer number
''' differs from the one the cache was built for. Customer number 41 gets a restrictive set; every
''' other number, including 0 for no connection, gets the permissive set.
''' </summary>
Public Class TortenixSecurity

    ''' <summary>
    ''' Current SecuryOptions for this instance of Tortenix
    ''' </summary>
    Public Shared ReadOnly Property SecurityOptions() As SecurityOptions
        Get
            ' For example, if the cache was built for customer 41 and the connection now reports
            ' 7, the options are rebuilt with the permissive set.
            If m_SecurityOptions Is Nothing OrElse Not (m_CustomerNo = getCustomerNo()) Then
                initialiseSecurityOptions()
            End If
            Return m_SecurityOptions
        End Get
    End Property

    Private Shared Function getCustomerNo() As Integer
        ' With no current connection the number is 0, which falls into the Case Else branch.
        If Tortenix.Connector.ConnectorSharedData.curConnection IsNot Nothing Then Return Tortenix.Connector.ConnectorSharedData.curConnection.TortenixCustomerNo
        Return 0

    End Function
    Private Shared Sub initialiseSecurityOptions()
        Dim customerNo As Integer = getCustomerNo()
        Select Case customerNo
            Case 41
                m_SecurityOptions = New SecurityOptions() With {.AllowCreateNewConnection = False, .AllowDatabaseOptimisation = False, .LockEmailFromAddress = True, .ShowPasswordInAbout = False, .SQLInterfaceOpenOnly = True}
            Case Else
                m_SecurityOptions = New SecurityOptions() With {.AllowCreateNewConnection = True, .AllowDatabaseOptimisation = True, .LockEmailFromAddress = False, .ShowPasswordInAbout = True, .SQLInterfaceOpenOnly = False}
        End Select
        ' Stores the number the options were built for, so the getter rebuilds only when it
        ' changes.
        m_CustomerNo = customerNo

    End Sub


    Private Shared m_SecurityOptions As SecurityOptions
    Private Shared m_CustomerNo As Integer

End Class

Public Class SecurityOptions
    Public Property SQLInterfaceOpenOnly As Boolean
    Public Property ShowPasswordInAbout As Boolean
    Public Property LockEmailFromAddress As Boolean
    Public Property AllowDatabaseOptimisation As Boolean
    Public Property AllowCreateNewConnection As Boolean
End Class
