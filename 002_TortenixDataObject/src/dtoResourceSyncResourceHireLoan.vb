''' <summary>
''' Dataobject to handle the hire & loan of resources
''' </summary>
Public Class dtoResourceSyncResourceHireLoan

    ''' <summary>Identifier for this hire agreement</summary>
    Public Property HireId As Guid
    ''' <summary>The date of the hire loan agreement</summary>
    Public Property DateOfAgreement As Date
    ''' <summary>The date the agreement was signed on</summary>
    Public Property DateSignedHireAgreement As Nullable(Of Date)
    ''' <summary>The date the agreement ends</summary>
    Public Property DateHireAgreementEnds As Nullable(Of Date)
    ''' <summary>The hire/loan type</summary>
    Public Property HireType As String
    ''' <summary> Notes about the hire/loan</summary>
    Public Property HireNotes As String
    ''' <summary>contact object</summary>
    Public Property ContactId As Guid
    ''' <summary>True if resource object is on hire i.e. not on Loan</summary>
    Public Property IsHire As Boolean
    ''' <summary>Pupil first name</summary>
    Public Property PupilFirstName As String
    ''' <summary>Pupil last name</summary>
    Public Property PupilLastName As String

    ''' <summary>
    ''' True only when every field matches, including IsHire, so a hire and a loan with otherwise
    ''' identical values differ. obj must not be Nothing.
    ''' </summary>
    Public Function IsEqualTo(obj As dtoResourceSyncResourceHireLoan) As Boolean
        With Me
            Dim o As dtoResourceSyncResourceHireLoan = obj
            ' DateOfAgreement cannot be empty, so plain = is enough. The signed and end dates may
            ' be Nothing: both Nothing is equal, while Nothing against a date gives a Nothing
            ' result that counts as unequal. String fields treat Nothing and an empty string as
            ' equal.
            If .HireId = o.HireId AndAlso
                  .DateOfAgreement = o.DateOfAgreement AndAlso
                  (.DateSignedHireAgreement Is Nothing AndAlso o.DateSignedHireAgreement Is Nothing OrElse .DateSignedHireAgreement = o.DateSignedHireAgreement) AndAlso
                  (.DateHireAgreementEnds Is Nothing AndAlso o.DateHireAgreementEnds Is Nothing OrElse .DateHireAgreementEnds = o.DateHireAgreementEnds) AndAlso
                  .HireType = o.HireType AndAlso
                  .HireNotes = o.HireNotes AndAlso
                  .ContactId = o.ContactId AndAlso
                  .IsHire = o.IsHire AndAlso
                  .PupilFirstName = o.PupilFirstName AndAlso
                  .PupilLastName = o.PupilLastName Then Return True Else Return False

        End With

    End Function

End Class
