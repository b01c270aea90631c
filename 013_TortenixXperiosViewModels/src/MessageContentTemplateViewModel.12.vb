' Handles two toolbar commands for a message template, passing any other command to the base
' class. "ViewEmail" copies the template, content type and substitution tags and values into a
' preview view model, awaits its HTML build, then shows it in the container's fly-in panel.
' "TidyHTML" reformats the template so each top-level HTML node sits on one line, then falls
' through to the base handler.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports HtmlAgilityPack

Partial Public Class MessageContentTemplateViewModel

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Select Case CStr(Param)
            Case "ViewEmail"
                Dim VM As New MessageContentTestViewModel(Me.RootViewModel, Me.ParentViewModel)
                ' Working with entire Template object, not just Email, we have all the values
                VM.MessageContentTemplate = Me.MessageContentTemplate
                VM.MessageContentType = Me.MessageContentType
                VM.SubstitutionTags = Me.SubstitutionTags
                VM.SubstitutionValues = Me.SubstitutionValues

                ' Awaited before the view is created and shown, so the preview document is ready
                ' on display.
                Await VM.BuildHTMLDocAsync

                Dim ViewEmail As Object = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucMessageContentViewEmail", VM)
                Dim pvmModalPanel As New DisplayPanelViewModel With {
                    .View = ViewEmail,
                    .ViewModel = VM
                    }
                Me.DisplayContainerViewModel.FlyinPanel = pvmModalPanel
                Me.DisplayContainerViewModel.FlyinPanelShow = True

                ' The preview's close action only hides the fly-in panel.
                VM.CloseAction = AddressOf CloseWorkspaceAction

                Me.ToolbarCoordinator.RefreshToolbarOnce()

                Return New CommandReplyContext(True)
            Case "TidyHTML"
                Dim HTMLDoc As New HtmlDocument
                Dim NewBody As String = ""
                HTMLDoc.LoadHtml(Me.MessageContentTemplate)
                Dim NodeInnerHTML As String
                For Each HTMLNode As HtmlAgilityPack.HtmlNode In HTMLDoc.DocumentNode.ChildNodes
                    ' Strips CRLF and tabs inside each node and lowercases every br form, so
                    ' "<p>a<br />" + CRLF + "b</p>" becomes "<p>a<br>b</p>".
                    NodeInnerHTML = HTMLNode.OuterHtml.Replace(vbCrLf, "").Replace(vbTab, "").Replace("<br />", "<br>").Replace("<br/>", "<br>").Replace("<BR />", "<br>").Replace("<BR/>", "<br>").Replace("<BR>", "<br>")
                    ' Whitespace-only nodes are dropped; kept nodes are joined with CRLF.
                    If NodeInnerHTML.Trim <> "" Then
                        If NewBody <> "" Then NewBody &= vbCrLf
                        NewBody &= NodeInnerHTML.Trim
                    End If
                Next
                Me.MessageContentTemplate = NewBody
        End Select

        ' Reached by "TidyHTML" and unknown commands; "ViewEmail" has already returned.
        Return Await MyBase.ProcessCommandAsync(Param)

    End Function

    ''' <summary>
    ''' Closes the email preview fly-in.
    ''' </summary>
    Private Sub CloseWorkspaceAction()
        Me.DisplayContainerViewModel.FlyinPanelShow = False
    End Sub

End Class
