Imports System.Runtime.Serialization
Imports System.Collections.ObjectModel

Namespace Hotkeys

    ''' summary>
    '''     Thrown when the specified hotkey has already been registered.
    ''' /summary>
    <Serializable>
    Public Class HotkeyException
        Inherits Exception

        ''' summary>
        '''     Constructor
        ''' /summary>
        <System.Diagnostics.DebuggerHidden()>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' summary>
        '''     Constructor
        ''' /summary>
        ''' param name="message">/param>
        <System.Diagnostics.DebuggerHidden()>
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        ''' summary>
        '''     Constructor
        ''' /summary>
        ''' param name="message">/param>
        <System.Diagnostics.DebuggerHidden()>
        Public Sub New(ByVal message As String, ByVal ex As Exception)
            ' ex is kept as InnerException so the underlying failure is not lost.
            MyBase.New(message, ex)
        End Sub

        ''' summary>
        '''     Constructor
        ''' /summary>
        ''' param name="info">/param>
        ''' param name="context">/param>
        <System.Diagnostics.DebuggerHidden()>
        Protected Sub New(ByVal info As SerializationInfo,
                          ByVal context As StreamingContext)
            ' Needed because the type is marked Serializable: deserializing rebuilds the exception
            ' through this constructor and fails without it.
            MyBase.New(info, context)
        End Sub

    End Class

    ''' summary>
    '''     Class HotkeyCollection
    ''' /summary>
    Public Class HotkeyCollection
        Inherits ReadOnlyCollection(Of Hotkey)

        ''' summary>
        '''     Constructor
        ''' /summary>
        ''' param name="hCollection">/param>
        <System.Diagnostics.DebuggerHidden()>
        Public Sub New(ByVal hCollection As Collection(Of Hotkey))

            ' The base wraps hCollection rather than copying it, so later changes to that
            ' collection show through this view; Nothing throws ArgumentNullException.
            MyBase.New(hCollection)
        End Sub
    End Class

End Namespace
