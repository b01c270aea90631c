' Exposes read-only values, captions and visibility flags for fields taken from records linked to
' a tuition applicant: an activity rate, a booker contact, two bursaries and a venue contact. Each
' value is read from a lookup member such as Booker_BookerLK through a null-conditional access, so
' an absent lookup yields Nothing, False or 0 instead of throwing, and design mode returns fixed
' sample values instead. Captions come from a per-field user override through UserGetLabelDsc and
' otherwise from XperiosLanguage. Visibility starts from UserCodeCheckVisibility, where Hide and
' Show settle the answer and Notspecified falls through to a default that may depend on ViewMode
' and on whether the value is empty. The Ensure...LoadedAsync functions pass a lookup's name and
' its current nullable key to LKLoadAsync.
Imports Tortenix.Xperios.Core

Public Partial Class TuitionApplicantViewModel
    ''' <summary>
    ''' Visibility of the diary billing method field under the override key
    ''' "ActivityRate_BillingMethod_Diary". Unlike the contact fields, Notspecified returns True at
    ''' once without consulting ViewMode, so only an explicit Hide or an unlisted result hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Diary_Visible As Boolean
        Get
            ' Hide and Show are final; any result other than the three listed members reaches Case
            ' Else and hides the field.
            Select Case Me.UserCodeCheckVisibility("ActivityRate_BillingMethod_Diary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is treated the same as Show here, in every view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the diary flag but with its own override key, so each billing method can be hidden
    ''' or shown on its own.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Schedule_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_BillingMethod_Schedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns True, whatever text it left in LabelDsc is returned as is.
    ''' Otherwise the language key "Archive" is looked up with "Archive" as the second argument.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The comparison is with False, so only a False result triggers the language lookup.
            ' Any text the call wrote into LabelDsc before returning False is replaced.
            If Me.UserGetLabelDsc("ActivityRate_Archive", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' There is no value to test for emptiness here, so Notspecified shows the field in every mode.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so ViewMode is read but cannot change
                    ' the result.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the nullable key Booker_BookerLKID and hands it, with the lookup name
    ''' "Booker_BookerLK", to LKLoadAsync. The key may be Nothing; what is done with it is left to
    ''' LKLoadAsync. Every Booker_ value property below reads Booker_BookerLK, so they reflect
    ''' whatever this call leaves there.
    ''' </summary>
    Public Async Function EnsureBooker_BookerLKLoadedAsync() As Task
        Dim LookupKey As Guid? = Me.Booker_BookerLKID
        ' The name string matches the Booker_BookerLK member that the properties below read.
        Await Me.LKLoadAsync("Booker_BookerLK", LookupKey)
    End Function
    ''' <summary>
    ''' The attribute pairs this property with table tblContact, column ContactName and a maximum
    ''' length of 100. Each Booker_ field below names its own column and length the same way.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Booker_ContactName As String
        Get
            ' In design mode the lookup is never touched. A fixed placeholder string is returned
            ' so the field shows some text.
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If
            ' If Booker_BookerLK is Nothing, the null-conditional yields Nothing rather than
            ' throwing. For example, with no booker loaded this returns Nothing, and
            ' Booker_ContactName_Visible then counts the field as empty.
            Return Me.Booker_BookerLK?.ContactName
        End Get
    End Property


    ''' <summary>
    ''' The override key "Booker_ContactName" is the same string the visibility property passes, so
    ''' one key governs both user settings for this field. The language key "ContactName" is shared
    ''' with the venue contact's name field.
    ''' </summary>
    Public ReadOnly Property Booker_ContactName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Booker_ContactName", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Hide and Show are final. Notspecified hides the field only in ViewMode, and only when the
    ''' name is empty.
    ''' </summary>
    Public ReadOnly Property Booker_ContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' VB's = treats a Nothing string as equal to "". In ViewMode the field
                            ' is therefore hidden both for a blank contact name and when no booker
                            ' lookup is loaded. In every other mode it is shown even when empty.
                            If Me.Booker_ContactName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields use False both as the design-time sample and as the fallback.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Booker_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' The null-conditional makes Individual a nullable Boolean, and If(..., False) turns a
            ' missing lookup into False. A missing booker therefore reads the same as a contact
            ' stored as not individual.
            Return If(Me.Booker_BookerLK?.Individual, False)
        End Get
    End Property


    Public ReadOnly Property Booker_Individual_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Booker_Individual", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A Boolean always has a value, so no emptiness test applies. Notspecified shows the field in
    ''' every mode.
    ''' </summary>
    Public ReadOnly Property Booker_Individual_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Booker_ContactCategory As Integer
        Get
            ' Design mode returns 1 while a missing lookup returns 0, so the designer and a
            ' runtime with no booker can show different categories.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Example: with Booker_BookerLK Nothing this returns 0. Booker_ContactCategory_Visible
            ' then hides the field in ViewMode only if 0 equals
            ' ContactModel.ContactCategoryEnum.None.
            Return If(Me.Booker_BookerLK?.ContactCategory, 0)
        End Get
    End Property


    Public ReadOnly Property Booker_ContactCategory_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Booker_ContactCategory", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Same shape as the text fields, but emptiness means equal to ContactCategoryEnum.None instead
    ''' of "".
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' The Integer value is compared with the enum. A category of None
                            ' counts as empty, so read-only view hides it like a blank text field.
                            If Me.Booker_ContactCategory = ContactModel.ContactCategoryEnum.None Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Title has the shortest text limit of the contact fields here, 10, the same as PostCode.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Booker_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If
            ' Returns Nothing when no booker lookup is present; the ViewMode check below treats
            ' that as blank.
            Return Me.Booker_BookerLK?.Title
        End Get
    End Property


    Public ReadOnly Property Booker_Title_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Booker_Title", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Same ViewMode rule as Booker_ContactName_Visible: hidden in ViewMode when Booker_Title is
    ''' Nothing or "".
    ''' </summary>
    Public ReadOnly Property Booker_Title_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Booker_Title = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' FirstName and LastName are read as separate columns. Each is shown or hidden independently
    ''' of ContactName.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Booker_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            Return Me.Booker_BookerLK?.FirstName
        End Get
    End Property


    Public ReadOnly Property Booker_FirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Booker_FirstName", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' In ViewMode a booker with a first name but no last name shows this field while
    ''' Booker_LastName_Visible hides its own.
    ''' </summary>
    Public ReadOnly Property Booker_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Booker_FirstName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads LastName from the same Booker_BookerLK instance as the other Booker_ fields, so all of
    ''' them change together when that lookup changes.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Booker_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            Return Me.Booker_BookerLK?.LastName
        End Get
    End Property


    Public ReadOnly Property Booker_LastName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Booker_LastName", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Emptiness is judged on Booker_LastName, which already applies the design-mode placeholder.
    ''' In the designer the field is never empty.
    ''' </summary>
    Public ReadOnly Property Booker_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Booker_LastName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Address fields are exposed line by line, each with its own override key, caption and
    ''' visibility flag.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            Return Me.Booker_BookerLK?.AddressLine1
        End Get
    End Property


    Public ReadOnly Property Booker_AddressLine1_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Booker_AddressLine1", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' In ViewMode, an empty first address line is hidden even if later lines hold text. Each line
    ''' is tested only against its own value.
    ''' </summary>
    Public ReadOnly Property Booker_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Booker_AddressLine1 = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same table and length as AddressLine1 but a different column.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If
            Return Me.Booker_BookerLK?.AddressLine2
        End Get
    End Property


    Public ReadOnly Property Booker_AddressLine2_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Booker_AddressLine2", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Hidden in ViewMode when AddressLine2 is blank, which leaves no gap for a one-line address.
    ''' </summary>
    Public ReadOnly Property Booker_AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Booker_AddressLine2 = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The design-time placeholder has the form "(Town Value)", like every text field here, so
    ''' sample text is never empty in the designer.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Booker_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If
            Return Me.Booker_BookerLK?.Town
        End Get
    End Property


    Public ReadOnly Property Booker_Town_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Booker_Town", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Uses the override key "Booker_Town", which matches the property prefix, so user settings for
    ''' it do not affect the other address fields.
    ''' </summary>
    Public ReadOnly Property Booker_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Booker_Town = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' County, like the other text fields, passes the lookup value through unchanged.
    ''' Whitespace-only text is not trimmed and counts as non-empty.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Booker_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If
            Return Me.Booker_BookerLK?.County
        End Get
    End Property


    Public ReadOnly Property Booker_County_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Booker_County", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' A County of spaces is not equal to "" and so stays visible in ViewMode.
    ''' </summary>
    Public ReadOnly Property Booker_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Booker_County = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PostCode is read as a plain string with a 10-character limit named in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Booker_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If
            Return Me.Booker_BookerLK?.PostCode
        End Get
    End Property


    Public ReadOnly Property Booker_PostCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Booker_PostCode", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Same empty-in-ViewMode rule; Nothing from a missing lookup also hides it.
    ''' </summary>
    Public ReadOnly Property Booker_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Booker_PostCode = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email has the longest limit of the contact fields here, 100, the same as ContactName.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Booker_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If
            Return Me.Booker_BookerLK?.Email
        End Get
    End Property


    Public ReadOnly Property Booker_Email_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Booker_Email", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' In ViewMode the email row appears only when the booker has an address stored.
    ''' </summary>
    Public ReadOnly Property Booker_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Booker_Email = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only the first mobile column is exposed for the booker here.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Booker_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If
            Return Me.Booker_BookerLK?.Mobile1
        End Get
    End Property


    Public ReadOnly Property Booker_Mobile1_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Booker_Mobile1", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Hidden in ViewMode when Mobile1 is Nothing or "", independently of LandLine1.
    ''' </summary>
    Public ReadOnly Property Booker_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Booker_Mobile1 = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only the first landline column is exposed for the booker; it has the same 20-character limit
    ''' as Mobile1.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            End If
            Return Me.Booker_BookerLK?.LandLine1
        End Get
    End Property


    Public ReadOnly Property Booker_LandLine1_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Booker_LandLine1", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' In ViewMode a booker with a mobile but no landline shows only the mobile row.
    ''' </summary>
    Public ReadOnly Property Booker_LandLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Booker_LandLine1 = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable because a contact may have no ZendevioContactID. Booker_ZendevioContactID_Visible
    ''' tests HasValue rather than an empty string.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Booker_ZendevioContactID As System.Nullable(Of Guid)
        Get
            ' The design-time value is parsed from a literal, so it is non-null and HasValue is
            ' True in the designer. This ID field is therefore always visible there.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Null-conditional access on a member that is already Guid? gives Nothing both when
            ' the lookup is missing and when the contact has no ID. The two cases look alike to
            ' the visibility check.
            Return Me.Booker_BookerLK?.ZendevioContactID
        End Get
    End Property


    ''' <summary>
    ''' The language key has no prefix and the second argument spells the name with spaces. The
    ''' override key keeps the Booker_ prefix.
    ''' </summary>
    Public ReadOnly Property Booker_ZendevioContactID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Booker_ZendevioContactID", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' The override key matches the property prefix, "Booker_ZendevioContactID", so user settings
    ''' apply to this field alone.
    ''' </summary>
    Public ReadOnly Property Booker_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' HasValue is False for a missing lookup as well as a missing ID, and
                            ' in ViewMode both hide the field. In other modes it shows even with
                            ' no value.
                            If Me.Booker_ZendevioContactID.HasValue = False Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read from tblContact.BlockAllCommunication; False is both the design-time
    ''' sample and the fallback.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Booker_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' A missing booker reads as False here, the same as a contact whose flag is not set.
            Return If(Me.Booker_BookerLK?.BlockAllCommunication, False)
        End Get
    End Property


    Public ReadOnly Property Booker_BlockAllCommunication_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Booker_BlockAllCommunication", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Shown under Notspecified in every mode, since a Boolean is never empty.
    ''' </summary>
    Public ReadOnly Property Booker_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Shares the language key "Archive" with the other Archive captions but has its own override
    ''' key. A user setting for this caption leaves the ActivityRate and Bursary Archive captions
    ''' unchanged.
    ''' </summary>
    Public ReadOnly Property Booker_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Booker_Archive", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' The inner Select has only Case Else, so under Notspecified the field shows in every mode.
    ''' </summary>
    Public ReadOnly Property Booker_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bursary1 and Bursary2 both name tblBursary.BursaryDsc in the attribute but read different
    ''' lookups, Bursary1_BursaryLK and Bursary2_BursaryLK. The two descriptions are independent
    ''' values.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(BursaryDsc Value)"
            End If
            ' Returns Nothing when Bursary1_BursaryLK is Nothing, which the ViewMode check counts
            ' as blank.
            Return Me.Bursary1_BursaryLK?.BursaryDsc
        End Get
    End Property


    ''' <summary>
    ''' The language key is "BursaryDsc" but the second argument is "Bursary", so the fallback text
    ''' differs from the key. Both bursary captions share it and differ only by their override keys.
    ''' </summary>
    Public ReadOnly Property Bursary1_BursaryDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Bursary1_BursaryDsc", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' In ViewMode a first bursary with no description is hidden, regardless of whether the second
    ''' is shown.
    ''' </summary>
    Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary1_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Bursary1_BursaryDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Separate override key "Bursary1_Archive"; the fallback comes from the shared language key
    ''' "Archive".
    ''' </summary>
    Public ReadOnly Property Bursary1_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Bursary1_Archive", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' ViewMode cannot affect this result, since the inner Select has only Case Else.
    ''' </summary>
    Public ReadOnly Property Bursary1_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary1_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same column and limit as Bursary1_BursaryDsc, but read from Bursary2_BursaryLK.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(BursaryDsc Value)"
            End If
            ' Nothing when Bursary2_BursaryLK is Nothing, even if the first bursary is loaded.
            Return Me.Bursary2_BursaryLK?.BursaryDsc
        End Get
    End Property


    ''' <summary>
    ''' Gets the same fallback caption as Bursary1_BursaryDsc_Label, so both fields show identical
    ''' text unless a user override sets one of them.
    ''' </summary>
    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Bursary2_BursaryDsc", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Tested against Bursary2_BursaryDsc only; the first bursary's value plays no part.
    ''' </summary>
    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary2_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If Me.Bursary2_BursaryDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Override key "Bursary2_Archive" keeps this caption separate from the first bursary's Archive
    ''' caption.
    ''' </summary>
    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Bursary2_Archive", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Only UserCodeCheckVisibility decides here; Notspecified shows it in every mode.
    ''' </summary>
    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary2_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as EnsureBooker_BookerLKLoadedAsync, but the key is read from
    ''' VenueContactIDLKID and the lookup name is "VenueContactID_ContactLK". The key may be Nothing
    ''' and is passed on as is.
    ''' </summary>
    Public Async Function EnsureVenueContactID_ContactLKLoadedAsync() As Task
        Dim LookupKey As Guid? = Me.VenueContactIDLKID
        Await Me.LKLoadAsync("VenueContactID_ContactLK", LookupKey)
    End Function
    ''' <summary>
    ''' Names the same table, column and length as Booker_ContactName, but reads the venue contact
    ''' lookup instead.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property VenueContactID_ContactName As String
        Get
            ' The design-time placeholder is the same text as the booker's contact name.
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If
            ' Returns Nothing when VenueContactID_ContactLK is Nothing, with no error.
            Return Me.VenueContactID_ContactLK?.ContactName
        End Get
    End Property


End Class
