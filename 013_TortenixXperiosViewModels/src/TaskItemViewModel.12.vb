' Exposes read-only data about the task's assigned contact, taken from the looked-up contact view
' model `AssignedToContactID_ContactLK`, for display, along with the way the task item is loaded.
' Most fields come as a value property, a `_Label` property and a `_Visible` property;
' `UserArchive` has only a `_Visible` property here. Each value getter returns a fixed placeholder
' when `Bootstrapper.IsDesignMode` is set, returns a default when no contact is looked up, and
' otherwise returns the contact's own member. Labels ask `UserGetLabelDsc` for an override before
' falling back to `XperiosLanguage`. Visibility asks `UserCodeCheckVisibility` first and only
' consults `ViewMode` when that returns `Notspecified`. `EnsureItemLoadedAsync` avoids a load
' while `ItemModel` is already set, and otherwise goes through `GetItemAsync`, which passes
' `TaskItem` on.
Option Strict On
Option Explicit On
Option Infer On

Imports Tortenix.Xperios.Core
Imports System.Threading.Tasks
Imports System.ComponentModel
Imports Tortenix.Xperios.Models

Partial Public Class TaskItemViewModel


#Region "Contact Code/Name"
#Region "AssignedToContactID_UserArchive"

#Region "LookupProperty UserArchive"


    ''' <summary>
    ''' Visibility for `UserArchive`: `Hide` gives False, `Show` gives True, `Notspecified` gives
    ''' True in every view mode, and any other enum value gives False. No value or label property
    ''' for this field appears alongside it here, so the result does not depend on contact data.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_UserArchive_Visible As Boolean
        Get
            ' The key passed is the field name with the `AssignedToContactID_` prefix, so a
            ' visibility setting for this lookup field is separate from one keyed by the bare
            ' field name.
            Select Case UserCodeCheckVisibility("AssignedToContactID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches of this inner select return True, so for the archive flags the
                    ' view mode never changes the outcome; unlike the lookup-table fields further
                    ' down, a False flag is not hidden in list view.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Reached for any `CheckVisibilityEnum` value other than the three handled above,
                ' and hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "AssignedToContactID_DebtorArchive"

#Region "LookupProperty DebtorArchive"

    ''' <summary>
    ''' Archive flag copied from the looked-up contact. In design mode it returns False before
    ''' `AssignedToContactID_ContactLK` is read at all.
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property AssignedToContactID_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' The lookup property is read once into a local, so the null test and the member read
            ' below use the same object and the lookup getter runs only once per call.
            Dim c As LKContactViewModel = AssignedToContactID_ContactLK
            If c Is Nothing Then
                ' With no contact looked up the result is False, which a caller cannot tell apart
                ' from a contact whose `DebtorArchive` is False.
                Return False
            End If
            Return c.DebtorArchive
        End Get
    End Property

    ''' <summary>
    ''' If `UserGetLabelDsc` returns True, `s` is returned as the call left it; the empty string it
    ''' starts as is only returned if the call reports success without setting it. Otherwise the
    ''' language string keyed by the bare field name `DebtorArchive` is used, with "Debtor Archive"
    ''' as its default text.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_DebtorArchive_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AssignedToContactID_DebtorArchive", s) Then
                s = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Same decision table as the other archive flags: only a `Hide` result, or an enum value
    ''' outside the three handled, hides the field, whatever the flag's value or the view mode.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_DebtorArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#End Region

#Region "AssignedToContactID_SchoolArchive"

#Region "LookupProperty SchoolArchive"

    ''' <summary>
    ''' Same getter shape as `DebtorArchive`: False in design mode, False with no looked-up contact,
    ''' else the contact's `SchoolArchive`.
    ''' </summary>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property AssignedToContactID_SchoolArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKContactViewModel = AssignedToContactID_ContactLK
            If c Is Nothing Then
                Return False
            End If
            Return c.SchoolArchive
        End Get
    End Property

    ''' <summary>
    ''' User label override under `AssignedToContactID_SchoolArchive` first, then the language
    ''' string `SchoolArchive` with default "School Archive".
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_SchoolArchive_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AssignedToContactID_SchoolArchive", s) Then
                s = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Shown for `Show` and `Notspecified` in any view mode; hidden for `Hide` or any other enum
    ''' value.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_SchoolArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#End Region

#Region "AssignedToContactID_CentreArchive"

#Region "LookupProperty CentreArchive"

    ''' <summary>
    ''' Returns the contact's `CentreArchive`, or False in design mode or when
    ''' `AssignedToContactID_ContactLK` is Nothing.
    ''' </summary>
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property AssignedToContactID_CentreArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKContactViewModel = AssignedToContactID_ContactLK
            If c Is Nothing Then
                Return False
            End If
            Return c.CentreArchive
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key `CentreArchive` ("Centre Archive") only when
    ''' `UserGetLabelDsc` reports no label for the prefixed key.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_CentreArchive_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AssignedToContactID_CentreArchive", s) Then
                s = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' View mode is read only in the `Notspecified` branch, and both of its cases return True.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_CentreArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#End Region

#Region "AssignedToContactID_TeacherArchive"

#Region "LookupProperty TeacherArchive"

    ''' <summary>
    ''' Returns the contact's `TeacherArchive`, or False in design mode or with no looked-up
    ''' contact.
    ''' </summary>
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property AssignedToContactID_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKContactViewModel = AssignedToContactID_ContactLK
            If c Is Nothing Then
                Return False
            End If
            Return c.TeacherArchive
        End Get
    End Property

    ''' <summary>
    ''' Label lookup order: the user override for the prefixed key, then the language string
    ''' `TeacherArchive` with default "Teacher Archive".
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_TeacherArchive_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AssignedToContactID_TeacherArchive", s) Then
                s = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility ignores the flag's value; a False `TeacherArchive` still shows in list view
    ''' unless user code hides it.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_TeacherArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#End Region

#Region "AssignedToContactID_BookerArchive"

#Region "LookupProperty BookerArchive"

    ''' <summary>
    ''' Returns the contact's `BookerArchive`, or False in design mode or when no contact is looked
    ''' up.
    ''' </summary>
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property AssignedToContactID_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKContactViewModel = AssignedToContactID_ContactLK
            If c Is Nothing Then
                Return False
            End If
            Return c.BookerArchive
        End Get
    End Property

    ''' <summary>
    ''' User override first, then the language string `BookerArchive` with default "Booker Archive".
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_BookerArchive_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AssignedToContactID_BookerArchive", s) Then
                s = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Only `Hide`, or an enum value outside the three handled, makes this False.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_BookerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#End Region

#Region "AssignedToContactID_PupilArchive"

#Region "LookupProperty PupilArchive"

    ''' <summary>
    ''' Returns the contact's `PupilArchive`, or False in design mode or with no looked-up contact.
    ''' </summary>
    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property AssignedToContactID_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKContactViewModel = AssignedToContactID_ContactLK
            If c Is Nothing Then
                Return False
            End If
            Return c.PupilArchive
        End Get
    End Property

    ''' <summary>
    ''' User override for `AssignedToContactID_PupilArchive`, else the language string
    ''' `PupilArchive` ("Pupil Archive").
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_PupilArchive_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AssignedToContactID_PupilArchive", s) Then
                s = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Same table as the other archive flags; `ViewMode` has no effect on the result.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_PupilArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#End Region

#Region "AssignedToContactID_RepairerArchive"

#Region "LookupProperty RepairerArchive"

    ''' <summary>
    ''' Returns the contact's `RepairerArchive`, or False in design mode or when the lookup is
    ''' Nothing.
    ''' </summary>
    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property AssignedToContactID_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKContactViewModel = AssignedToContactID_ContactLK
            If c Is Nothing Then
                Return False
            End If
            Return c.RepairerArchive
        End Get
    End Property

    ''' <summary>
    ''' User override first, else the language string `RepairerArchive` with default "Repairer
    ''' Archive".
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_RepairerArchive_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AssignedToContactID_RepairerArchive", s) Then
                s = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Shown unless user code returns `Hide` or a value outside the three handled.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_RepairerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#End Region

#Region "AssignedToContactID_CustomerArchive"

#Region "LookupProperty CustomerArchive"

    ''' <summary>
    ''' Returns the contact's `CustomerArchive`, or False in design mode or with no looked-up
    ''' contact.
    ''' </summary>
    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property AssignedToContactID_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKContactViewModel = AssignedToContactID_ContactLK
            If c Is Nothing Then
                Return False
            End If
            Return c.CustomerArchive
        End Get
    End Property

    ''' <summary>
    ''' User override first, else the language string `CustomerArchive` with default "Customer
    ''' Archive".
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_CustomerArchive_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AssignedToContactID_CustomerArchive", s) Then
                s = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Last archive flag; the same visibility rules as the seven before it.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_CustomerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#End Region

#End Region

#Region "Contact-LookupTable"
#Region "AssignedToContactID_AccountNo"

    ''' <summary>
    ''' Account number of the looked-up contact; the attribute records a maximum length of 30.
    ''' Design mode returns the literal placeholder "(AccountNo Value)", and a missing contact
    ''' returns Nothing.
    ''' </summary>
    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property AssignedToContactID_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AccountNo Value)"
            End If
            Dim c As LKContactViewModel = AssignedToContactID_ContactLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.AccountNo
        End Get
    End Property

    ''' <summary>
    ''' User override for the prefixed key, else the language string `AccountNo` with default
    ''' "Account No".
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_AccountNo_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AssignedToContactID_AccountNo", s) Then
                s = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Unlike the archive flags, this field is hidden in list view when it has no value. It is
    ''' still shown in other view modes, and user code can override both cases.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Calls the value getter above. In Visual Basic, comparing Nothing
                            ' with "" using `=` gives True, so both a missing contact and an empty
                            ' account number hide the field. In design mode the placeholder text
                            ' is non-empty, so the field is shown.
                            If AssignedToContactID_AccountNo = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "AssignedToContactID_CustomerNo"

    ''' <summary>
    ''' Customer number of the looked-up contact. Design mode returns 1 and a missing contact
    ''' returns 0, so callers cannot tell "no contact" from a contact whose number is 0.
    ''' </summary>
    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property AssignedToContactID_CustomerNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim c As LKContactViewModel = AssignedToContactID_ContactLK
            If c Is Nothing Then
                Return 0
            End If
            Return c.CustomerNo
        End Get
    End Property

    ''' <summary>
    ''' User override first, else the language string `CustomerNo` with default "Customer No".
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_CustomerNo_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AssignedToContactID_CustomerNo", s) Then
                s = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' In list view, visibility depends on the value: a customer number of 0 hides the field and
    ''' any other number shows it.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Example: with no contact looked up the getter gives 0, so the field
                            ' is hidden; a contact with number 42 is shown; in design mode the
                            ' getter gives 1, so the field is shown.
                            If AssignedToContactID_CustomerNo = 0 Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "AssignedToContactID_SchoolArea"

    ''' <summary>
    ''' Nullable Guid taken from the looked-up contact. The attribute names the table `tblSchool`.
    ''' Design mode returns a parsed, non-null Guid rather than Nothing, so the list-view null check
    ''' treats it as a value.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property AssignedToContactID_SchoolArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim c As LKContactViewModel = AssignedToContactID_ContactLK
            If c Is Nothing Then
                Return Nothing
            End If
            ' Passes the contact's nullable value through unchanged, so Nothing here can mean
            ' either no contact or a contact with no area set.
            Return c.SchoolArea
        End Get
    End Property

    ''' <summary>
    ''' User override first, else the language string `SchoolArea` with default "School Area".
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_SchoolArea_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AssignedToContactID_SchoolArea", s) Then
                s = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' In list view this is hidden only when the Guid is Nothing; every non-null Guid counts as
    ''' present.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_SchoolArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' `Is Nothing` on a `Guid?` tests HasValue, so a missing contact and
                            ' an unset area both hide the field here.
                            If AssignedToContactID_SchoolArea Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "AssignedToContactID_CentreArea"

    ''' <summary>
    ''' Same pattern as `SchoolArea`: a non-null Guid in design mode, Nothing with no contact, else
    ''' the contact's `CentreArea`.
    ''' </summary>
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property AssignedToContactID_CentreArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim c As LKContactViewModel = AssignedToContactID_ContactLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.CentreArea
        End Get
    End Property

    ''' <summary>
    ''' User override first, else the language string `CentreArea` with default "Centre Area".
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_CentreArea_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AssignedToContactID_CentreArea", s) Then
                s = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' In list view the field is hidden when `AssignedToContactID_CentreArea` has no value; in
    ''' other modes it is shown unless user code decides otherwise.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_CentreArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If AssignedToContactID_CentreArea Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "AssignedToContactID_TeacherArea"

    ''' <summary>
    ''' Same pattern as the other area fields, returning the contact's `TeacherArea`; the attribute
    ''' again names `tblSchool`.
    ''' </summary>
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property AssignedToContactID_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim c As LKContactViewModel = AssignedToContactID_ContactLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.TeacherArea
        End Get
    End Property

    ''' <summary>
    ''' User override first, else the language string `TeacherArea` with default "Teacher Area".
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_TeacherArea_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AssignedToContactID_TeacherArea", s) Then
                s = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' In list view the field is hidden only when the nullable Guid has no value.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_TeacherArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If AssignedToContactID_TeacherArea Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "AssignedToContactID_SchoolName"

    ''' <summary>
    ''' School name from the looked-up contact; the attribute records a maximum length of 100.
    ''' Design mode returns "(SchoolName Value)" and a missing contact returns Nothing.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property AssignedToContactID_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolName Value)"
            End If
            Dim c As LKContactViewModel = AssignedToContactID_ContactLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.SchoolName
        End Get
    End Property

    ''' <summary>
    ''' User override first, else the language string `SchoolName` with default "School Name".
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_SchoolName_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("AssignedToContactID_SchoolName", s) Then
                s = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Same rule as `AccountNo`: in list view an empty or missing name hides the field.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_SchoolName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' Nothing and "" compare equal under Visual Basic's `=`, so a contact
                            ' without a school name hides the field exactly as having no contact
                            ' does.
                            If AssignedToContactID_SchoolName = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region


    ''' <summary>
    ''' Loads the task item only when `ItemModel` is Nothing, so repeated calls make a load request
    ''' only while no model is held. The load path calls `GetItemAsync` with its default mask of 0,
    ''' so no dependants are requested through this route.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' The early return builds a new, empty `ServerReplyContext` rather than returning the
        ' reply from whatever load set `ItemModel`, so callers cannot read earlier reply details
        ' from it.
        If ItemModel IsNot Nothing Then Return New ServerReplyContext
        Return Await GetItemAsync()
    End Function

    ''' <summary>
    ''' Override that supplies this view model's `TaskItem` to the two-argument `GetItemAsync`
    ''' overload, passing the dependants mask through unchanged (0 when omitted), and awaits its
    ''' reply.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(TaskItem, IncludeDependantsMask)
    End Function

End Class
