' Builds an HTML preview of one message content template for a dialog whose toolbar shows only the
' exit tool. BuildHTMLDocAsync fetches the master email template once through
' MessageContentTemplateProxy and caches it. It then inserts the content template and the content
' type's description, points every href="{...}" placeholder at one fixed base address, replaces
' each {tag} with its matching value, and publishes the result through HTMLDoc. The four non-UI
' properties must be set before that call.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.DataProxy
Imports Tortenix.Galsania.Models

Namespace Global.Tortenix.Xperios.ViewModels

Public Class MessageContentTestViewModel
  Inherits DialogViewModel

#Region "View Only Properties"

  Private m_HTMLDoc As String

#End Region

#Region "Content Properties"

  Public Property HTMLDoc As String
    Get
      Return m_HTMLDoc
    End Get
    Set(value As String)
      If ChangePropertyValue(Of String)(m_HTMLDoc, value, "") Then
        RaisePropertyChanged("HTMLDoc")
      End If
    End Set
  End Property

  Private Property MasterTemplate As String

#End Region

#Region "Non UI Content Properties"

  ''' <summary>
  ''' Read only by BuildHTMLDocAsync, where the tag and value strings are pipe-separated lists that
  ''' are matched by position.
  ''' </summary>
  Public Property MessageContentTemplate As String
  Public Property SubstitutionTags As String
  Public Property SubstitutionValues As String
  Public Property MessageContentType As MessageContentTemplateModel.MessageContentTypeEnum

#End Region

#Region "Constructor"

  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)

    ' The root and parent are set before InitialiseViewModel so that initialisation can reach
    ' them.
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    InitialiseViewModel()

  End Sub

#End Region

#Region "Toolbar Items"
  ''' <summary>
  ''' Only ExitWindow is shown, and every other key gets an explicit False instead of Nothing.
  ''' </summary>
  Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

    Select Case ToolBarItemKey

      Case "ExitWindow"
        Return True

      Case Else
        Return False

    End Select

  End Function

#End Region

#Region "Command Processing"

  Public Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As System.Threading.Tasks.Task(Of Core.CommandReplyContext)

    Dim CommandReply As CommandReplyContext

    CommandReply = Await MyBase.ProcessCommandAsync(Param)

    Return CommandReply

  End Function

#End Region


#Region "MyClass Object Definitions"

  Public Async Function BuildHTMLDocAsync() As Task(Of Core.ServerReplyContext)

    Dim ServerReply As ServerReplyContext
    ServerReply = Await GetMasterTemplateAsync()

    If Not ServerReply.Success Then
      Return ServerReply
    End If

    Dim HTMLDoc As String = MasterTemplate.Replace("{Content}", MessageContentTemplate)

    HTMLDoc = HTMLDoc.Replace("{Template}", MessageContentType.GetEnumDescription)

    Dim Tag01 As Integer = 0

    ' Example: for <a href="{Unsubscribe}">, Tag01 lands on the h, Tag01 + 6 keeps href=" and the
    ' text after } is kept, so the braces and name become the base address. Each search starts
    ' after the previous match, and the loop stops when no href="{ is left or a placeholder has no
    ' closing brace.
    Do
      Tag01 = HTMLDoc.IndexOf("href=""{", Tag01 + 1)

      If Tag01 < 0 Then
        Exit Do
      End If

      Dim Tag02 As Integer = HTMLDoc.IndexOf("}", Tag01 + 1)

      If Tag02 < 0 Then
        Exit Do
      End If

      HTMLDoc = HTMLDoc.Substring(0, Tag01 + 6) & "http://www.vendor.example/" & HTMLDoc.Substring(Tag02 + 1)
    Loop


    ' Example: tags "First|Total" with values "A|10" give two pairs, so {First} becomes A and
    ' {Total} becomes 10. Tags "A|B" with values "1" give counts of 2 and 1, so the build fails.
    Dim TagArray() As String = SubstitutionTags.Split("|")
    Dim ValueArray() As String = SubstitutionValues.Split("|")

    ' On a mismatch the message is shown, the toolbar is refreshed, and the template-fetch reply
    ' is returned marked unsuccessful, so HTMLDoc keeps its previous value.
    If TagArray.Count <> ValueArray.Count Then
      BaseViewModel.DisplayErrorMessage("Check Content", "Value count not the same as Tags", True)
      ToolbarCoordinator.RefreshToolbarOnce()
      ServerReply.Success = False
      Return ServerReply
    End If

    For Tag01 = 0 To TagArray.Count - 1
      HTMLDoc = HTMLDoc.Replace("{" & TagArray(Tag01) & "}", ValueArray(Tag01))
    Next

    ' Me is needed because the local variable hides the property, and assigning through the
    ' property setter lets views be notified.
    Me.HTMLDoc = HTMLDoc

    Return New ServerReplyContext

  End Function

#End Region

#Region "MyClass Data Manipulation"

  Private Async Function GetMasterTemplateAsync() As Task(Of Core.ServerReplyContext)

    ' In VB, a Nothing string compares equal to "", so the template is fetched on the first call
    ' and reused afterwards. A failed fetch leaves it unset, so the next build tries again.
    If MasterTemplate <> "" Then
      Return New ServerReplyContext
    End If

    ' Using disposes the proxy on both return paths.
    Using MessageContentProxy As New MessageContentTemplateProxy

      Dim ServerReply As ServerObjectReplyContext(Of String)
      ServerReply = Await MessageContentProxy.GetEmailMasterHTMLTemplateAsync

      If ServerReply.Success Then
        MasterTemplate = ServerReply.ReplyObject
      End If

      Return ServerReply.ToServerReplyContext

    End Using

  End Function

#End Region

End Class

End Namespace
