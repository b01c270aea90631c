''' <summary>
''' Module-level string constants identifying the client application, sign-in policy, and BI
''' application and workspace.
''' </summary>
Public Module ZendevioCredentials

    Public Const ClientApplicationId = "<client-application-id>"
    Public Const SignInPolicy = "B2C_1_Zendevio_SignIn"
    Public Const BI_ApplicationID = "<bi-application-id>"
    Public Const BI_Workspace = "Zendevio Manager Workspace"
    Public Const BI_WorkspaceID = "<bi-workspace-id>"
End Module
