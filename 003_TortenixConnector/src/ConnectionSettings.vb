' Holds connector settings in a serializable object: proxy server details, the LastConnection and
' NextNagDue dates, and IP phone details. It also supplies SimpleCrypt, which Connection uses to
' scramble passwords. Proxy and phone passwords are kept scrambled in their fields and come back
' plain through their properties.
Imports System.IO.IsolatedStorage
Imports Microsoft.Win32

''' <summary>
''' Serialization stores the fields, so the passwords are stored in scrambled form.
''' </summary>
<Serializable()> _
Public Class ConnectionSettings
    Private m_ProxyUsername As String = ""
    Private m_ProxyPassword As String = ""
    Private m_ProxyServer As String = ""
    Private m_ProxyPortNo As Integer = 0

    Private m_LastConnection As Date
    Private m_NextNagDue As Date

    Private m_IPPhoneNo As String
    Private m_IPPhonePwd As String
    Private m_IPPhoneServer As String

    Public Property ProxyServer() As String
        Get
            Return m_ProxyServer
        End Get
        Set(ByVal value As String)
            m_ProxyServer = value
        End Set
    End Property
    Public Property ProxyPortNo() As Integer
        Get
            Return m_ProxyPortNo
        End Get
        Set(ByVal value As Integer)
            m_ProxyPortNo = value
        End Set
    End Property
    Public Property ProxyUsername() As String
        Get
            Return m_ProxyUsername
        End Get
        Set(ByVal value As String)
            m_ProxyUsername = value
        End Set
    End Property
    ''' <summary>
    ''' Setting a plain password stores it scrambled, and reading it unscrambles it again.
    ''' </summary>
    Public Property ProxyPassword() As String
        Get
            Return SimpleCrypt(m_ProxyPassword)
        End Get
        Set(ByVal value As String)
            m_ProxyPassword = SimpleCrypt(value)
        End Set
    End Property
    Public Property LastConnection() As Date
        Get
            Return m_LastConnection
        End Get
        Set(ByVal value As Date)
            m_LastConnection = value
        End Set
    End Property

    Public Property NextNagDue() As Date
        Get
            Return m_NextNagDue
        End Get
        Set(ByVal value As Date)
            m_NextNagDue = value
        End Set
    End Property

    Public Property IPPhoneNo() As String
        Get
            Return m_IPPhoneNo
        End Get
        Set(ByVal value As String)
            m_IPPhoneNo = value
        End Set
    End Property

    Public Property IPPhonePwd() As String
        Get
            Return SimpleCrypt(m_IPPhonePwd)
        End Get
        Set(ByVal value As String)
            m_IPPhonePwd = SimpleCrypt(value)
        End Set
    End Property

    Public Property IPPhoneServer() As String
        Get
            Return m_IPPhoneServer
        End Get
        Set(ByVal value As String)
            m_IPPhoneServer = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the same value as the ProxyPassword getter.
    ''' </summary>
    Public Function getPlainTextPassword() As String
        Return SimpleCrypt(m_ProxyPassword)
    End Function
    ''' <summary>
    ''' Shifts each character across the 128 boundary, with codes below 128 gaining 128 and codes
    ''' above it losing 128. For example, "A" (65) becomes Chr(193), and a second call turns
    ''' Chr(193) back into "A". This is why the same function both scrambles and unscrambles.
    ''' </summary>
    Public Shared Function SimpleCrypt(ByVal Text As String) As String
        Dim newch As String = ""
        Dim i As Integer = 0

        For i = 1 To Len(Text)
            If Asc(Mid(Text, i, 1)) < 128 Then
                newch = CStr(Asc(Mid(Text, i, 1)) + 128)
            ElseIf Asc(Mid(Text, i, 1)) > 128 Then
                newch = CStr(Asc(Mid(Text, i, 1)) - 128)
            End If

            ' The Mid statement replaces one character of the local copy of Text in place.
            Mid(Text, i, 1) = Chr(CInt(newch))
        Next i

        Return Text

    End Function
End Class
