' Turns the loaded contact in UserID_ContactLK into read-only display properties. Each getter
' computes its result again on every read and stores nothing. Each value getter feeds its own
' visibility flag, and for the two dates and the category it also feeds the formatted text, so a
' change to what a value getter returns changes both what is shown and whether it is shown. Labels
' and formatted text follow one order: the user hook is asked first, and the built-in language
' string or format applies only when that hook returns False. Visibility has its own order: an
' explicit Hide or Show from UserCodeCheckVisibility decides first, and only an unspecified result
' falls through to the View-mode emptiness test.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactActivityViewModel

#Region "DropDowns"

#Region "ActivityModes"
#End Region

#End Region

#Region "Properties"

#Region "Contact Properties"


    ''' <summary>
    ''' Every contact field below repeats one pattern: a value read from UserID_ContactLK, a _Label
    ''' text and a _Visible flag, and dates and the category also get a _Formatted text. This flag
    ''' covers UserID_KnownAs, whose value property is declared elsewhere in the class.
    ''' </summary>
    Public Overloads ReadOnly Property UserID_KnownAs_Visible As Boolean
        Get
            ' NameOf passes the member name as a string key, so renaming the property also changes
            ' the key that UserCodeCheckVisibility is asked about. A Hide or Show result decides
            ' on its own, whatever the mode or content.
            Select Case UserCodeCheckVisibility(NameOf(UserID_KnownAs))
                ' The three cases name different enum members, so only one can match and their
                ' order does not change the result. Hide wins even in Edit mode and even when the
                ' field holds a value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only View mode hides empty fields. In every other mode a field with no
                    ' override is shown even when it is empty.
                    If ViewMode = ViewModeEnum.View Then
                        ' In VB string comparison, Nothing equals "", so a missing value is hidden
                        ' the same way as an empty one.
                        If UserID_KnownAs = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Every mode other than View ends here, so an empty KnownAs field still
                        ' takes up its place on screen in those modes, whatever its value.
                        Return True
                    End If
            End Select

            ' This is reached only when UserCodeCheckVisibility returns a value outside the three
            ' cases above, and such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries the table tblContact, the column Email and the number 100. This getter
    ''' checks no length and, being ReadOnly, never writes back to the contact, so any limit is
    ''' applied elsewhere.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property UserID_Email As String
        Get
            ' In design mode a fixed placeholder is returned, and UserID_ContactLK is never read.
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            ' With no contact loaded, ?. gives Nothing instead of throwing, and the visibility
            ' rule then treats the field as empty.
            Return UserID_ContactLK?.Email
        End Get
    End Property

    ''' <summary>
    ''' A user-defined label is used only when UserGetLabelDsc returns True. In that case sReturn is
    ''' returned as it stands after the call, which is still "" unless the call wrote to it.
    ''' </summary>
    Public ReadOnly Property UserID_Email_Label As String
        Get
            ' This "" is what gets returned if the user hook returns True without writing a label,
            ' so an empty label is possible on that path.
            Dim sReturn = ""
            ' A user-defined label takes precedence. The language lookup runs only when
            ' UserGetLabelDsc returns False.
            If Not UserGetLabelDsc(NameOf(UserID_Email), sReturn) Then
                ' The language key is the same as the column name in the VSEditor attribute above.
                ' The same holds for each field below.
                sReturn = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Example: in View mode with no override, a contact whose Email is "" is hidden, the same
    ''' contact in any other mode is shown, and an override of Show makes it visible even while it
    ''' is empty.
    ''' </summary>
    Public Overloads ReadOnly Property UserID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' This reads the UserID_Email property, not the model, so in design mode
                        ' the placeholder text is tested and the field counts as filled. A value
                        ' made only of spaces is not equal to "" in VB, so it also counts as
                        ' filled and stays visible.
                        If UserID_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            ' As with KnownAs, any result outside Hide, Show and Notspecified hides the email
            ' field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' WorkEmail has the same column limit of 100 as Email, and its value, label and visibility are
    ''' computed independently of the home email.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property UserID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            ' A missing contact and a contact whose WorkEmail is Nothing both give Nothing here,
            ' and the visibility rule cannot tell the two apart.
            Return UserID_ContactLK?.WorkEmail
        End Get
    End Property

    Public ReadOnly Property UserID_WorkEmail_Label As String
        Get
            Dim sReturn = ""
            ' The key handed to the label hook comes from NameOf, so it stays in step with the
            ' property name if the property is renamed.
            If Not UserGetLabelDsc(NameOf(UserID_WorkEmail), sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Each flag depends only on its own value, so WorkEmail can be hidden in View mode while Email
    ''' is shown, or the other way round.
    ''' </summary>
    Public Overloads ReadOnly Property UserID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_WorkEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If UserID_WorkEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' At 256, this is the longest text limit among these columns. The stored text is returned as
    ''' it is, and this getter does not check whether it is a well-formed address.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property UserID_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WebSiteURL Value)"
            Return UserID_ContactLK?.WebSiteURL
        End Get
    End Property

    ''' <summary>
    ''' The precedence is the same as for the other labels: a user label when UserGetLabelDsc
    ''' returns True, and otherwise the language string for the key "WebSiteURL".
    ''' </summary>
    Public ReadOnly Property UserID_WebSiteURL_Label As String
        Get
            Dim sReturn = ""
            If Not UserGetLabelDsc(NameOf(UserID_WebSiteURL), sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return sReturn
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_WebSiteURL_Visible As Boolean
        Get
            ' The emptiness test below compares against "", so a URL of only spaces counts as
            ' present and keeps the field visible in View mode.
            Select Case UserCodeCheckVisibility(NameOf(UserID_WebSiteURL))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If UserID_WebSiteURL = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The phone columns carry a limit of 20 in the attribute. The getter returns the stored text
    ''' unparsed, so any spacing or punctuation in the number is shown exactly as it was saved.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property UserID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return UserID_ContactLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property UserID_LandLine1_Label As String
        Get
            Dim sReturn = ""
            ' The label is chosen per field, so a user label for LandLine1 does not carry over to
            ' LandLine2.
            If Not UserGetLabelDsc(NameOf(UserID_LandLine1), sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return sReturn
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_LandLine1_Visible As Boolean
        Get
            ' The override is looked up under the key "UserID_LandLine1", so hiding it leaves
            ' LandLine2 and the mobile fields unaffected.
            Select Case UserCodeCheckVisibility(NameOf(UserID_LandLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If UserID_LandLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is the second land line, with the same limit of 20 and a placeholder of its own, so the
    ''' designer shows both lines as filled.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property UserID_LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine2 Value)"
            Return UserID_ContactLK?.LandLine2
        End Get
    End Property

    Public ReadOnly Property UserID_LandLine2_Label As String
        Get
            Dim sReturn = ""
            If Not UserGetLabelDsc(NameOf(UserID_LandLine2), sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return sReturn
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_LandLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' If a contact has only LandLine1 filled, View mode shows LandLine1 and
                        ' hides LandLine2, provided neither has an override.
                        If UserID_LandLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' In design mode this returns its own placeholder text, so the Mobile1 visibility flag sees a
    ''' non-empty value there and shows the field.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property UserID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return UserID_ContactLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property UserID_Mobile1_Label As String
        Get
            Dim sReturn = ""
            If Not UserGetLabelDsc(NameOf(UserID_Mobile1), sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return sReturn
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_Mobile1_Visible As Boolean
        Get
            ' Mobile1 follows the same three-step rule: Hide, then Show, then in View mode an
            ' emptiness test on the value returned by the getter.
            Select Case UserCodeCheckVisibility(NameOf(UserID_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If UserID_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is the second mobile number, read from Mobile2 on the same contact object as all the
    ''' other fields, so a different contact in UserID_ContactLK changes every field together.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property UserID_Mobile2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile2 Value)"
            Return UserID_ContactLK?.Mobile2
        End Get
    End Property

    Public ReadOnly Property UserID_Mobile2_Label As String
        Get
            Dim sReturn = ""
            If Not UserGetLabelDsc(NameOf(UserID_Mobile2), sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return sReturn
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_Mobile2_Visible As Boolean
        Get
            ' Without an override, an empty Mobile2 is hidden only in View mode and is shown in
            ' every other mode.
            Select Case UserCodeCheckVisibility(NameOf(UserID_Mobile2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If UserID_Mobile2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The address lines carry a limit of 50 in the attribute. Each line is a separate property,
    ''' with no joining into one address string here.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property UserID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return UserID_ContactLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property UserID_AddressLine1_Label As String
        Get
            Dim sReturn = ""
            If Not UserGetLabelDsc(NameOf(UserID_AddressLine1), sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return sReturn
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_AddressLine1_Visible As Boolean
        Get
            ' AddressLine1 is judged on its own, so a contact with only a town filled hides this
            ' line in View mode while the town stays visible.
            Select Case UserCodeCheckVisibility(NameOf(UserID_AddressLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If UserID_AddressLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property UserID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return UserID_ContactLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property UserID_AddressLine2_Label As String
        Get
            Dim sReturn = ""
            If Not UserGetLabelDsc(NameOf(UserID_AddressLine2), sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return sReturn
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_AddressLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If UserID_AddressLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The town comes straight from the contact's Town value. With no contact loaded it is Nothing,
    ''' which the visibility test counts as empty.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property UserID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return UserID_ContactLK?.Town
        End Get
    End Property

    Public ReadOnly Property UserID_Town_Label As String
        Get
            Dim sReturn = ""
            If Not UserGetLabelDsc(NameOf(UserID_Town), sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return sReturn
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_Town_Visible As Boolean
        Get
            ' Town uses the same three-step rule, so in Edit mode an empty town is still shown.
            Select Case UserCodeCheckVisibility(NameOf(UserID_Town))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If UserID_Town = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The county has the same limit of 50 as the address lines, and its value is returned
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property UserID_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return UserID_ContactLK?.County
        End Get
    End Property

    Public ReadOnly Property UserID_County_Label As String
        Get
            Dim sReturn = ""
            ' Here the key and the second argument to GetLanguageString are the same text,
            ' "County".
            If Not UserGetLabelDsc(NameOf(UserID_County), sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return sReturn
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_County))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If UserID_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The postcode limit in the attribute is 10. The stored value is returned without reformatting
    ''' or validation.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property UserID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return UserID_ContactLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property UserID_PostCode_Label As String
        Get
            Dim sReturn = ""
            If Not UserGetLabelDsc(NameOf(UserID_PostCode), sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return sReturn
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_PostCode_Visible As Boolean
        Get
            ' A postcode of only spaces is not equal to "", so it stays visible in View mode.
            Select Case UserCodeCheckVisibility(NameOf(UserID_PostCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If UserID_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The country code limit in the attribute is 3. The text is returned as stored, with no lookup
    ''' that turns the code into a country name.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property UserID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CountryCode Value)"
            Return UserID_ContactLK?.CountryCode
        End Get
    End Property

    Public ReadOnly Property UserID_CountryCode_Label As String
        Get
            Dim sReturn = ""
            If Not UserGetLabelDsc(NameOf(UserID_CountryCode), sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return sReturn
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_CountryCode_Visible As Boolean
        Get
            ' The country code is tested for emptiness like the other text fields, not checked
            ' against any list of codes.
            Select Case UserCodeCheckVisibility(NameOf(UserID_CountryCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        If UserID_CountryCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the text columns, this attribute carries no MaxLength. The property is a plain Date,
    ''' not a nullable one, so it cannot report the lack of a value as Nothing.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property UserID_CreatedDate As Date
        Get
            ' The placeholder is a non-default date, so in the designer the formatter has a value
            ' to show and the visibility test treats the field as set.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' If maps both a missing contact and a Nothing result from ?. to Date.MinValue, so the
            ' property always holds a real Date.
            Return If(UserID_ContactLK?.CreatedDate, Date.MinValue)
        End Get
    End Property

    Public ReadOnly Property UserID_CreatedDate_Formatted As String
        Get
            ' Example: the design-time placeholder 01-Jan-2000, under an English UI culture, is
            ' formatted as 01-Jan-00.
            Dim sReturn = ""
            ' A user-defined format takes precedence. The built-in format below applies only when
            ' UserGetFormattedValue returns False.
            If Not UserGetFormattedValue(NameOf(UserID_CreatedDate), sReturn) Then
                ' The format gives a two-digit day, the month abbreviation and a two-digit year,
                ' joined by hyphens. Because it uses CurrentUICulture rather than CurrentCulture,
                ' the month name follows the UI language.
                sReturn = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", UserID_CreatedDate)
            End If
            ' With no contact loaded, the text is not empty: Date.MinValue is formatted instead,
            ' as 01-Jan-01 under an English UI culture. UserID_ActiveToDate_Formatted returns ""
            ' in the matching case.
            Return sReturn
        End Get
    End Property

    Public ReadOnly Property UserID_CreatedDate_Label As String
        Get
            Dim sReturn = ""
            ' The created date has a label hook keyed by its property name, the same as the text
            ' fields.
            If Not UserGetLabelDsc(NameOf(UserID_CreatedDate), sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return sReturn
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_CreatedDate_Visible As Boolean
        Get
            ' Hide and Show act here exactly as for the text fields. Only the Notspecified branch
            ' has its own test for a date.
            Select Case UserCodeCheckVisibility(NameOf(UserID_CreatedDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' For a Date, Nothing means the default value Date.MinValue. So a created
                        ' date is hidden in View mode only when it holds that default, and any
                        ' real date is shown.
                        If UserID_CreatedDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is the only field here typed as a nullable Date, so Nothing can stand for a contact
    ''' that has no end date.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property UserID_ActiveToDate As Date?
        Get
            ' The design-time value is not Nothing, so in the designer the formatted text and the
            ' visibility check both behave as if a date were set.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing comes back both when no contact is loaded and when the contact has no
            ' ActiveToDate, and the formatter and the visibility flag treat both cases the same.
            Return UserID_ContactLK?.ActiveToDate
        End Get
    End Property

    Public ReadOnly Property UserID_ActiveToDate_Formatted As String
        Get
            Dim sReturn = ""
            ' The same user-format precedence as for the created date applies here.
            If Not UserGetFormattedValue(NameOf(UserID_ActiveToDate), sReturn) Then
                ' When there is no date the result stays "". It is never formatted from an empty
                ' value.
                If UserID_ActiveToDate IsNot Nothing Then sReturn = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", UserID_ActiveToDate)
            End If
            ' Example: the placeholder 01-Jan-2000 becomes 01-Jan-00 under an English UI culture,
            ' while a Nothing date returns "" instead of being formatted.
            Return sReturn
        End Get
    End Property

    Public ReadOnly Property UserID_ActiveToDate_Label As String
        Get
            Dim sReturn = ""
            If Not UserGetLabelDsc(NameOf(UserID_ActiveToDate), sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Example: in View mode with no override, a contact with no end date hides this field, and any
    ''' set date shows it.
    ''' </summary>
    Public Overloads ReadOnly Property UserID_ActiveToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_ActiveToDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' This property is a nullable Date, so the test is Is Nothing rather than
                        ' a comparison with the default. A stored Date.MinValue would still be
                        ' shown.
                        If UserID_ActiveToDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' This category column carries no MaxLength. The property is a plain Integer, so no contact
    ''' and a stored 0 cannot be told apart.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property UserID_ContactCategory As Integer
        Get
            ' In design mode the value is 0, which the formatter maps to "None" and the visibility
            ' rule treats as empty.
            If Bootstrapper.IsDesignMode Then Return 0
            ' A missing contact gives 0, which the formatter shows as "None" and the visibility
            ' test in View mode treats as empty.
            Return If(UserID_ContactLK?.ContactCategory, 0)
        End Get
    End Property

    Public ReadOnly Property UserID_ContactCategory_Formatted As String
        Get
            Dim sReturn = ""
            ' A user-defined format replaces the built-in name mapping below.
            If Not UserGetFormattedValue(NameOf(UserID_ContactCategory), sReturn) Then
                ' Each case is a single power of two, or 0, so the order of the cases does not
                ' affect the result. A combined value such as 3 (1 + 2) matches no case.
                Select Case UserID_ContactCategory
                    ' Example: a stored 512 gives "Pupil" and 32 gives "Teacher". A value of 0,
                    ' whether stored or from a missing contact, gives "None".
                    Case 0
                        sReturn = "None"
                    Case 1
                        sReturn = "User"
                    Case 1024
                        sReturn = "XperiosTeacher"
                    Case 128
                        sReturn = "Prospect"
                    Case 16
                        sReturn = "Centre"
                    Case 16384
                        sReturn = "Repairer"
                    Case 2
                        sReturn = "Debtor"
                    Case 256
                        sReturn = "ParentGuardian"
                    Case 32
                        sReturn = "Teacher"
                    Case 32768
                        sReturn = "XperiosCustomer"
                    Case 4
                        sReturn = "Crediror"
                    Case 512
                        sReturn = "Pupil"
                    Case 64
                        sReturn = "Booker"
                    Case 8
                        sReturn = "School"
                    Case 8192
                        sReturn = "XperiosUser"
                    Case Else
                        ' Any value not listed, including any sum of the listed values, gives an
                        ' empty string.
                        sReturn = ""
                End Select
            End If
            ' These names are fixed English text returned as they are, with no XperiosLanguage
            ' lookup, unlike the labels.
            Return sReturn
        End Get
    End Property

    Public ReadOnly Property UserID_ContactCategory_Label As String
        Get
            Dim sReturn = ""
            ' The category label uses the same hook-then-language order as the other labels. It is
            ' separate from the option names the formatter returns.
            If Not UserGetLabelDsc(NameOf(UserID_ContactCategory), sReturn) Then
                sReturn = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' The flag is computed from the number, not from the formatted text, so a value that formats
    ''' as "" still counts as present when it is not 0.
    ''' </summary>
    Public Overloads ReadOnly Property UserID_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UserID_ContactCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' For an Integer, Nothing is 0. In View mode, category 0 is therefore
                        ' hidden even though the formatter has text for it.
                        If UserID_ContactCategory = Nothing Then
                            ' Example: in View mode with no override, category 0 hides the field
                            ' and category 1 shows it. A combined value such as 3 also shows the
                            ' field, but its formatted text is "".
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Category option flags have no emptiness test. Without an override they are shown in every
    ''' mode, including View.
    ''' </summary>
    Public Overloads ReadOnly Property UserID_ContactCategory_None_Visible As Boolean
        Get
            ' The key comes from NameOf(UserID_ContactCategory_None), so it changes if that member
            ' is renamed. The same applies to each option flag below.
            Select Case UserCodeCheckVisibility("UserID_ContactCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified returns True without looking at ViewMode or at
                    ' UserID_ContactCategory, so an option stays visible even when it is not the
                    ' contact's current category.
                    Return True
            End Select

            ' As with the field flags, a result outside the three handled cases hides the option.
            Return False
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_ContactCategory_User_Visible As Boolean
        Get
            ' The key is written as a string literal, not with NameOf, so renaming this property
            ' leaves the key the same, and only the text in quotes decides which override applies.
            Select Case UserCodeCheckVisibility("UserID_ContactCategory_User")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            ' Each option's key is the category property name, an underscore and the name the
            ' formatter gives for that value. For example, 1024 formats as XperiosTeacher, and
            ' this key ends in _XperiosTeacher.
            Select Case UserCodeCheckVisibility("UserID_ContactCategory_XperiosTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_ContactCategory_Prospect_Visible As Boolean
        Get
            ' This option matches the value 128, which the formatter shows as Prospect. Hiding it
            ' does not change UserID_ContactCategory_Visible.
            Select Case UserCodeCheckVisibility("UserID_ContactCategory_Prospect")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_ContactCategory_Centre_Visible As Boolean
        Get
            ' This option matches the value 16, which the formatter shows as Centre. Its flag
            ' reads neither the contact nor the mode.
            Select Case UserCodeCheckVisibility("UserID_ContactCategory_Centre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_ContactCategory_Repairer_Visible As Boolean
        Get
            ' This option matches the value 16384, the largest value here that the formatter names
            ' in this option set. A Hide override for this key affects this flag alone.
            Select Case UserCodeCheckVisibility("UserID_ContactCategory_Repairer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_ContactCategory_Debtor_Visible As Boolean
        Get
            ' This option matches the value 2, which the formatter shows as Debtor. Without an
            ' override it is visible in View mode too.
            Select Case UserCodeCheckVisibility("UserID_ContactCategory_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            ' This option matches the value 256, which the formatter shows as ParentGuardian. The
            ' key joins the two words without a space, exactly as the formatter's text does.
            Select Case UserCodeCheckVisibility("UserID_ContactCategory_ParentGuardian")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public Overloads ReadOnly Property UserID_ContactCategory_Teacher_Visible As Boolean
        Get
            ' Hiding this option through an override affects only this flag.
            ' UserID_ContactCategory_Formatted still returns "Teacher" for a contact whose
            ' category is 32.
            Select Case UserCodeCheckVisibility("UserID_ContactCategory_Teacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            ' As with every option flag, only an unrecognised result from UserCodeCheckVisibility
            ' reaches this line and hides the option.
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "Commands"

#End Region

End Class
