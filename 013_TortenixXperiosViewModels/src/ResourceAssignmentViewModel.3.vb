' Exposes display-ready, read-only views of the contact linked to a resource assignment, each read
' through ContactID_ContactLK. For each field, a value property returns a design-mode sample or a
' type default when no lookup is loaded. Companion _Formatted, _Label and _Visible properties
' first ask the user-code hooks UserGetFormattedValue, UserGetLabelDsc and
' UserCodeCheckVisibility, and fall back to built-in text and rules only when a hook declines.
' Visibility follows one rule: Hide or Show from the hook wins. Notspecified shows the field,
' except that in Details view fields that can be empty are hidden when they are. The properties
' keep no state, so each read reflects whatever ContactID_ContactLK and ViewMode hold at that
' moment.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ResourceAssignmentViewModel
    Inherits ListModifyItemBaseViewModel
#Region "Columns"

#Region "Custom Concat Columns"


    ''' <summary>
    ''' Reads CreatedDate from the contact lookup. The VSEditor attribute tags the property with the
    ''' tblContact table and the CreatedDate column. This value feeds both the formatted text and
    ''' the visibility check below.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property ContactID_CreatedDate As Date
        Get
            ' In design mode the string literal is implicitly converted to a Date, so a sample
            ' date appears without any lookup being loaded.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' Returning Nothing from a non-nullable Date gives Date.MinValue. The Details-view
            ' visibility check later treats that value as empty.
            If ContactID_ContactLK Is Nothing Then Return Nothing
            Return ContactID_ContactLK.CreatedDate
        End Get
    End Property
#Region "Formatting options for ContactID_CreatedDate"
    Public ReadOnly Property ContactID_CreatedDate_Formatted() As String
        Get
            Dim s As String = ""
            ' UserGetFormattedValue can supply the display text through s. The built-in format
            ' applies only when the hook returns False.
            If UserGetFormattedValue("ContactID_CreatedDate", s) = False Then
                ' Formats as two-digit day, abbreviated month name and two-digit year under the
                ' current UI culture, so month abbreviations follow the user's language. A missing
                ' lookup still formats Date.MinValue here rather than returning empty text.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_CreatedDate)
            End If
            ' Reached only when the hook returned True, so s carries the hook's text.
            Return s
        End Get
    End Property
