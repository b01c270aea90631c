' Builds a workspace tagged as the welcome kind and titled "Welcome", replacing the base default
' type of Data.
Option Strict On
Option Explicit On
Option Infer Off

Public Class InsightWelcomeViewModel
    Inherits InsightWorkspaceBaseViewModel

#Region "Constructors"

    Public Sub New()
        Title = "Welcome"
        WorkspaceType = WorkspaceTypeEnum.Welcome
    End Sub

#End Region

End Class
