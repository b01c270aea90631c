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
  ''' <summary>
  ''' Sort key of the main menu's entries.
  ''' </summary>
  Public Property ItemPath As String = ""
  Public Property IncludeInMenu As Boolean = True
  ''' <summary>
  ''' Shown in the main menu even when the user may open none of the entries under it.
  ''' </summary>
  Public Property AlwaysDisplay As Boolean
  Public Property ChildItems As New List(Of MenuItem)

  ''' <summary>
  ''' The user may open at least one of the entries under this one.
  ''' </summary>
  Public ReadOnly Property IsFunctionHasAllowedChildren As Boolean
    Get
      Return ChildItems.Any(Function(Child) MenuManager.CanAccess(Child))
    End Get
  End Property

  ''' <summary>
  ''' Makes the view model that the entry opens: the class named ItemClass followed by "ViewModel",
  ''' in the view model assembly of the program (Xperios first, then V5), which is loaded by the
  ''' time a menu entry is opened (the assembly whose Menu.xml was loaded first). Nothing when no
  ''' such class stands.
  ''' </summary>
  Public Function CreateViewModelInstance() As Object
    Dim Assemblies As New List(Of Reflection.Assembly)
    If MenuManager.MenuAssembly IsNot Nothing Then Assemblies.Add(MenuManager.MenuAssembly)
    Assemblies.AddRange(AppDomain.CurrentDomain.GetAssemblies())
    For Each Asm In Assemblies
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
