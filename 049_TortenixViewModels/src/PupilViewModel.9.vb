' Adds to PupilViewModel read-only properties that expose fields of the object returned by
' Contact2ID_ContactLK, so a view can show them without holding that object itself. Most fields
' come as a group of three properties: a value getter, a _Label getter and a _Visible getter. Each
' value getter reads Contact2ID_ContactLK once and returns the matching member, or an empty result
' when nothing is there. Label getters try the UserGetLabelDsc hook before falling back to
' GetTextString. Visible getters ask UserCodeCheckVisibility first and, for Auto, combine ViewMode
' with the field's current value. Nothing is cached or stored here, so every read recomputes from
' the current record and view mode.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class PupilViewModel
    Inherits RecordCardBaseViewModel(Of PupilModel)
    Implements IContactTypeViewModel

#Region "Autocode "
    ' <Autocode>

#Region "Contact2ID_DisplayName"

    ''' <summary>
    ''' Unlike most other fields in this region, DisplayName has no _Label or _Visible companion, so
    ''' a view that shows it has to supply its own caption and visibility.
    ''' </summary>
    Public ReadOnly Property Contact2ID_DisplayName As String
        Get
            ' Bootstrapper.isDesignMode is checked before Contact2ID_ContactLK is touched. In a
            ' designer this returns fixed placeholder text instead of reading record data.
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Contact2ID_ContactLK is read once into lk, so the null test and the member read
            ' below use the same object even if the property would return a different one on a
            ' second read.
            Dim lk = Contact2ID_ContactLK
            ' When there is no object, Nothing is returned rather than an empty string. A binding
            ' then shows a blank value, and VB string comparison with "" still treats it as empty.
            If lk Is Nothing Then Return Nothing
            Return lk.DisplayName
        End Get
    End Property

