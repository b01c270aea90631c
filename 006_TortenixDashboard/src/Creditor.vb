' Wraps the EducationFinance creditor service: reads, checks and saves tblCreditor records with
' their contact, merges a pay name between two records, validates bank and name details, and
' offers creditor lookups. The search overload passes the creation time of a local cache file to
' the service when not running live.
Imports System.Runtime.CompilerServices
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataProxy
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject
Imports Tortenix.IDataAccess
Imports Tortenix.Insight
Imports System.Xml.Serialization

Public Class Creditor
    Inherits DashboardWCFClientBase(Of ICreditor)

    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("Creditor", "EducationFinance"))
    End Function

    Public Function GetPayName(ByVal Creditor As Guid) As String
        Return GetCreditor(Creditor).PayName
    End Function

    Public Function GetCreditor(ByVal Creditor As Guid) As tblCreditor
        Return Client.GetCreditor(ConnectionKey, Creditor)
    End Function

    Public Sub UpdateCreditor(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCreditor As tblCreditor)
        ' A save also happens when only the attached contact changed. The IsNot Nothing test lets
        ' a creditor without a contact be checked safely.
        If tblCreditor.HasChanges OrElse (tblCreditor.tblContact IsNot Nothing AndAlso tblCreditor.tblContact.HasChanges) Then
            Client.UpdateCreditor(ConnectionKey, UpdateContext, tblCreditor)
            tblCreditor.AcceptAllChanges()
        End If
    End Sub

    Public Function CheckCreditor(ByVal Creditor As Guid) As tblCreditor
        Return Client.CheckCreditor(ConnectionKey, Creditor)
    End Function

    ''' <summary>
    ''' PayName is copied only when the new record's is blank and the existing one is not. For
    ''' example, an existing "A" and a new "" give "A", while a new "B" is kept. The new record is
    ''' returned, typed as Object.
    ''' </summary>
    Public Function MergeCreditor(ByVal tblCreditorExisting As tblCreditor, ByVal tblCreditorNew As tblCreditor)
        If tblCreditorExisting.PayName <> "" AndAlso tblCreditorNew.PayName = "" Then
            tblCreditorNew.PayName = tblCreditorExisting.PayName
        End If

        Return tblCreditorNew
    End Function

    ''' <summary>
    ''' Expects tblContact to be set. Checks run in order and the first failure's message is
    ''' returned. Organisations need ContactName, and individuals need a first or last name. Then
    ''' the bank account, sort code and bank name are checked.
    ''' </summary>
    Public Function ValidateCreditor(ByVal tblCreditor As tblCreditor) As String
        If tblCreditor.tblContact.ContactName = "" AndAlso tblCreditor.tblContact.Individual = False Then
            Return "Please enter the Creditor's Name"
        ElseIf tblCreditor.tblContact.LastName = "" AndAlso tblCreditor.tblContact.FirstName = "" AndAlso tblCreditor.tblContact.Individual Then
            Return "Please enter the Creditor's Name"
        ElseIf tblCreditor.BankAcc = "" Then
            Return "Please enter the Creditor's Bank Account Number"
        ElseIf tblCreditor.BankSort = "" Then
            Return "Please enter the Creditor's Bank Sort Code"
        ElseIf tblCreditor.BankName = "" Then
            Return "Please enter the Creditor's Bank Name"
        Else
            Return ""
        End If

    End Function

    Public Function CreditorLookup(ByVal IncludeArchive As Boolean, ByVal CompareColumnName As String, ByVal CompareValue As Object) As List(Of Tortenix.DataObject.dtoCreditorLookup)

        Return New List(Of Tortenix.DataObject.dtoCreditorLookup)(Client.CreditorLookup(ConnectionKey, IncludeArchive, CompareColumnName, CompareValue))

    End Function


    Public Function CreditorLookup(ByVal IncludeArchive As Boolean, ByVal LastName As String, ByVal PostCode As String, ByVal TelNo As String, ByVal ReqAccountNo As String) As List(Of Tortenix.DataObject.dtoCreditorLookup)

        Dim LastCacheChangeDate As Date = Nothing
        Dim FilePath As String = ""

        If Connector.ConnectorSharedData.isTortenixLive = False Then
            ' The path sits under the user's roaming AppData folder, keyed by Common.Product.Key.
            FilePath = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Tortenix\" & Common.Product.Key & "\Cache\Lookups\lk.cache"
            Dim fil As New System.IO.FileInfo(FilePath)
            ' When live or when the file is absent, LastCacheChangeDate stays Nothing, which for
            ' Date is 1 January 0001.
            If fil.Exists Then LastCacheChangeDate = fil.CreationTime
        End If

        Return New List(Of Tortenix.DataObject.dtoCreditorLookup)(Client.CreditorLK(ConnectionKey, LastCacheChangeDate, IncludeArchive, LastName, PostCode, TelNo, ReqAccountNo, 1))

    End Function


    Public Function CreditorIndividualLookup(ByVal IncludeArchive As Boolean, ByVal LastName As String, ByVal PostCode As String, ByVal TelNo As String, ByVal ReqAccountNo As String) As List(Of Tortenix.DataObject.dtoCreditorLookup)

        ' Runs the same search as CreditorLookup with identical arguments.
        Return CreditorLookup(IncludeArchive, LastName, PostCode, TelNo, ReqAccountNo)

    End Function


End Class
