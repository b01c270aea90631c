''' <summary>
''' One entry of the program's menu (read by MenuManager from Menu.xml): its key, name and
''' description, what kind of command it is, the class it opens, its parameter, icon, the
''' licences that unlock it, its position among its siblings, and the entries under it.
''' </summary>
Public Class MenuItem
  Public Property ItemKey As String = ""
  Public Property ItemName As String = ""
  Public Property FullDesc As String = ""
  Public Property ItemType As MenuCommandType
  Public Property ItemClass As String = ""
  Public Property ItemParam As String = ""
  Public Property ItemIconName As String = ""
  ''' <summary>
  ''' Comma separated licence names; empty means the entry needs no licence.
  ''' </summary>
  Public Property ItemLicence As String = ""
  Public Property ItemPosition As Integer
  Public Property ItemSize As Integer
  Public Property ChildItems As New List(Of MenuItem)

  ''' <summary>
  ''' Makes the view model that the entry opens: the class named ItemClass followed by "ViewModel",
  ''' in the view model assembly of the program (Xperios first, then V5), which is loaded by the
  ''' time a menu entry is opened. Nothing when no such class stands.
  ''' </summary>
  Public Function CreateViewModelInstance() As Object
    For Each Asm In AppDomain.CurrentDomain.GetAssemblies()
      Dim VMType As Type = Asm.GetType("Tortenix.Xperios.ViewModels." & ItemClass & "ViewModel", False)
      If VMType Is Nothing Then VMType = Asm.GetType("Tortenix.ViewModels." & ItemClass & "ViewModel", False)
      If VMType IsNot Nothing Then Return Activator.CreateInstance(VMType)
    Next
    Return Nothing
  End Function

  Public Function GetViewModel() As Object
    Return CreateViewModelInstance()
  End Function
End Class
