' Declares the sign-in contract: a caller sets a parent object and base URI, then signs in to
' receive a contact reply, and later signs out by that contact's ID.
Imports System.Text.Json
Imports Microsoft.Identity.Client
Imports Tortenix.Core
Imports Zendevio.Models
Imports Zendevio.Models.ZendevioEnums

Public Interface IZendevioAuthentication

    Sub SetParent(Parent As Object)

    Property BaseUri As String

    ''' <summary>
    ''' The default contact-read value is a plain cast of 15, and omitted scopes arrive as Nothing.
    ''' </summary>
    Function SignInAsync(isMobile As Boolean, Optional ZendevioContactRead As ZendevioContactReadEnum = CType(15, ZendevioContactReadEnum), Optional Scopes() As String = Nothing) As Task(Of ServerModelReplyContext(Of ZendevioContactModel))

    Function SignOutAsync(isMobile As Boolean, ZendevioID As Guid) As Task(Of ServerReplyContext)

End Interface
