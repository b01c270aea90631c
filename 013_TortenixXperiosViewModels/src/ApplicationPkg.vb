''' <summary>
''' What the running application holds about its signed-in user that lookups narrow by.
''' </summary>
Public Class ApplicationPkg

    ''' <summary>
    ''' The school the signed-in user's contact is (its contact categories include School);
    ''' Nothing for a user who is not a school, whose lookups take every school.
    ''' </summary>
    Public Shared ReadOnly Property UserSchoolID As Guid?
        Get
            Dim Contact = XperiosViewModel.CurrentUserModel?.ContactModel
            If Contact Is Nothing OrElse (Contact.ContactCategory And XperiosEnums.ContactCategoryEnum.School) = 0 Then Return Nothing
            Return Contact.ContactID
        End Get
    End Property

End Class
