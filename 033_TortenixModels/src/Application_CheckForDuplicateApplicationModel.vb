Option Explicit On
Option Strict On

Imports Tortenix.Core
Imports Newtonsoft.Json
Imports System.Runtime.Serialization

'=====================================================================================================================
''' <summary>
''' A model representing the return results for the Application_CheckForDuplicateApplication action/Proc.
''' </summary>
Public Class Application_CheckForDuplicateApplicationModel
    Inherits ListBaseModel

#Region "Properties"

    <DataMember()>
    Public Property Result As Integer

#End Region

    Sub New()
        MyBase.New()
        ' Result is an Integer, so with Option Strict On it needs an explicit comparison rather
        ' than use as a Boolean.
        Result = 0
    End Sub

End Class