#End Region
#Region "Contact2ID_ContactName"

    ''' <summary>
    ''' The attribute carries the table name, column name and a maximum length of 100. The getter
    ''' does not check or trim length, so it returns whatever ContactName holds.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Contact2ID_ContactName As String
        Get
            ' The placeholder is non-empty, so in a designer the matching _Visible getter in Auto
            ' read-only mode shows the field.
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(ContactName Value)"
            Dim lk = Contact2ID_ContactLK
            If lk Is Nothing Then Return Nothing
            ' The string is passed through unchanged. Whitespace-only text counts as populated for
            ' the Auto visibility test further down.
            Return lk.ContactName
        End Get
    End Property

    ''' <summary>
    ''' Label resolution has two steps. A per-field hook keyed by the full property name comes
    ''' first, then a text lookup keyed by the bare column name with an English default.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ContactName_Label As String
        Get
            ' lbl starts as "". If UserGetLabelDsc returns True but leaves lbl untouched, the
            ' label comes out empty and does not fall back to the default.
            Dim lbl As String = ""
            ' Whatever lbl holds after this call is used only when the call returns True. A False
            ' result sends control to GetTextString.
            If Not UserGetLabelDsc("Contact2ID_ContactName", lbl) Then
                ' The fallback key drops the "Contact2ID_" prefix. A text entry for "ContactName"
                ' is therefore shared with any other property that asks for that same key, and
                ' "Contact Name" is the default text.
                lbl = GetTextString("ContactName", "Contact Name")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Visibility is worked out on every read, and nothing here raises a change notification. A
    ''' view only sees a new value when it re-reads this property.
    ''' </summary>
    Public ReadOnly Property Contact2ID_ContactName_Visible As Boolean
        Get
            ' UserCodeCheckVisibility receives the same full property name that the label hook
            ' uses, so one key identifies the field to both hooks.
            Select Case UserCodeCheckVisibility("Contact2ID_ContactName")
                ' An explicit False_ from the hook hides the field in every view mode. It takes
                ' precedence over the value check below.
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                ' An explicit True_ shows the field even in read-only mode when the value is
                ' empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                ' Auto hands the decision to the record's state: ViewMode and, in read-only mode,
                ' whether the field holds text.
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Only ViewModeEnum.ReadOnly takes the value test. Every other view mode falls
                    ' to the Else branch and shows the field for data entry.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_ContactName = "") Then
                            ' VB's "=" on strings treats Nothing as equal to "". So in Auto
                            ' read-only mode, both an empty ContactName and a missing
                            ' Contact2ID_ContactLK object hide the field.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            ' Reached only when the hook returns a value that none of the three Case branches
            ' matches. That field is then hidden.
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_Individual"

    ''' <summary>
    ''' The attribute gives no MaxLength here, which fits the Boolean type of the Individual field.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Contact2ID_Individual As Boolean
        Get
            ' The design-mode result is False rather than placeholder text, because the property
            ' is Boolean.
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return False
            Dim lk = Contact2ID_ContactLK
            ' A missing Contact2ID_ContactLK object also yields False, so callers cannot tell "no
            ' contact" apart from a contact whose Individual flag is False.
            If lk Is Nothing Then Return False
            Return lk.Individual
        End Get
    End Property

    ''' <summary>
    ''' Follows the same two-step label resolution as the string fields. Here the hook key and the
    ''' fallback key differ only by the "Contact2ID_" prefix, and the default text is "Individual".
    ''' </summary>
    Public ReadOnly Property Contact2ID_Individual_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_Individual", lbl) Then
                lbl = GetTextString("Individual", "Individual")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Unlike the string fields, this property has no emptiness test. A False value is still a
    ''' value worth showing.
    ''' </summary>
    Public ReadOnly Property Contact2ID_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Both branches of this If return True. So under Auto the field is shown in
                    ' read-only and data-entry modes alike, and only False_ or an unmatched hook
                    ' value hides it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            ' Reached only for hook values outside the three cases above.
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_Title"

    ''' <summary>
    ''' The attribute gives Title a maximum length of 10, the shortest among the name fields in this
    ''' region.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Contact2ID_Title As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(Title Value)"
            Dim lk = Contact2ID_ContactLK
            ' With no Contact2ID_ContactLK object, Title is Nothing. The _Visible getter below
            ' then hides it in Auto read-only mode.
            If lk Is Nothing Then Return Nothing
            Return lk.Title
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Title_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_Title", lbl) Then
                ' Here the key and the default text are both "Title". A missing text entry
                ' therefore still yields a readable label.
                lbl = GetTextString("Title", "Title")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Title_Visible As Boolean
        Get
            ' Example: a hook result of Auto with ViewMode ReadOnly and a Title of "Mr" gives
            ' True, while a Title of "" gives False.
            Select Case UserCodeCheckVisibility("Contact2ID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_Title = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            ' Falling through to here hides Title for any hook result not listed in the Case
            ' branches.
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_FirstName"

    ''' <summary>
    ''' FirstName, MiddleName and LastName each carry a maximum length of 30 in their attributes.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Contact2ID_FirstName As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            Dim lk = Contact2ID_ContactLK
            ' A missing Contact2ID_ContactLK object gives Nothing, which the Auto read-only test
            ' treats like an empty first name.
            If lk Is Nothing Then Return Nothing
            Return lk.FirstName
        End Get
    End Property

    Public ReadOnly Property Contact2ID_FirstName_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_FirstName", lbl) Then
                ' Example: if UserGetLabelDsc("Contact2ID_FirstName", lbl) returns False, the
                ' label becomes the text for "FirstName", or "First Name" when that text has no
                ' entry.
                lbl = GetTextString("FirstName", "First Name")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Contact2ID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' In any mode other than ReadOnly, Auto shows the field even when FirstName is
                    ' empty, so a blank field is still available for data entry.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_FirstName = "") Then
                            ' Example: in ReadOnly mode with FirstName equal to "", Auto returns
                            ' False and the field is hidden.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_MiddleName"

    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property Contact2ID_MiddleName As String
        Get
            ' Each design-mode placeholder is the column name followed by " Value" in parentheses.
            ' This makes every bound field recognisable in a designer.
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(MiddleName Value)"
            Dim lk = Contact2ID_ContactLK
            If lk Is Nothing Then Return Nothing
            ' The middle name is returned as stored. No trimming happens, so a single space counts
            ' as populated for visibility.
            Return lk.MiddleName
        End Get
    End Property

    Public ReadOnly Property Contact2ID_MiddleName_Label As String
        Get
            Dim lbl As String = ""
            ' A True result from the hook wins even when it leaves lbl as "". A blank label is
            ' therefore a possible, deliberate outcome.
            If Not UserGetLabelDsc("Contact2ID_MiddleName", lbl) Then
                lbl = GetTextString("MiddleName", "Middle Name")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Contact2ID_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_MiddleName = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            ' This final Return False covers hook results that match none of the three cases.
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_LastName"

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Contact2ID_LastName As String
        Get
            ' This design-mode check is separate from the one in the _Visible getter's value test.
            ' Both paths return the same placeholder, so the field counts as populated in a
            ' designer.
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(LastName Value)"
            Dim lk = Contact2ID_ContactLK
            If lk Is Nothing Then Return Nothing
            ' Returned directly from lk. The null check above it prevents a NullReferenceException
            ' when Contact2ID_ContactLK yields Nothing.
            Return lk.LastName
        End Get
    End Property

    Public ReadOnly Property Contact2ID_LastName_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_LastName", lbl) Then
                ' The key "LastName" and the default "Last Name" follow the same pattern as
                ' FirstName, splitting the column name into words.
                lbl = GetTextString("LastName", "Last Name")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Contact2ID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_LastName = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_KnownAs"

    ''' <summary>
    ''' KnownAs has a maximum length of 100, the same as ContactName and the email fields.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property Contact2ID_KnownAs As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(KnownAs Value)"
            Dim lk = Contact2ID_ContactLK
            If lk Is Nothing Then Return Nothing
            ' Passed through without trimming or defaulting to another name field. An empty
            ' KnownAs stays empty.
            Return lk.KnownAs
        End Get
    End Property

    Public ReadOnly Property Contact2ID_KnownAs_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_KnownAs", lbl) Then
                ' The default text "Known As" is used only when both the hook and the text lookup
                ' for "KnownAs" give nothing.
                lbl = GetTextString("KnownAs", "Known As")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Contact2ID_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_KnownAs = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_Email"

    ''' <summary>
    ''' Email and WorkEmail both carry a maximum length of 100.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Contact2ID_Email As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(Email Value)"
            Dim lk = Contact2ID_ContactLK
            If lk Is Nothing Then Return Nothing
            ' No format check is made on the email text. Any string held by lk.Email is returned
            ' as is.
            Return lk.Email
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Email_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_Email", lbl) Then
                ' Here the fallback key and the default text are both "Email".
                lbl = GetTextString("Email", "Email")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_Email = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_WorkEmail"

    ''' <summary>
    ''' WorkEmail reads a separate member from Email, so each field's visibility is judged on its
    ''' own value.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Contact2ID_WorkEmail As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(WorkEmail Value)"
            Dim lk = Contact2ID_ContactLK
            If lk Is Nothing Then Return Nothing
            ' Nothing is returned when no Contact2ID_ContactLK object exists, matching the other
            ' string getters.
            Return lk.WorkEmail
        End Get
    End Property

    Public ReadOnly Property Contact2ID_WorkEmail_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_WorkEmail", lbl) Then
                ' Example fallback: the key "WorkEmail" with the default "Work Email".
                lbl = GetTextString("WorkEmail", "Work Email")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Contact2ID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_WorkEmail = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_WebSiteURL"

    ''' <summary>
    ''' WebSiteURL allows 256 characters, the longest maximum length in this region.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property Contact2ID_WebSiteURL As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(WebSiteURL Value)"
            Dim lk = Contact2ID_ContactLK
            If lk Is Nothing Then Return Nothing
            ' The text is returned as stored. Nothing here checks that it forms a valid URL.
            Return lk.WebSiteURL
        End Get
    End Property

    Public ReadOnly Property Contact2ID_WebSiteURL_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_WebSiteURL", lbl) Then
                ' The default "Web Site URL" splits the column name into three words.
                lbl = GetTextString("WebSiteURL", "Web Site URL")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Contact2ID_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_WebSiteURL = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_LandLine1"

    ''' <summary>
    ''' LandLine1, LandLine2, Mobile1 and Mobile2 each carry a maximum length of 20.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Contact2ID_LandLine1 As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(LandLine1 Value)"
            Dim lk = Contact2ID_ContactLK
            If lk Is Nothing Then Return Nothing
            ' The phone number is returned as text, with no reformatting or digit check.
            Return lk.LandLine1
        End Get
    End Property

    Public ReadOnly Property Contact2ID_LandLine1_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_LandLine1", lbl) Then
                lbl = GetTextString("LandLine1", "Land Line 1")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Contact2ID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_LandLine1 = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_LandLine2"

    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property Contact2ID_LandLine2 As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(LandLine2 Value)"
            Dim lk = Contact2ID_ContactLK
            If lk Is Nothing Then Return Nothing
            ' LandLine2 is read from the same lk object as LandLine1 and follows the same null
            ' handling.
            Return lk.LandLine2
        End Get
    End Property

    Public ReadOnly Property Contact2ID_LandLine2_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_LandLine2", lbl) Then
                lbl = GetTextString("LandLine2", "Land Line 2")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Contact2ID_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_LandLine2 = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_Mobile1"

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Contact2ID_Mobile1 As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"
            Dim lk = Contact2ID_ContactLK
            If lk Is Nothing Then Return Nothing
            ' Returned unchanged from lk.Mobile1. Nothing is returned when there is no object.
            Return lk.Mobile1
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Mobile1_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_Mobile1", lbl) Then
                ' Example fallback: the key "Mobile1" with the default "Mobile 1".
                lbl = GetTextString("Mobile1", "Mobile 1")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_Mobile1 = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_Mobile2"

    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property Contact2ID_Mobile2 As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(Mobile2 Value)"
            Dim lk = Contact2ID_ContactLK
            If lk Is Nothing Then Return Nothing
            ' Mobile2 comes from its own member, so its visibility is independent of Mobile1.
            Return lk.Mobile2
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Mobile2_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_Mobile2", lbl) Then
                ' Example fallback: the key "Mobile2" with the default "Mobile 2".
                lbl = GetTextString("Mobile2", "Mobile 2")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Mobile2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_Mobile2 = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_AddressLine1"

    ''' <summary>
    ''' AddressLine1, AddressLine2, Town and County each carry a maximum length of 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Contact2ID_AddressLine1 As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"
            Dim lk = Contact2ID_ContactLK
            If lk Is Nothing Then Return Nothing
            ' The address line is returned as stored. Nothing here joins it with the other address
            ' parts.
            Return lk.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Contact2ID_AddressLine1_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_AddressLine1", lbl) Then
                lbl = GetTextString("AddressLine1", "Address Line 1")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Contact2ID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_AddressLine1 = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_AddressLine2"

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Contact2ID_AddressLine2 As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"
            Dim lk = Contact2ID_ContactLK
            If lk Is Nothing Then Return Nothing
            ' Nothing is returned when Contact2ID_ContactLK has no object, and the field is then
            ' hidden in Auto read-only mode.
            Return lk.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Contact2ID_AddressLine2_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_AddressLine2", lbl) Then
                lbl = GetTextString("AddressLine2", "Address Line 2")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Contact2ID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_AddressLine2 = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_Town"

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Contact2ID_Town As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(Town Value)"
            Dim lk = Contact2ID_ContactLK
            If lk Is Nothing Then Return Nothing
            ' Town is read from the same lk snapshot as the null check above it.
            Return lk.Town
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Town_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_Town", lbl) Then
                ' Here the key and the default text are both "Town".
                lbl = GetTextString("Town", "Town")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Contact2ID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_Town = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_County"

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Contact2ID_County As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(County Value)"
            Dim lk = Contact2ID_ContactLK
            If lk Is Nothing Then Return Nothing
            ' County is returned without any defaulting.
            Return lk.County
        End Get
    End Property

    Public ReadOnly Property Contact2ID_County_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_County", lbl) Then
                ' Here the key and the default text are both "County".
                lbl = GetTextString("County", "County")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Contact2ID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_County = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_PostCode"

    ''' <summary>
    ''' PostCode allows 10 characters, the same maximum length as Title.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Contact2ID_PostCode As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(PostCode Value)"
            Dim lk = Contact2ID_ContactLK
            If lk Is Nothing Then Return Nothing
            ' The post code is returned as stored, with no case or spacing normalisation.
            Return lk.PostCode
        End Get
    End Property

    Public ReadOnly Property Contact2ID_PostCode_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_PostCode", lbl) Then
                ' Example fallback: the key "PostCode" with the default "Post Code".
                lbl = GetTextString("PostCode", "Post Code")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Contact2ID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_PostCode = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_CountryCode"

    ''' <summary>
    ''' CountryCode has a maximum length of 3, the shortest in this region.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property Contact2ID_CountryCode As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return "(CountryCode Value)"
            Dim lk = Contact2ID_ContactLK
            If lk Is Nothing Then Return Nothing
            ' The code is returned as stored, with no case change or check against any list of
            ' codes.
            Return lk.CountryCode
        End Get
    End Property

    Public ReadOnly Property Contact2ID_CountryCode_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_CountryCode", lbl) Then
                ' Example fallback: the key "CountryCode" with the default "Country Code".
                lbl = GetTextString("CountryCode", "Country Code")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Contact2ID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact2ID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.False_
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True_
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' show field if populated else false
                        If (Contact2ID_CountryCode = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' show field on data entry
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region
#Region "Contact2ID_CreatedDate"

    ''' <summary>
    ''' CreatedDate is a Date value. It has a _Formatted companion for display, and this region
    ''' defines no _Visible getter for it.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property Contact2ID_CreatedDate As Date
        Get
            ' Design mode returns a fixed date parsed by CDate, so the _Formatted getter has a
            ' date to show in a designer.
            If Core.ViewModels.Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim lk = Contact2ID_ContactLK
            ' For a Date return type, Return Nothing yields the default Date value, the earliest
            ' value Date can hold. A missing Contact2ID_ContactLK object therefore shows up as
            ' that date, not as a blank.
            If lk Is Nothing Then Return Nothing
            Return lk.CreatedDate
        End Get
    End Property

    ''' <summary>
    ''' Formatting happens here rather than in the view, so a per-field hook can replace the text
    ''' before the standard format is applied.
    ''' </summary>
    Public ReadOnly Property Contact2ID_CreatedDate_Formatted As String
        Get
            ' s starts as "". A hook that returns True without filling s produces an empty
            ' formatted date.
            Dim s As String = ""
            ' When UserGetFormattedValue returns True, whatever s holds after the call is used.
            ' Otherwise the standard format below is applied.
            If Not UserGetFormattedValue("Contact2ID_CreatedDate", s) Then
                ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                ' year. The month name depends on CurrentUICulture, so the same date can read
                ' differently in other languages.
                s = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Contact2ID_CreatedDate)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Label resolution matches the other fields: the hook is keyed by "Contact2ID_CreatedDate",
    ''' then the text lookup uses "CreatedDate" with "Created Date" as the default.
    ''' </summary>
    Public ReadOnly Property Contact2ID_CreatedDate_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Contact2ID_CreatedDate", lbl) Then
                lbl = GetTextString("CreatedDate", "Created Date")
            End If
            Return lbl
        End Get
    End Property

#End Region

    ' </autocode>
#End Region

End Class
