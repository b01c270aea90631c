Public Class ZendevioEnums


#Region "Enums"

    Public Enum FilterMatchEnum
        Exact
        StartsWith
        Contains
        ReadAll
    End Enum

    Public Enum ZendevioPostStatusEnum
        Pending = 0
        AwaitingReview = 1
        ModeratedPost = 2
        ReportedPost = 5
        HiddenPost = 9
    End Enum

    Public Enum ZendevioContactReadEnum
        AcquireToken
        Login
        ADData
        IncludeADData
        SQLData
        ''' <summary>
        ''' Unnamed members take 0 to 4. Combined values are ORs: IncludeADData (3) Or SQLData (4) =
        ''' 7; 3 Or 8 = 11; 3 Or 4 Or 8 = 15.
        ''' </summary>
        IncludeADandSQLData = 7
        Thumbnail = 8
        IncludeADandThumbnail = 11
        IncludeADandSQLDataandThumbnail = 15
        ' Callers' spellings: All reads the complete contact; EmailSignIn looks a sign-in up in
        ' the directory only, to find whether an account holds it.
        All = IncludeADandSQLDataandThumbnail
        EmailSignIn = ADData
        ' V4/V5 spellings: core and ProfileForAdminFunction read the directory profile (names,
        ' address, phones, sign-in) that the callers show or match on; Minimal only finds the
        ' account that holds a sign-in, as EmailSignIn does.
        core = IncludeADData
        ProfileForAdminFunction = IncludeADData
        Minimal = ADData
        ' More V5 spellings: the full read of a contact (Msg_ZendevioContactRead_All,
        ' ReadZendevioContact); the directory profile, which carries the account's state
        ' (Active); the profile with its stored data, which holds the rights (CurrentPermissions);
        ' the directory or the stored data alone (LiveUsersOnly, DataOnly); no extra read (None).
        Msg_ZendevioContactRead_All = All
        ReadZendevioContact = All
        Active = IncludeADData
        CurrentPermissions = IncludeADandSQLData
        LiveUsersOnly = ADData
        DataOnly = SQLData
        None = AcquireToken
    End Enum

    Public Enum GlobalSearchModelItemTypeEnum
        ZendevioContact
        ZendevioGroup
    End Enum

#End Region

End Class
