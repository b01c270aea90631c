' Holds one result row of an error number, an error message and a debtor ID as a serializable list
' model.
Imports Tortenix.Xperios.Core

Public Class Pupil_SplitIntoDebtorModel
    Inherits ListBaseModel

    Public Sub New()
        MyBase.New()
        ' ErrorNumber is Integer?, so Nothing means no error number at all, which differs from 0;
        ' Debtor likewise starts with no Guid.
        Me.ErrorNumber = Nothing
        Me.ErrorMessage = Nothing
        Me.Debtor = Nothing
    End Sub

    'ErrorNumber     int         [Int] 
    'ErrorMessage    nvarchar    [NVarChar] 
    'Debtor          uniqueid    [UniqueIdentifier] 
    '
    <Runtime.Serialization.DataMember()> _
    Public Property ErrorNumber() As Integer?

    <Runtime.Serialization.DataMember()> _
    Public Property ErrorMessage() As String

    <Runtime.Serialization.DataMember()> _
    Public Property Debtor() As Guid?

End Class
