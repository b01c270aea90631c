' Declares async sign-in and sign-out that return a ServerReplyContext, exposes the current claim,
' and raises OnSignInChanged carrying an IZendevioClaim.
Imports System.Threading.Tasks

Public Interface IZendevioAuthentication
    ReadOnly Property ZendevioClaim As IZendevioClaim
    Event OnSignInChanged As EventHandler(Of IZendevioClaim)
    ''' <summary>
    ''' Parent is an untyped Object that defaults to Nothing, so callers may sign in without
    ''' supplying one.
    ''' </summary>
    Function SignInAsync(Optional ByVal Parent As Object = Nothing) As Task(Of ServerReplyContext)
    Function SignOutAsync() As Task(Of ServerReplyContext)


End Interface
