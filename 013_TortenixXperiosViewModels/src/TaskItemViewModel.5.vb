' Exposes fields of the contact a task relates to as read-only, display-ready properties in this
' part of the partial TaskItemViewModel. Each field has a value property that reads through
' RelatesToContactID_ContactLK, or returns a fixed placeholder when Bootstrapper.IsDesignMode is
' True. Each also has a _Label that prefers a UserGetLabelDsc override before asking
' XperiosLanguage, and a _Visible that lets UserCodeCheckVisibility decide, falling back to hiding
' empty values when ViewMode is 0. The date and category fields add a _Formatted that first tries
' UserGetFormattedValue. Nothing is stored, so every getter recomputes from the current lookup on
' each read.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TaskItemViewModel


    ''' <summary>
    ''' Turns the three-way answer from UserCodeCheckVisibility into a Boolean for the first-name
    ''' field. An explicit Hide or Show wins outright, and only Notspecified falls through to the
    ''' value-based rule. For example, with ViewMode 0 and a contact whose first name is blank,
    ''' Notspecified yields False; the same contact with any other ViewMode yields True.
    ''' </summary>
    Public ReadOnly Property RelatesToContactID_FirstName_Visible() As Boolean
        Get
            ' The False default matches the Case Else outcome, so only the Show branch and the
            ' non-empty paths of Notspecified ever turn the field on.
            Dim result As Boolean = False
            ' The key passed is the property's own name, which is how a user-code override targets
            ' this one field; every other _Visible getter here passes its own property name the
            ' same way.
            Select Case UserCodeCheckVisibility("RelatesToContactID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no override, ViewMode 0 shows the field only when it has a value, while
                    ' every other ViewMode shows it even when it is empty.
                    If ViewMode = 0 Then
                        ' VB string equality treats Nothing as equal to "", so a Nothing first
                        ' name is hidden here exactly like a blank one.
                        If RelatesToContactID_FirstName = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' Any enum value other than the three handled ones hides the field.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property RelatesToContactID_MiddleName() As String
        Get
            ' In design mode a fixed placeholder is returned before RelatesToContactID_ContactLK
            ' is touched, so the designer has text to show; the placeholder is non-empty, so the
            ' matching _Visible getter also shows the field under the Notspecified rule.
            If Bootstrapper.IsDesignMode = True Then Return "(MiddleName Value)"
            ' The null-conditional access returns Nothing instead of throwing when the task has no
            ' related contact, and the _Visible rule then treats that Nothing as an empty value.
            Return RelatesToContactID_ContactLK?.MiddleName
        End Get
    End Property


    ''' <summary>
    ''' Label lookup in two steps: a True result from UserGetLabelDsc keeps whatever strDescr holds
    ''' after the call, so a user-code label wins; on False the text comes from XperiosLanguage with
    ''' the key MiddleName and the English text as the second argument.
    ''' </summary>
    Public ReadOnly Property RelatesToContactID_MiddleName_Label() As String
        Get
            Dim strDescr As String = ""
            If Not UserGetLabelDsc("RelatesToContactID_MiddleName", strDescr) Then
                strDescr = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return strDescr
        End Get
    End Property


    ''' <summary>
    ''' Same decision as the first-name getter, keyed on RelatesToContactID_MiddleName.
    ''' </summary>
    Public ReadOnly Property RelatesToContactID_MiddleName_Visible() As Boolean
        Get
            Dim result As Boolean = False
            Select Case UserCodeCheckVisibility("RelatesToContactID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' This reads the value property again, so each evaluation goes back
                        ' through RelatesToContactID_ContactLK rather than reusing an earlier
                        ' result.
                        If RelatesToContactID_MiddleName = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property RelatesToContactID_LastName() As String
        Get
            ' The placeholder is returned before any lookup access, so design mode never needs a
            ' loaded contact.
            If Bootstrapper.IsDesignMode = True Then Return "(LastName Value)"
            ' Reads the last name straight from the lookup view model on every call; no copy is
            ' kept here, so a change to the related contact shows on the next read.
            Return RelatesToContactID_ContactLK?.LastName
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_LastName_Label() As String
        Get
            Dim strDescr As String = ""
            ' The label does not depend on the contact at all, so it stays the same whether or not
            ' a contact is related to the task.
            If Not UserGetLabelDsc("RelatesToContactID_LastName", strDescr) Then
                strDescr = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return strDescr
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_LastName_Visible() As Boolean
        Get
            Dim result As Boolean = False
            Select Case UserCodeCheckVisibility("RelatesToContactID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For any ViewMode other than 0 the blank check is skipped and the last name
                    ' is shown.
                    If ViewMode = 0 Then
                        If RelatesToContactID_LastName = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property RelatesToContactID_KnownAs() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(KnownAs Value)"
            ' As with the other string fields, a missing contact gives Nothing rather than an
            ' empty string; callers that compare with "" using VB equality see both as empty.
            Return RelatesToContactID_ContactLK?.KnownAs
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_KnownAs_Label() As String
        Get
            Dim strDescr As String = ""
            ' The override key and the language key differ. UserGetLabelDsc is asked with the
            ' prefixed property name, while XperiosLanguage is asked with the bare column name
            ' KnownAs, so a translation is shared by every property using that key while an
            ' override applies to this property only.
            If Not UserGetLabelDsc("RelatesToContactID_KnownAs", strDescr) Then
                strDescr = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return strDescr
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_KnownAs_Visible() As Boolean
        Get
            Dim result As Boolean = False
            Select Case UserCodeCheckVisibility("RelatesToContactID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A known-as name that is Nothing or "" hides the field in ViewMode 0.
                        If RelatesToContactID_KnownAs = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property RelatesToContactID_Email() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Email Value)"
            ' Returns the contact's email, or Nothing when no contact is related.
            Return RelatesToContactID_ContactLK?.Email
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_Email_Label() As String
        Get
            Dim strDescr As String = ""
            ' Both the language key and the English text passed on are Email for this field.
            If Not UserGetLabelDsc("RelatesToContactID_Email", strDescr) Then
                strDescr = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return strDescr
        End Get
    End Property


    ''' <summary>
    ''' An explicit Show from user code displays the email even when it is empty, because the blank
    ''' test lives only in the Notspecified branch.
    ''' </summary>
    Public ReadOnly Property RelatesToContactID_Email_Visible() As Boolean
        Get
            Dim result As Boolean = False
            Select Case UserCodeCheckVisibility("RelatesToContactID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If RelatesToContactID_Email = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property RelatesToContactID_WorkEmail() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(WorkEmail Value)"
            ' The work email is read the same way as the personal email.
            Return RelatesToContactID_ContactLK?.WorkEmail
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_WorkEmail_Label() As String
        Get
            Dim strDescr As String = ""
            ' On a False result the label becomes the XperiosLanguage text for WorkEmail, with
            ' Work Email as the English text.
            If Not UserGetLabelDsc("RelatesToContactID_WorkEmail", strDescr) Then
                strDescr = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return strDescr
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_WorkEmail_Visible() As Boolean
        Get
            Dim result As Boolean = False
            ' Work email has its own override key, so user code can hide it while leaving the
            ' personal email visible, or the reverse.
            Select Case UserCodeCheckVisibility("RelatesToContactID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If RelatesToContactID_WorkEmail = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property RelatesToContactID_WebSiteURL() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(WebSiteURL Value)"
            ' The URL is returned as stored on the lookup, with no formatting or checking of its
            ' form.
            Return RelatesToContactID_ContactLK?.WebSiteURL
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_WebSiteURL_Label() As String
        Get
            Dim strDescr As String = ""
            If Not UserGetLabelDsc("RelatesToContactID_WebSiteURL", strDescr) Then
                ' Fallback text for this label is Web Site URL under the key WebSiteURL.
                strDescr = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return strDescr
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_WebSiteURL_Visible() As Boolean
        Get
            Dim result As Boolean = False
            Select Case UserCodeCheckVisibility("RelatesToContactID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' An empty URL is hidden only when ViewMode is 0 and user code left the
                        ' choice as Notspecified.
                        If RelatesToContactID_WebSiteURL = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property RelatesToContactID_LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LandLine1 Value)"
            ' Phone numbers are passed through as strings, so any spacing or prefixes come from
            ' the lookup unchanged.
            Return RelatesToContactID_ContactLK?.LandLine1
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_LandLine1_Label() As String
        Get
            Dim strDescr As String = ""
            ' Key LandLine1 is shared with any other property that looks up the same language key.
            If Not UserGetLabelDsc("RelatesToContactID_LandLine1", strDescr) Then
                strDescr = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return strDescr
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_LandLine1_Visible() As Boolean
        Get
            Dim result As Boolean = False
            Select Case UserCodeCheckVisibility("RelatesToContactID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A contact with no first landline hides this field in ViewMode 0,
                        ' independently of the second landline.
                        If RelatesToContactID_LandLine1 = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property RelatesToContactID_LandLine2() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LandLine2 Value)"
            ' Second landline, read with the same null-conditional pattern as the first.
            Return RelatesToContactID_ContactLK?.LandLine2
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_LandLine2_Label() As String
        Get
            Dim strDescr As String = ""
            If Not UserGetLabelDsc("RelatesToContactID_LandLine2", strDescr) Then
                strDescr = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return strDescr
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_LandLine2_Visible() As Boolean
        Get
            Dim result As Boolean = False
            Select Case UserCodeCheckVisibility("RelatesToContactID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Each phone field is judged on its own value, so LandLine2 can be hidden
                        ' while LandLine1 is shown.
                        If RelatesToContactID_LandLine2 = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property RelatesToContactID_Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Mobile1 Value)"
            ' First mobile number, or Nothing when the task has no related contact.
            Return RelatesToContactID_ContactLK?.Mobile1
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_Mobile1_Label() As String
        Get
            Dim strDescr As String = ""
            If Not UserGetLabelDsc("RelatesToContactID_Mobile1", strDescr) Then
                ' Fallback label Mobile 1 under key Mobile1.
                strDescr = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return strDescr
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_Mobile1_Visible() As Boolean
        Get
            Dim result As Boolean = False
            Select Case UserCodeCheckVisibility("RelatesToContactID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Empty or Nothing hides the field under the default rule in ViewMode 0.
                        If RelatesToContactID_Mobile1 = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property RelatesToContactID_Mobile2() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Mobile2 Value)"
            ' Second mobile number, read from the same lookup as the first.
            Return RelatesToContactID_ContactLK?.Mobile2
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_Mobile2_Label() As String
        Get
            Dim strDescr As String = ""
            If Not UserGetLabelDsc("RelatesToContactID_Mobile2", strDescr) Then
                strDescr = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return strDescr
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_Mobile2_Visible() As Boolean
        Get
            Dim result As Boolean = False
            Select Case UserCodeCheckVisibility("RelatesToContactID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Mobile2 is judged on its own value, so it can be hidden while Mobile1 is
                        ' shown.
                        If RelatesToContactID_Mobile2 = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property RelatesToContactID_AddressLine1() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(AddressLine1 Value)"
            ' First address line, taken directly from the lookup view model.
            Return RelatesToContactID_ContactLK?.AddressLine1
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_AddressLine1_Label() As String
        Get
            Dim strDescr As String = ""
            If Not UserGetLabelDsc("RelatesToContactID_AddressLine1", strDescr) Then
                strDescr = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return strDescr
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_AddressLine1_Visible() As Boolean
        Get
            Dim result As Boolean = False
            Select Case UserCodeCheckVisibility("RelatesToContactID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A blank first address line is hidden in ViewMode 0 even if later address
                        ' lines have values, because each line is checked separately.
                        If RelatesToContactID_AddressLine1 = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property RelatesToContactID_AddressLine2() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(AddressLine2 Value)"
            ' Second address line; as with the other string fields, design mode gets a placeholder
            ' instead.
            Return RelatesToContactID_ContactLK?.AddressLine2
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_AddressLine2_Label() As String
        Get
            Dim strDescr As String = ""
            If Not UserGetLabelDsc("RelatesToContactID_AddressLine2", strDescr) Then
                strDescr = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return strDescr
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_AddressLine2_Visible() As Boolean
        Get
            Dim result As Boolean = False
            Select Case UserCodeCheckVisibility("RelatesToContactID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Second address lines are often empty, and in ViewMode 0 this rule hides
                        ' them unless user code returns Show.
                        If RelatesToContactID_AddressLine2 = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property RelatesToContactID_Town() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Town Value)"
            ' Town, returned as Nothing when no contact is related.
            Return RelatesToContactID_ContactLK?.Town
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_Town_Label() As String
        Get
            Dim strDescr As String = ""
            If Not UserGetLabelDsc("RelatesToContactID_Town", strDescr) Then
                ' Key and English text are both Town here.
                strDescr = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return strDescr
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_Town_Visible() As Boolean
        Get
            Dim result As Boolean = False
            Select Case UserCodeCheckVisibility("RelatesToContactID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Empty town hides the field only under the default rule with ViewMode 0.
                        If RelatesToContactID_Town = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property RelatesToContactID_County() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(County Value)"
            ' County, read on each call from the related contact.
            Return RelatesToContactID_ContactLK?.County
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_County_Label() As String
        Get
            Dim strDescr As String = ""
            If Not UserGetLabelDsc("RelatesToContactID_County", strDescr) Then
                ' County uses the same word for key and English text, like Town.
                strDescr = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return strDescr
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_County_Visible() As Boolean
        Get
            Dim result As Boolean = False
            Select Case UserCodeCheckVisibility("RelatesToContactID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' With no related contact, the county is Nothing, which counts as empty
                        ' here.
                        If RelatesToContactID_County = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property RelatesToContactID_PostCode() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(PostCode Value)"
            ' Post code, passed through without any formatting.
            Return RelatesToContactID_ContactLK?.PostCode
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_PostCode_Label() As String
        Get
            Dim strDescr As String = ""
            If Not UserGetLabelDsc("RelatesToContactID_PostCode", strDescr) Then
                ' Fallback label Post Code under key PostCode.
                strDescr = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return strDescr
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_PostCode_Visible() As Boolean
        Get
            Dim result As Boolean = False
            Select Case UserCodeCheckVisibility("RelatesToContactID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Blank or Nothing post code hides the field in ViewMode 0.
                        If RelatesToContactID_PostCode = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property RelatesToContactID_CountryCode() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(CountryCode Value)"
            ' Country code as stored on the contact; the VSEditor metadata gives it a MaxLength of
            ' 3.
            Return RelatesToContactID_ContactLK?.CountryCode
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_CountryCode_Label() As String
        Get
            Dim strDescr As String = ""
            If Not UserGetLabelDsc("RelatesToContactID_CountryCode", strDescr) Then
                ' Fallback label Country Code under key CountryCode.
                strDescr = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return strDescr
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_CountryCode_Visible() As Boolean
        Get
            Dim result As Boolean = False
            Select Case UserCodeCheckVisibility("RelatesToContactID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' No lookup of a country name happens here; the test is only on whether
                        ' the code string is empty.
                        If RelatesToContactID_CountryCode = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property RelatesToContactID_CreatedDate() As Date
        Get
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            ' Reads the lookup once into a local and checks it explicitly, because CreatedDate is
            ' a non-nullable Date and the null-conditional shortcut used by the string fields
            ' would produce a Date? instead.
            Dim objContact As LKContactViewModel = RelatesToContactID_ContactLK
            ' Returning Nothing from a Date property yields the default Date value, not a null, so
            ' callers get that default when no contact is related.
            If objContact Is Nothing Then Return Nothing
            Return objContact.CreatedDate
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_CreatedDate_Formatted() As String
        Get
            Dim strFormatted As String = ""
            ' A user-code format from UserGetFormattedValue replaces the built-in pattern
            ' entirely.
            If Not UserGetFormattedValue("RelatesToContactID_CreatedDate", strFormatted) Then
                ' The date is written with dd-MMM-yy in the current UI culture: a two-digit day,
                ' that culture's abbreviated month name and a two-digit year, joined by hyphens.
                ' There is no presence check, so a task without a contact yields the formatted
                ' default Date rather than an empty string, unlike ActiveToDate_Formatted.
                strFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RelatesToContactID_CreatedDate)
            End If
            Return strFormatted
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_CreatedDate_Label() As String
        Get
            Dim strDescr As String = ""
            If Not UserGetLabelDsc("RelatesToContactID_CreatedDate", strDescr) Then
                ' Fallback label Created Date under key CreatedDate.
                strDescr = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return strDescr
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_CreatedDate_Visible() As Boolean
        Get
            Dim result As Boolean = False
            Select Case UserCodeCheckVisibility("RelatesToContactID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Comparing a Date with Nothing compares it with the default Date value,
                        ' so the field counts as empty, and is hidden in ViewMode 0, when no
                        ' contact is related or the contact's CreatedDate equals that default.
                        If RelatesToContactID_CreatedDate = Nothing Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property RelatesToContactID_ActiveToDate() As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            ' The null-conditional works directly here because the property is Date?, so a missing
            ' contact gives Nothing rather than a default date.
            Return RelatesToContactID_ContactLK?.ActiveToDate
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_ActiveToDate_Formatted() As String
        Get
            Dim strFormatted As String = ""
            If Not UserGetFormattedValue("RelatesToContactID_ActiveToDate", strFormatted) Then
                ' Formatting happens only when a value is present, so Nothing leaves strFormatted
                ' as the empty string it started with; a present value uses the same dd-MMM-yy
                ' pattern and culture as the created date.
                If RelatesToContactID_ActiveToDate IsNot Nothing Then strFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RelatesToContactID_ActiveToDate)
            End If
            Return strFormatted
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_ActiveToDate_Label() As String
        Get
            Dim strDescr As String = ""
            If Not UserGetLabelDsc("RelatesToContactID_ActiveToDate", strDescr) Then
                ' Fallback label Active To Date under key ActiveToDate.
                strDescr = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return strDescr
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_ActiveToDate_Visible() As Boolean
        Get
            Dim result As Boolean = False
            Select Case UserCodeCheckVisibility("RelatesToContactID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Uses Is Nothing because the value is nullable; unlike the = Nothing test
                        ' on the created date, this hides only an absent value, never a real date.
                        If RelatesToContactID_ActiveToDate Is Nothing Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property


    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property RelatesToContactID_ContactCategory() As Integer
        Get
            ' Design mode and a missing contact both return 0, which the formatter shows as None,
            ' so the two cases cannot be told apart from the formatted text.
            If Bootstrapper.IsDesignMode = True Then Return 0
            Dim objContact As LKContactViewModel = RelatesToContactID_ContactLK
            If objContact Is Nothing Then Return 0
            Return objContact.ContactCategory
        End Get
    End Property


    Public ReadOnly Property RelatesToContactID_ContactCategory_Formatted() As String
        Get
            Dim strFormatted As String = ""
            ' A True result from UserGetFormattedValue keeps its text and skips the built-in name
            ' table below.
            If Not UserGetFormattedValue("RelatesToContactID_ContactCategory", strFormatted) Then
                ' Matching is by exact value. A value such as 3, or any unlisted value such as
                ' 2048, falls to Case Else and gives an empty string. The Case order does not
                ' affect the result, since every listed value is distinct.
                Select Case RelatesToContactID_ContactCategory
                    Case 0
                        strFormatted = "None"
                    Case 1
                        strFormatted = "User"
                    Case 1024
                        strFormatted = "XperiosTeacher"
                    Case 128
                        strFormatted = "Prospect"
                    Case 16
                        strFormatted = "Centre"
                    Case 16384
                        strFormatted = "Repairer"
                    Case 2
                        strFormatted = "Debtor"
                    Case 256
                        strFormatted = "ParentGuardian"
                    Case 32
                        strFormatted = "Teacher"
                    Case 32768
                        strFormatted = "XperiosCustomer"
                    Case 4
                        strFormatted = "Creditor"
                    Case 512
                        strFormatted = "Pupil"
                    Case 64
                        strFormatted = "Booker"
                    Case 8
                        strFormatted = "School"
                    Case 8192
                        strFormatted = "XperiosUser"
                    ' Any value not listed above formats as an empty string rather than as its
                    ' number.
                    Case Else
                        strFormatted = ""
                End Select
            End If
            Return strFormatted
        End Get
    End Property


End Class
