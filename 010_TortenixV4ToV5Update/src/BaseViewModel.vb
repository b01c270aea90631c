Imports System.ComponentModel

''' <summary>
''' Base class of the updater's view model: stores property values and raises PropertyChanged.
''' </summary>
<Bindable(True)>
Public Class BaseViewModel
    Implements INotifyPropertyChanged

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Stores Value and returns True when it differs from LocalStore. It raises PropertyChanged
    ''' only if a name is given. A stored Nothing always counts as a change.
    ''' </summary>
    Public Overridable Function ChangePropertyValue(Of t)(ByRef LocalStore As t, Value As t, Optional PropertyName As String = "") As Boolean
        If LocalStore Is Nothing OrElse Not Object.Equals(LocalStore, Value) Then
            LocalStore = Value
            If PropertyName <> "" Then RaisePropertyChanged(PropertyName)
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub RaisePropertyChanged(PropertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub

End Class
