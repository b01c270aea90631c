' Holds one row returned by the Application_SelectPupilsByDebtor proc, a pupil's ID and name, with
' list behaviour inherited from ListBaseModel.
Option Explicit On
Option Strict On

Imports Tortenix.Core
Imports Newtonsoft.Json
Imports System.Runtime.Serialization

'=====================================================================================================================
''' <summary>
''' A model representing the return results for the Application_SelectPupilsByDebtor action/Proc.
''' </summary>
Public Class Application_SelectPupilsByDebtorModel
    Inherits ListBaseModel

#Region "Properties"

    ''' <summary>
    ''' Nullable, so a row may carry no pupil ID; the constructor starts it as Nothing rather than
    ''' Guid.Empty.
    ''' </summary>
    <DataMember()>
    Public Property PupilID As Guid?

    <DataMember()>
    Public Property FirstName As String

    <DataMember()>
    Public Property LastName As String

#End Region

    Sub New()
        MyBase.New()
        PupilID = Nothing
        ' Names start as empty strings, so an unfilled row reads as blank text instead of Nothing.
        FirstName = ""
        LastName = ""
    End Sub

End Class
