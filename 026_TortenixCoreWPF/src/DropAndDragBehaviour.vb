' Attaches a Boolean DropAndDrag flag to an element. At run time, setting it True registers the
' element with its owning WindowBase, and setting it False unregisters it; an element not yet in a
' window uses the first active application window.
Imports System.Windows
Imports Tortenix.Core.ViewModels

''' <summary>
''' This class manages the logic required to trigger drag and drop of files
''' </summary>
Public Class DropAndDragBehaviour

#Region " Public Dependency Properties "

  ''' <summary>
  ''' Enable drag and drop.
  ''' </summary>
  Public Shared ReadOnly DropAndDragProperty As DependencyProperty = DependencyProperty.RegisterAttached("DropAndDrag", GetType(Boolean?), GetType(DropAndDragBehaviour), New UIPropertyMetadata(False, AddressOf OnDropAndDragPropertyChanged))

#End Region

#Region " Public Static Getters and Setters "

  Public Shared Function GetDropAndDrag(obj As DependencyObject) As Boolean?
    Return CBool(obj.GetValue(DropAndDragProperty))
  End Function

  Public Shared Sub SetDropAndDrag(obj As DependencyObject, value As Boolean?)
    obj.SetValue(DropAndDragProperty, value)
  End Sub

#End Region

#Region " DP Event Handlers "

  Private Shared Sub OnDropAndDragPropertyChanged(ByVal dpo As DependencyObject, ByVal args As DependencyPropertyChangedEventArgs)

    ' Changes in design mode are ignored, so the designer never looks up windows or registers
    ' elements.
    If Bootstrapper.IsDesignMode = False Then

      Dim ownerWindow = CType(Window.GetWindow(dpo), WindowBase)
      If ownerWindow Is Nothing Then
        ' If no window is active, ownerWindow stays Nothing and nothing is registered.
        For Each win In Application.Current.Windows
          If win.IsActive Then
            ownerWindow = win
            Exit For
          End If
        Next
      End If

      ' A Nothing value does nothing, so an element registered earlier stays registered.
      If ownerWindow IsNot Nothing AndAlso args.NewValue IsNot Nothing Then
        If CBool(args.NewValue) = True Then
          ownerWindow.AddDropDragElement(dpo)
        Else
          ownerWindow.RemoveDropDragElement(dpo)
        End If
      End If

    End If
  End Sub

#End Region

End Class
