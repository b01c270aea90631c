' Form for applying one address and home telephone number to the relation records linked to a
' pupil, parent or debtor. Populate loads those relations, stores the address values and binds the
' list to the grid with every row flagged for update. UpdateData then collects the contact IDs
' still flagged and passes them, with the stored address, to the pupil business layer in one call.
' Populate must run first, because UpdateData walks the list that Populate fills.
Imports Tortenix.DataObject
Imports Tortenix.CoreV4

Public Class frmChangeAddress
    Inherits frmInputBase

    Private AddressLine1 As String
    Private AddressLine2 As String
    Private Town As String
    Private County As String
    Private PostCode As String
    Private HomeTelNo As String
    Private LocalCustType As String
    Private m_PupilRelations As List(Of dtoPupilRelation)
    Private dsRelations As DataSet

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ChangeAddress"
    End Sub

    Public Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid,
                             ByVal CustomerType As String,
                             ByVal HomeTelNoStr As String,
                             ByVal AddressStr1 As String,
                             ByVal AddressStr2 As String,
                             ByVal TownStr As String,
                             ByVal CountyStr As String,
                             ByVal PostCodeStr As String) As Boolean
        LocalCustType = CustomerType

        ' The comparison is case-sensitive, and any value other than exactly "Pupil" or "Parent",
        ' including Nothing, takes the Debtor branch.
        If CustomerType = "Pupil" Then
            Using Ibl As New Pupil(Tortenix.CoreV4.Common.ConnectionKey)
                m_PupilRelations = Ibl.GetRelations(ID)
            End Using
        ElseIf CustomerType = "Parent" Then
            Using Ibl As New Parent(Tortenix.CoreV4.Common.ConnectionKey)
                m_PupilRelations = Ibl.GetRelations(ID)
            End Using
        Else
            Using Ibl As New Debtor(Tortenix.CoreV4.Common.ConnectionKey)
                m_PupilRelations = Ibl.GetRelations(ID)
            End Using
        End If

        ' These values are held unchanged until UpdateData sends them with the selected contacts.
        AddressLine1 = AddressStr1
        AddressLine2 = AddressStr2
        Town = TownStr
        County = CountyStr
        PostCode = PostCodeStr
        HomeTelNo = HomeTelNoStr

        ' With no relations, the method returns False and leaves the grid unbound, though the
        ' address values are already stored.
        If m_PupilRelations.Count = 0 Then
            Return False
        Else
            ' Every relation starts flagged, so unless a flag is cleared before UpdateData, all
            ' linked contacts receive the new address.
            For Each row As dtoPupilRelation In m_PupilRelations
                row.UpdateRequired = True
            Next
            BSPupilRelations.DataSource = m_PupilRelations
            Return True
        End If
    End Function

    Public Overrides Sub UpdateData()

        dgRelations.UpdateData()
        Dim UpdateList As New List(Of Guid)
        For Each row As dtoPupilRelation In m_PupilRelations
            If row.UpdateRequired Then
                UpdateList.Add(row.ContactId)
            End If
        Next

        ' When no row is flagged, no update is sent, but the form still closes.
        If UpdateList.Count > 0 Then
            ' The Pupil layer performs the update whatever customer type loaded the relations.
            Using Ibl As New Pupil(Tortenix.CoreV4.Common.ConnectionKey)
                Ibl.UpdateRelations(UpdateContext, HomeTelNo, AddressLine1, AddressLine2, Town, County, PostCode, UpdateList)
            End Using
        End If

        Me.Close()
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmChangeAddress_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' This sets the same key as SetFunctionKey, just before InitialiseFunction runs.
        m_FunctionKey = "ChangeAddress"
        InitialiseFunction()
    End Sub
End Class
