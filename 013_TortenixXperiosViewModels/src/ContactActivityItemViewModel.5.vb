' Exposes the fields of a contact activity row's linked contact as read-only display properties,
' all read through ContactID_ContactLK. Each field follows the same route. The value getter
' returns either a fixed design-time sample or the linked contact's value. The _Label getter asks
' UserGetLabelDsc and falls back to XperiosLanguage, and the _Visible getter asks
' UserCodeCheckVisibility before a table-view emptiness rule that reads the value getter again.
' The two date fields and the category field add _Formatted getters that ask UserGetFormattedValue
' first and otherwise build the text themselves. No property here stores anything, so each read
' recomputes from ContactID_ContactLK, ViewMode and the user hooks.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ContactActivityItemViewModel
    Inherits ListModifyItemBaseViewModel


    ''' <summary>
    ''' Each contact field below has the same set of members: the value, an optional _Formatted
    ''' text, a _Label and a _Visible rule. String values are read from ContactID_ContactLK through
    ''' ?., so a missing linked contact gives Nothing rather than an exception. In design mode every
    ''' value is a fixed sample, so the layout can be seen without data.
    ''' </summary>
    Public ReadOnly Property ContactID_FirstName_Label As String
        Get
            ' strResult begins as "" and is handed to UserGetLabelDsc. When that call returns
            ' True, the getter returns strResult as it stands after the call, with no translation
            ' step.
            Dim strResult As String = ""
            ' A user-defined label, keyed by the full property name, takes precedence. Only when
            ' UserGetLabelDsc returns False is the translated text looked up, and that lookup is
            ' keyed by the bare column name instead.
            If UserGetLabelDsc("ContactID_FirstName", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' Nothing here is cached. Each read calls UserCodeCheckVisibility again and, in table view,
    ''' reads ContactID_FirstName again, so the answer follows the current row, the view mode and
    ''' the hook's latest result.
    ''' </summary>
    Public ReadOnly Property ContactID_FirstName_Visible As Boolean
        Get
            ' Hide and Show from UserCodeCheckVisibility always win. Only Notspecified falls
            ' through to the default rule below.
            Select Case Me.UserCodeCheckVisibility("ContactID_FirstName")
                ' Hide is tested before the view mode, so a field hidden by user code stays hidden
                ' even outside table view, where the default rule would otherwise show it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' Show likewise overrides the emptiness rule, so an empty first name can be
                    ' forced visible in table view.
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The default rule hides a field only in table view, and only when that row's
                    ' value is empty, so visibility can differ from row to row. Every other view
                    ' mode always shows the field.
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_FirstName = "" Then
                            ' In VB, = on strings treats Nothing as equal to "". A null column and
                            ' a missing linked contact both count as empty here.
                            Return False
                        Else
                            ' For example, a first name of Ann in table view is not equal to ""
                            ' and reaches this branch, so the field is shown for that row.
                            Return True
                        End If
                    Else
                        ' Outside table view the value is not read at all, so an empty or missing
                        ' first name is still shown.
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' If ContactID_ContactLK is Nothing, ?. makes this return Nothing. The _Visible check treats
    ''' that the same as an empty string.
    ''' </summary>
    <VSEditor("tblContact",
              "MiddleName",
              MaxLength:=30)>
    Public ReadOnly Property ContactID_MiddleName As String
        Get
            ' The placeholder text names the column, so a design-time layout shows which field
            ' each cell is bound to.
            If Bootstrapper.IsDesignMode Then
                ' This sample is non-empty, so in design mode the table-view rule in
                ' ContactID_MiddleName_Visible keeps the field shown.
                Return "(MiddleName Value)"
            Else
                ' When the linked contact exists, its MiddleName is returned as stored. No
                ' trimming or defaulting takes place, so surrounding spaces reach the caller
                ' unchanged.
                Return Me.ContactID_ContactLK?.MiddleName
            End If
        End Get
    End Property
    ''' <summary>
    ''' This is built the same way as the first-name label. The user hook is asked with the full
    ''' property name, and only a False answer leads to the language lookup keyed MiddleName.
    ''' </summary>
    Public ReadOnly Property ContactID_MiddleName_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ContactID_MiddleName", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_MiddleName_Visible As Boolean
        Get
            ' The string passed to UserCodeCheckVisibility is the value property's own name, so
            ' user code deciding middle-name visibility must answer for ContactID_MiddleName.
            Select Case Me.UserCodeCheckVisibility("ContactID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_MiddleName = "" Then
                            ' A middle name of Nothing or "" hides the field for this row in table
                            ' view. A single space does not, because the comparison does no
                            ' trimming.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Every view mode other than TableView reaches this line, whatever the
                        ' middle name holds.
                        Return True
                    End If
                Case Else
                    ' An enum value outside the three named cases never reaches the table-view
                    ' test, so it hides the field in every view mode, not only in table view.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute carries the table tblContact, the column LastName and a MaxLength of
    ''' 30. The getter itself applies no length check and returns the stored text whatever its
    ''' length.
    ''' </summary>
    <VSEditor("tblContact",
              "LastName",
              MaxLength:=30)>
    Public ReadOnly Property ContactID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Like every string sample in this class, the text wraps the column name in
                ' parentheses, which keeps it non-empty for the visibility rule.
                Return "(LastName Value)"
            Else
                ' A missing link and a LastName column holding Nothing both give Nothing here, and
                ' callers of this property cannot tell the two apart.
                Return Me.ContactID_ContactLK?.LastName
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_LastName_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ContactID_LastName", strResult) = False Then
                ' The second argument is the spaced text Last Name, passed alongside the key
                ' LastName.
                strResult = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_LastName_Visible As Boolean
        Get
            ' The hook is keyed ContactID_LastName, so last-name visibility can be overridden
            ' independently of the first and middle names.
            Select Case Me.UserCodeCheckVisibility("ContactID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_LastName = "" Then
                            ' In table view, a contact whose LastName is Nothing compares equal to
                            ' "" and the field is hidden for that row, while a following row with
                            ' Smith shows it.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute gives KnownAs a MaxLength of 100, more than the 30 given to the name columns.
    ''' Nothing in this getter depends on that length.
    ''' </summary>
    <VSEditor("tblContact",
              "KnownAs",
              MaxLength:=100)>
    Public ReadOnly Property ContactID_KnownAs As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(KnownAs Value)"
            Else
                ' KnownAs is read on its own and is never filled from the first or last name when
                ' empty.
                Return Me.ContactID_ContactLK?.KnownAs
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_KnownAs_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ContactID_KnownAs", strResult) = False Then
                ' Here the key KnownAs and the text Known As differ only by the inserted space.
                strResult = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_KnownAs_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' TableView is the only view mode with a per-row emptiness rule, and no other
                    ' ViewModeEnum value is tested anywhere in this class.
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_KnownAs = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact",
              "Email",
              MaxLength:=100)>
    Public ReadOnly Property ContactID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode this sample replaces the linked contact entirely, so
                ' ContactID_ContactLK is not read at all.
                Return "(Email Value)"
            Else
                Return Me.ContactID_ContactLK?.Email
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Email_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ContactID_Email", strResult) = False Then
                ' For Email the key and the second argument are the same word.
                strResult = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_Email = "" Then
                            ' For example, a contact with Email Nothing and a WorkEmail filled in
                            ' shows only the work email field in table view, since each field runs
                            ' its own emptiness test.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact",
              "WorkEmail",
              MaxLength:=100)>
    Public ReadOnly Property ContactID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            Else
                ' WorkEmail is read independently of Email, and neither falls back to the other
                ' when empty.
                Return Me.ContactID_ContactLK?.WorkEmail
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_WorkEmail_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ContactID_WorkEmail", strResult) = False Then
                ' The key WorkEmail is paired with the text Work Email.
                strResult = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_WorkEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_WorkEmail = "" Then
                            ' Hiding a row's empty work email in table view does not affect that
                            ' row's Email field.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' WebSiteURL carries the largest MaxLength in this class, 256.
    ''' </summary>
    <VSEditor("tblContact",
              "WebSiteURL",
              MaxLength:=256)>
    Public ReadOnly Property ContactID_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            Else
                ' The URL is returned as plain text. Nothing here checks its form or adds a
                ' scheme.
                Return Me.ContactID_ContactLK?.WebSiteURL
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_WebSiteURL_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ContactID_WebSiteURL", strResult) = False Then
                ' The text Web Site URL splits the key into three words.
                strResult = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_WebSiteURL_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_WebSiteURL = "" Then
                            ' An absent web address hides this field in table view only, so other
                            ' view modes still show an empty value.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The land-line and mobile columns each carry a MaxLength of 20 in their attributes.
    ''' </summary>
    <VSEditor("tblContact",
              "LandLine1",
              MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                ' The number is returned as stored text, with no formatting or digit filtering
                ' applied.
                Return Me.ContactID_ContactLK?.LandLine1
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine1_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ContactID_LandLine1", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_LandLine1 = "" Then
                            ' A phone number of Nothing hides the field in table view. Stored text
                            ' such as 0 is non-empty and stays visible.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact",
              "LandLine2",
              MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine2 Value)"
            Else
                ' LandLine2 is read separately from LandLine1. With no hook override in table
                ' view, a contact with only a second land line shows LandLine2 and hides
                ' LandLine1.
                Return Me.ContactID_ContactLK?.LandLine2
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine2_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ContactID_LandLine2", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_LandLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact",
              "Mobile1",
              MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                ' Mobile1 is taken straight from the linked contact and is not filled from either
                ' land line.
                Return Me.ContactID_ContactLK?.Mobile1
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile1_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ContactID_Mobile1", strResult) = False Then
                ' The key Mobile1 is paired with the text Mobile 1.
                strResult = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact",
              "Mobile2",
              MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile2 Value)"
            Else
                ' As with Mobile1, an absent link gives Nothing rather than an exception.
                Return Me.ContactID_ContactLK?.Mobile2
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile2_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ContactID_Mobile2", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_Mobile2 = "" Then
                            ' A Mobile2 of Nothing hides only this field, even when Mobile1 on the
                            ' same row is filled.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The two address lines, Town and County each carry a MaxLength of 50.
    ''' </summary>
    <VSEditor("tblContact",
              "AddressLine1",
              MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                ' Each address part is its own property, and no combined address text is built in
                ' this class.
                Return Me.ContactID_ContactLK?.AddressLine1
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine1_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ContactID_AddressLine1", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_AddressLine1 = "" Then
                            ' In table view, a row with AddressLine1 empty hides this field even
                            ' when later address lines hold text.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact",
              "AddressLine2",
              MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                ' AddressLine2 comes from the linked contact as stored, with no joining to
                ' AddressLine1.
                Return Me.ContactID_ContactLK?.AddressLine2
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine2_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ContactID_AddressLine2", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_AddressLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact",
              "Town",
              MaxLength:=50)>
    Public ReadOnly Property ContactID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                ' Town is returned unchanged from the linked contact, or Nothing when there is no
                ' link.
                Return Me.ContactID_ContactLK?.Town
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Town_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ContactID_Town", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_Town = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact",
              "County",
              MaxLength:=50)>
    Public ReadOnly Property ContactID_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            Else
                ' County follows the same ?. read, so it is Nothing when ContactID_ContactLK is
                ' Nothing.
                Return Me.ContactID_ContactLK?.County
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_County_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ContactID_County", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PostCode has a MaxLength of 10 in its attribute.
    ''' </summary>
    <VSEditor("tblContact",
              "PostCode",
              MaxLength:=10)>
    Public ReadOnly Property ContactID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                ' The post code is passed through as stored, with no change of case or spacing.
                Return Me.ContactID_ContactLK?.PostCode
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_PostCode_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ContactID_PostCode", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' CountryCode has a MaxLength of 3, the shortest in this class.
    ''' </summary>
    <VSEditor("tblContact",
              "CountryCode",
              MaxLength:=3)>
    Public ReadOnly Property ContactID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            Else
                ' The country code is returned as stored and is not translated into a country name
                ' here.
                Return Me.ContactID_ContactLK?.CountryCode
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_CountryCode_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ContactID_CountryCode", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_CountryCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_CountryCode = "" Then
                            ' A country code of Nothing hides this field in table view, while the
                            ' address fields beside it are judged on their own values.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the string fields, this value is a non-nullable Date. Its _Formatted member has no
    ''' null check, and its _Visible member tests against the default Date instead of "".
    ''' </summary>
    <VSEditor("tblContact",
              "CreatedDate")>
    Public ReadOnly Property ContactID_CreatedDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' This fixed sample gives the designer a real date to run through the dd-MMM-yy
                ' format.
                Return CDate("01-Jan-2000")
            Else
                ' ?. lifts the non-nullable CreatedDate to Date?, so a missing link gives Nothing,
                ' which If replaces with CDate(Nothing), the default Date of 1 January 0001 at
                ' midnight. A real CreatedDate equal to that default cannot be told apart from a
                ' missing contact.
                Return If(Me.ContactID_ContactLK?.CreatedDate, CDate(Nothing))
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_CreatedDate_Formatted As String
        Get
            ' The hook asked here is UserGetFormattedValue rather than UserGetLabelDsc. It is
            ' keyed by the same property name that the label and visibility hooks use.
            Dim strResult As String = ""
            ' A user-supplied formatted value takes precedence over the built-in date format.
            If UserGetFormattedValue("ContactID_CreatedDate", strResult) = False Then
                ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                ' year, so the century is dropped. The month name follows CurrentUICulture, not
                ' CurrentCulture. For the design-time sample and an English UI culture the text is
                ' 01-Jan-00.
                strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_CreatedDate)
            End If
            ' With no linked contact, the default date reaches the format above, so under an
            ' English UI culture the text is 01-Jan-01, not an empty string.
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_CreatedDate_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ContactID_CreatedDate", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_CreatedDate_Visible As Boolean
        Get
            ' The visibility hook for the created date is keyed ContactID_CreatedDate, like the
            ' other fields.
            Select Case Me.UserCodeCheckVisibility("ContactID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_CreatedDate = CDate(Nothing) Then
                            ' The default Date set by If above hides the field in table view when
                            ' there is no linked contact. The design-time sample of 1 January 2000
                            ' differs from it and stays visible.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the only nullable date here. An absent value stays Nothing instead of becoming the
    ''' default Date, which is why the members below test it with IsNot Nothing and Is Nothing.
    ''' </summary>
    <VSEditor("tblContact",
              "ActiveToDate")>
    Public ReadOnly Property ContactID_ActiveToDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample is a real date rather than Nothing, so in design mode
                ' _Formatted produces text and _Visible shows the field.
                Return CDate("01-Jan-2000")
            Else
                ' When ContactID_ContactLK is Nothing, ?. also yields Nothing here. That is the
                ' same result as a contact with no ActiveToDate.
                Return Me.ContactID_ContactLK?.ActiveToDate
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_ActiveToDate_Formatted As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("ContactID_ActiveToDate", strResult) = False Then
                ' With no ActiveToDate the formatted text stays "", so an absent date never shows
                ' as a formatted default date.
                If ContactID_ActiveToDate IsNot Nothing Then
                    ' This uses the same dd-MMM-yy pattern and UI culture as the created date, so
                    ' the two columns line up.
                    strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ActiveToDate)
                End If
            End If
            ' When UserGetFormattedValue returns True, strResult is returned as that call left it,
            ' even if ActiveToDate is Nothing.
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_ActiveToDate_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("ContactID_ActiveToDate", strResult) = False Then
                ' The key ActiveToDate is paired with the text Active To Date.
                strResult = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_ActiveToDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_ActiveToDate Is Nothing Then
                            ' Is Nothing on a Date? is True only for an absent value. Any date,
                            ' including the default Date, counts as present and stays visible.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside table view an absent ActiveToDate is still shown, and its
                        ' formatted text is "".
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The category codes matched in the _Formatted member are 0 and powers of two. Only those
    ''' exact values get a name.
    ''' </summary>
    <VSEditor("tblContact",
              "ContactCategory")>
    Public ReadOnly Property ContactID_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample is 0, so the formatted sample text is None. In table view
                ' that sample is also hidden by the _Visible rule.
                Return 0
            Else
                ' ?. yields Integer?, and If turns a missing link into 0. A contact with category
                ' 0 and a row with no linked contact therefore read the same and both format as
                ' None.
                Return If(Me.ContactID_ContactLK?.ContactCategory, 0)
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Formatted As String
        Get
            Dim strResult As String = ""
            ' A user-supplied formatted value takes precedence. The names below are fixed texts
            ' and are not passed through XperiosLanguage, unlike the labels.
            If UserGetFormattedValue("ContactID_ContactCategory", strResult) = False Then
                ' Select Case matches each code exactly. A value combining several codes, such as
                ' 3 (1 plus 2), matches no case and falls to Case Else. The order of the cases has
                ' no effect, because every case is a distinct constant.
                Select Case ContactID_ContactCategory
                    ' 0 is the only listed code that is not a power of two, and it is also what a
                    ' missing linked contact produces through the If default above.
                    Case 0
                        strResult = "None"
                    Case 1
                        strResult = "User"
                    Case 1024
                        strResult = "XperiosTeacher"
                    Case 128
                        strResult = "Prospect"
                    Case 16
                        strResult = "Centre"
                    Case 16384
                        strResult = "Repairer"
                    Case 2
                        strResult = "Debtor"
                    Case 256
                        strResult = "ParentGuardian"
                    Case 32
                        strResult = "Teacher"
                    ' 32768 is 2 to the 15th, the largest code listed. The cases cover every power
                    ' of two from 1 to 32768 except 2048 and 4096, which fall to Case Else.
                    Case 32768
                        strResult = "XperiosCustomer"
                    Case 4
                        strResult = "Crediror"
                    Case 512
                        strResult = "Pupil"
                    Case 64
                        strResult = "Booker"
                    Case 8
                        strResult = "School"
                    Case 8192
                        strResult = "XperiosUser"
                    ' Unknown and combined codes show as an empty string, not as a number.
                    Case Else
                        strResult = ""
                End Select
            End If
            ' For example, a category of 3 or 2048 returns "" here. In table view that row is
            ' still shown, because the _Visible rule tests only for 0.
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Label As String
        Get
            Dim strResult As String = ""
            ' As with the other labels, a user-defined label wins, and otherwise the translation
            ' keyed by the bare column name is used.
            If UserGetLabelDsc("ContactID_ContactCategory", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Visible As Boolean
        Get
            ' Hide and Show from user code override the category rule below, as they do for every
            ' other field.
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.TableView Then
                        'Null Check
                        If Me.ContactID_ContactCategory = Nothing Then
                            ' Comparing an Integer with Nothing compares it with 0. Only category
                            ' 0, which also covers a missing linked contact, is hidden in table
                            ' view.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside table view a category of 0 is shown, and its formatted text is
                        ' None.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