#End Region
    Public ReadOnly Property ContactID_CreatedDate_Label() As String
        Get
            Dim s As String = ""
            ' The hook is asked first. Otherwise the language table is queried with the key
            ' "CreatedDate", and "Created Date" is passed as the default text.
            If UserGetLabelDsc("ContactID_CreatedDate", s) = False Then
                Return XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_CreatedDate_Visible() As Boolean
        Get
            ' An explicit Hide or Show from user code overrides every view mode. Only Notspecified
            ' falls through to the built-in rules.
            Select Case UserCodeCheckVisibility("ContactID_CreatedDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewEnum.Details
                            ' In Details view, comparing with Nothing means comparing with
                            ' Date.MinValue. That is exactly what the getter returns when no
                            ' contact is loaded, so a missing contact hides the field.
                            If ContactID_CreatedDate = Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached when the hook returns a value other than the three handled cases, which
            ' hides the field.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Unlike CreatedDate this is nullable. A missing lookup or an unset date is represented as no
    ''' value rather than as Date.MinValue.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property ContactID_ActiveToDate As Date?
        Get
            ' The literal converts to Date and then widens to Date?, so design mode always has a
            ' value to show.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If ContactID_ContactLK Is Nothing Then Return New Date?
            Return ContactID_ContactLK.ActiveToDate
        End Get
    End Property
#Region "Formatting options for ContactID_ActiveToDate"
    Public ReadOnly Property ContactID_ActiveToDate_Formatted() As String
        Get
            Dim s As String = ""
            ' The nullable check sits inside the hook's fallback, so a hook may still supply text
            ' for an unset date.
            If UserGetFormattedValue("ContactID_ActiveToDate", s) = False Then
                ' With no date and no hook text, control falls to the final return of s. An unset
                ' ActiveToDate therefore never shows a formatted minimum date.
                If ContactID_ActiveToDate.HasValue Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ActiveToDate)
                End If
            End If
            Return s
        End Get
    End Property
#End Region
    Public ReadOnly Property ContactID_ActiveToDate_Label() As String
        Get
            Dim s As String = ""
            ' Same lookup order as the other labels: hook first, then the "ActiveToDate" language
            ' key with "Active To Date" as the default text.
            If UserGetLabelDsc("ContactID_ActiveToDate", s) = False Then
                Return XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_ActiveToDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ActiveToDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewEnum.Details
                            ' Details view hides the field only when the nullable has no value.
                            ' Every other view mode shows it regardless.
                            If ContactID_ActiveToDate.HasValue = False Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' ContactCategory is exposed as a raw Integer. Its meaning comes from
    ''' ContactModel.ContactCategoryEnum, which both the formatter and the visibility check compare
    ''' against.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property ContactID_ContactCategory As Integer
        Get
            ' Design mode and a missing lookup both yield 0, so they are indistinguishable from a
            ' stored 0.
            If Bootstrapper.IsDesignMode Then Return 0
            If ContactID_ContactLK Is Nothing Then Return 0
            Return ContactID_ContactLK.ContactCategory
        End Get
    End Property
#Region "Formatting options for ContactID_ContactCategory"
    Public ReadOnly Property ContactID_ContactCategory_Formatted() As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("ContactID_ContactCategory", s) = False Then
                ' Maps each listed category to its enum member name as fixed English text; it is
                ' not passed through XperiosLanguage. For example, the Pupil value formats as
                ' "Pupil" and the Booker value as "Booker".
                Select Case ContactID_ContactCategory
                    Case ContactModel.ContactCategoryEnum.None
                        Return "None"
                    Case ContactModel.ContactCategoryEnum.User
                        Return "User"
                    Case ContactModel.ContactCategoryEnum.XperiosTeacher
                        Return "XperiosTeacher"
                    Case ContactModel.ContactCategoryEnum.Prospect
                        Return "Prospect"
                    Case ContactModel.ContactCategoryEnum.Centre
                        Return "Centre"
                    Case ContactModel.ContactCategoryEnum.Repairer
                        Return "Repairer"
                    Case ContactModel.ContactCategoryEnum.Debtor
                        Return "Debtor"
                    Case ContactModel.ContactCategoryEnum.ParentGuardian
                        Return "ParentGuardian"
                    Case ContactModel.ContactCategoryEnum.Teacher
                        Return "Teacher"
                    Case ContactModel.ContactCategoryEnum.XperiosCustomer
                        Return "XperiosCustomer"
                    Case ContactModel.ContactCategoryEnum.Creditor
                        Return "Creditor"
                    Case ContactModel.ContactCategoryEnum.Pupil
                        Return "Pupil"
                    Case ContactModel.ContactCategoryEnum.Booker
                        Return "Booker"
                    Case ContactModel.ContactCategoryEnum.School
                        Return "School"
                    Case ContactModel.ContactCategoryEnum.XperiosUser
                        Return "XperiosUser"
                End Select
                ' An Integer that matches none of the listed enum members formats as an empty
                ' string rather than as its number.
                Return ""
            End If
            Return s
        End Get
    End Property
#End Region
    Public ReadOnly Property ContactID_ContactCategory_Label() As String
        Get
            Dim s As String = ""
            ' The label key is the bare column name "ContactCategory", while the hook key carries
            ' the ContactID_ prefix.
            If UserGetLabelDsc("ContactID_ContactCategory", s) = False Then
                Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewEnum.Details
                            ' Details view hides the field only when the value equals the None
                            ' member. Any other Integer, including ones the formatter cannot name,
                            ' keeps it visible.
                            If ContactID_ContactCategory = ContactModel.ContactCategoryEnum.None Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Each per-category flag asks the hook under a key made by appending the category name, here
    ''' "ContactID_ContactCategory_None". These flags ignore ViewMode and the current category
    ''' value.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_None")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the option in every view mode. Only an explicit Hide
                    ' removes it.
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_User_Visible As Boolean
        Get
            ' Keyed "ContactID_ContactCategory_User", separate from the XperiosUser key further
            ' down, so the two can be hidden independently.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_User")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            ' The XperiosTeacher key is distinct from the Teacher key, so hiding one leaves the
            ' other as decided by its own hook call.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosTeacher")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Prospect_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Prospect")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Centre_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Centre")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Repairer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Repairer")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Debtor_Visible As Boolean
        Get
            ' Debtor follows the same rule: shown unless the hook returns Hide or an unhandled
            ' value.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Debtor")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_ParentGuardian")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Teacher_Visible As Boolean
        Get
            ' Separate from XperiosTeacher; each category name makes its own hook key.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Teacher")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            ' XperiosCustomer has its own key, so it can be hidden independently of the
            ' XperiosUser option.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosCustomer")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Creditor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Creditor")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Pupil_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Pupil")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Booker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_School_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_School")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ContactID_ContactCategory_XperiosUser_Visible As Boolean
        Get
            ' Every category member mapped by the formatter has a matching flag keyed by the same
            ' member name.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosUser")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' As in every visibility property here, a hook result other than Hide, Show or
            ' Notspecified hides the option.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Notes text, tagged with MaxLength 10000 alongside its table and column. A missing lookup
    ''' returns Nothing rather than an empty string.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property ContactID_Notes As String
        Get
            ' Design mode shows a fixed placeholder so layouts have visible text to size against.
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            If ContactID_ContactLK Is Nothing Then Return Nothing
            Return ContactID_ContactLK.Notes
        End Get
    End Property
    Public ReadOnly Property ContactID_Notes_Label() As String
        Get
            Dim s As String = ""
            ' There is no _Formatted property for Notes; the raw string is the value that is
            ' displayed.
            If UserGetLabelDsc("ContactID_Notes", s) = False Then
                Return XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_Notes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Notes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewEnum.Details
                            ' VB's string = operator treats Nothing and "" as equal, so Details
                            ' view hides notes that are null as well as empty. Whitespace-only
                            ' notes still count as present and stay visible.
                            If ContactID_Notes = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid. A missing lookup returns a Guid? with no value, which the visibility check
    ''' below treats as empty.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ContactID_ZendevioContactID As Guid?
        Get
            ' The parsed placeholder is a non-null Guid, so HasValue is True and the field stays
            ' visible in Details view at design time.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ContactID_ContactLK Is Nothing Then Return New Guid?
            Return ContactID_ContactLK.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property ContactID_ZendevioContactID_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ContactID_ZendevioContactID", s) = False Then
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ZendevioContactID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewEnum.Details
                            ' Only HasValue decides visibility here, not the contents of the Guid.
                            If ContactID_ZendevioContactID.HasValue = False Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property ContactID_BusinessType As Guid?
        Get
            ' This is the same placeholder as ZendevioContactID. The field therefore always has a
            ' value in design mode.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ContactID_ContactLK Is Nothing Then Return New Guid?
            ' A null BusinessType on the contact flows through unchanged and is hidden in Details
            ' view by the check below.
            Return ContactID_ContactLK.BusinessType
        End Get
    End Property
    Public ReadOnly Property ContactID_BusinessType_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ContactID_BusinessType", s) = False Then
                Return XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_BusinessType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BusinessType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewEnum.Details
                            ' Same nullable rule as ZendevioContactID: no value hides the field,
                            ' but only in Details view.
                            If ContactID_BusinessType.HasValue = False Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Longitude as a Single. Design mode returns 1, so a non-zero number shows in the designer.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property ContactID_Longitude As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Nothing converts to 0 for a Single, so a missing lookup reads the same as a stored
            ' longitude of 0.
            If ContactID_ContactLK Is Nothing Then Return Nothing
            Return ContactID_ContactLK.Longitude
        End Get
    End Property
#Region "Formatting options for ContactID_Longitude"
    Public ReadOnly Property ContactID_Longitude_Formatted() As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("ContactID_Longitude", s) = False Then
                ' No format provider is passed, so String.Format uses the thread's current
                ' culture, not the UI culture the dates use. For example, 1.5 renders as "1,5"
                ' under a culture with a comma decimal separator.
                Return String.Format("{0}", ContactID_Longitude)
            End If
            Return s
        End Get
    End Property
#End Region
    Public ReadOnly Property ContactID_Longitude_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ContactID_Longitude", s) = False Then
                Return XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_Longitude_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Longitude")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewEnum.Details
                            ' Nothing here is 0, so in Details view a longitude of exactly 0 is
                            ' hidden exactly as a missing contact would be.
                            If ContactID_Longitude = Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Latitude mirrors Longitude, with the same design-mode value of 1 and the same 0 for a
    ''' missing lookup.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property ContactID_Latitude As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ContactID_ContactLK Is Nothing Then Return Nothing
            Return ContactID_ContactLK.Latitude
        End Get
    End Property
#Region "Formatting options for ContactID_Latitude"
    Public ReadOnly Property ContactID_Latitude_Formatted() As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("ContactID_Latitude", s) = False Then
                ' Uses the same culture-dependent formatting as Longitude, so both coordinates
                ' share a decimal separator.
                Return String.Format("{0}", ContactID_Latitude)
            End If
            Return s
        End Get
    End Property
#End Region
    Public ReadOnly Property ContactID_Latitude_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ContactID_Latitude", s) = False Then
                Return XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_Latitude_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Latitude")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewEnum.Details
                            ' As with Longitude, a latitude of exactly 0 counts as empty in
                            ' Details view.
                            If ContactID_Latitude = Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' A plain Boolean, so it always has a value and needs no empty check for visibility.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ContactID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Nothing converts to False, so with no contact loaded the field reads as
            ' communication not blocked.
            If ContactID_ContactLK Is Nothing Then Return Nothing
            Return ContactID_ContactLK.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property ContactID_BlockAllCommunication_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ContactID_BlockAllCommunication", s) = False Then
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BlockAllCommunication")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' The lone Case Else matches every ViewMode, so Notspecified always shows this
                    ' field, including in Details view.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Tags text, tagged with MaxLength 4000. A missing lookup returns Nothing.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ContactID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            If ContactID_ContactLK Is Nothing Then Return Nothing
            Return ContactID_ContactLK.Tags
        End Get
    End Property
    Public ReadOnly Property ContactID_Tags_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ContactID_Tags", s) = False Then
                Return XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Tags")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewEnum.Details
                            ' The same Nothing-equals-empty comparison as Notes applies, so null
                            ' and empty tags are both hidden in Details view.
                            If ContactID_Tags = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Archive has label and visibility properties only, keyed "ContactID_Archive".
    ''' </summary>
    Public ReadOnly Property ContactID_Archive_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ContactID_Archive", s) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' With Notspecified, Archive is shown in every view mode, because the only
                    ' branch is Case Else.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Nullable like ActiveToDate, so an unset anonymisation date is represented as no value.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property ContactID_AnonymisedDate As Date?
        Get
            ' Design mode converts the literal to a Date, so the field always shows a sample
            ' there.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If ContactID_ContactLK Is Nothing Then Return New Date?
            Return ContactID_ContactLK.AnonymisedDate
        End Get
    End Property
#Region "Formatting options for ContactID_AnonymisedDate"
    Public ReadOnly Property ContactID_AnonymisedDate_Formatted() As String
        Get
            Dim s As String = ""
            If UserGetFormattedValue("ContactID_AnonymisedDate", s) = False Then
                ' Only a present date is formatted. Otherwise s is returned, as with ActiveToDate.
                If ContactID_AnonymisedDate.HasValue Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_AnonymisedDate)
                End If
            End If
            Return s
        End Get
    End Property
#End Region
    Public ReadOnly Property ContactID_AnonymisedDate_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ContactID_AnonymisedDate", s) = False Then
                Return XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_AnonymisedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AnonymisedDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.ViewEnum.Details
                            ' Details view hides the field when the contact has no anonymisation
                            ' date; other views show it.
                            If ContactID_AnonymisedDate.HasValue = False Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Unlike the tblContact-backed properties above, the VSEditor attribute here passes an empty
    ''' table name. The value still comes from ContactID_ContactLK.
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property ContactID_UserArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Nothing converts to False, so no contact reads as not archived.
            If ContactID_ContactLK Is Nothing Then Return Nothing
            Return ContactID_ContactLK.UserArchive
        End Get
    End Property
    Public ReadOnly Property ContactID_UserArchive_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ContactID_UserArchive", s) = False Then
                Return XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_UserArchive_Visible() As Boolean
        Get
            ' The visibility key matches the property name, "ContactID_UserArchive", following the
            ' same convention as every other field.
            Select Case UserCodeCheckVisibility("ContactID_UserArchive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Booleans have no empty state, so Notspecified shows the field in every view
                    ' mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Same empty-table VSEditor tagging as UserArchive, with the value read from the contact
    ''' lookup.
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property ContactID_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' With no contact loaded the value is False, not an error.
            If ContactID_ContactLK Is Nothing Then Return Nothing
            Return ContactID_ContactLK.DebtorArchive
        End Get
    End Property
    Public ReadOnly Property ContactID_DebtorArchive_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("ContactID_DebtorArchive", s) = False Then
                Return XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property ContactID_DebtorArchive_Visible() As Boolean
        Get
            ' Same Hide, Show and Notspecified handling as UserArchive; any other hook result
            ' hides the field.
            Select Case UserCodeCheckVisibility("ContactID_DebtorArchive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Same shape as the other archive flags: empty table name in the attribute, value from
    ''' ContactID_ContactLK.
    ''' </summary>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property ContactID_SchoolArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing lookup returns False through the Nothing-to-Boolean conversion.
            If ContactID_ContactLK Is Nothing Then Return Nothing
            Return ContactID_ContactLK.SchoolArchive
        End Get
    End Property
    Public ReadOnly Property ContactID_SchoolArchive_Label() As String
        Get
            Dim s As String = ""
            ' The hook is asked under "ContactID_SchoolArchive" before the "SchoolArchive"
            ' language key, with "School Archive" as the default text.
            If UserGetLabelDsc("ContactID_SchoolArchive", s) = False Then
                Return XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return s
        End Get
    End Property

#End Region
#End Region

End Class
