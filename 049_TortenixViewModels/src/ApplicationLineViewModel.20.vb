' Gives an application line read-only access to the fields of the contact referenced by
' Contact1ID, using a cached contact lookup view model held in m_Contact1ID_ContactLK. Each
' contact field comes as a trio: a value property that reads through that lookup, a _Label
' property that prefers a user label and falls back to EnsembleViewModel.GetTextString, and a
' _Visible property driven by UserCodeCheckVisibility and ViewMode. Assigning a lookup writes its
' ID back into Contact1ID and raises a Modified flag, so the lookup and the ID stay paired. In
' design mode the value properties return placeholder text, so no lookup is read.
Imports Tortenix.DataProxy
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Zendevio.Models
Imports Zendevio.DataProxy

'Model View for mvApplicationLine
Partial Public Class ApplicationLineViewModel
Inherits  ListModifyItemBaseViewModel 'ApplicationLineViewModel

#Region "FieldID's properties"



#Region "ContactID related properties"

    ''' <summary>
    ''' Cached contact lookup for Contact1ID; the setter is the path that keeps Contact1ID and the
    ''' lookup's ID in step and records the change as an edit.
    ''' </summary>
    Public Property Contact1ID_ContactLK As LKContactViewModel
        Get
            ' With no Contact1ID the getter does nothing beyond returning the field, so a line
            ' without a contact yields whatever lookup is currently cached.
            If Me.Contact1ID.HasValue Then
                ' Re-check only when nothing is cached or the cached lookup's ID differs from
                ' Contact1ID, e.g. Contact1ID = 7 with a cached lookup whose ID is 5; a matching
                ' lookup is returned as is.
                If m_Contact1ID_ContactLK Is Nothing OrElse m_Contact1ID_ContactLK.ID <> Me.Contact1ID Then
                    Task.Run(Async Function()
                             End Function)
                End If
            End If
            ' The result is the field as it stands when the getter runs; the value properties
            ' below all read through here, so they see the same instance.
            Return m_Contact1ID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' The field is stored before the comparison so that Nothing also clears the cache; in
            ' that case the If below is skipped, leaving Contact1ID unchanged and nothing marked
            ' modified.
            m_Contact1ID_ContactLK = value
            ' Contact1ID is nullable: when it is Nothing, the <> comparison gives Nothing rather
            ' than True, so the OrElse Not HasValue term is what makes the first assignment count.
            ' Example: Contact1ID = Nothing, lookup ID = 12 gives Contact1ID = 12 and a Modified
            ' flag; with Contact1ID already 12 nothing changes and nothing is flagged.
            If m_Contact1ID_ContactLK IsNot Nothing AndAlso (Me.Contact1ID <> m_Contact1ID_ContactLK.ID OrElse Not Me.Contact1ID.HasValue) Then
                Me.Contact1ID = m_Contact1ID_ContactLK.ID
                ' An item attached to a collection reports the edit on ParentCollection.Modified;
                ' a detached item carries the flag itself.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display text of the linked contact, taken from the lookup's DisplayName; Nothing when no
    ''' lookup is cached.
    ''' </summary>
    Public ReadOnly Property Contact1ID_DisplayName As String
        Get
            ' Design mode returns a fixed placeholder so a designer can render the binding without
            ' a lookup.
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            ' The ?. operator turns a missing lookup into Nothing instead of a
            ' NullReferenceException.
            Return Me.Contact1ID_ContactLK?.DisplayName
        End Get

    End Property

    ''' <summary>
    ''' The VSEditor attribute links the property to the ContactName column of tblContact with a
    ''' MaxLength of 100; the property itself is read-only and only reflects the lookup.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Contact1ID_ContactName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ContactName Value)"
            End If
            ' Nothing when no lookup is cached, which the ShowIfNotBlank check below treats as
            ' blank.
            Return Me.Contact1ID_ContactLK?.ContactName
        End Get

    End Property
    ''' <summary>
    ''' Caption for ContactName: a user label from UserGetLabelDsc wins when that call reports True;
    ''' otherwise the text comes from GetTextString keyed "ContactName" with "Contact Name" as its
    ''' second argument.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactName_Label As String
        Get
            ' Starts empty, so if UserGetLabelDsc reports True without setting a value the caption
            ' is an empty string.
            Dim l_result As String = ""
            ' The key passed is the full property name "Contact1ID_ContactName", while the
            ' GetTextString key is the bare field name, so a user label can target this line's
            ' contact specifically.
            If Not Me.UserGetLabelDsc("Contact1ID_ContactName", l_result) Then
                l_result = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of ContactName: Hide and Show are absolute, ShowIfNotBlank depends on view mode
    ''' and the value, and any other result hides the field.
    ''' </summary>
    Public ReadOnly Property Contact1ID_ContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    ' Only the Form view applies the blank test; in every other view mode
                    ' ShowIfNotBlank shows the field even when it is empty.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        ' In VB, comparing a string with "" is also true for Nothing, so a contact
                        ' with no name and a line with no cached lookup both hide the field, e.g.
                        ' Contact1ID_ContactName = Nothing gives False here.
                        If Me.Contact1ID_ContactName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                ' Values outside the three handled members of CheckVisibilityEnum fall through
                ' here and hide the field.
                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Individual flag from tblContact; a Boolean editor column with no MaxLength.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Contact1ID_Individual As Boolean
        Get
            ' Design mode shows False rather than placeholder text because the property is
            ' Boolean.
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            ' ?. yields a nullable Boolean, and If(..., False) maps a missing lookup to False, so
            ' a line with no contact reads as not individual.
            Return If(Me.Contact1ID_ContactLK?.Individual, False)
        End Get

    End Property
    ''' <summary>
    ''' Caption for Individual, resolved like the other labels: user label first, then
    ''' GetTextString("Individual", "Individual").
    ''' </summary>
    Public ReadOnly Property Contact1ID_Individual_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_Individual", l_result) Then
                l_result = EnsembleViewModel.GetTextString("Individual", "Individual")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Individual flag, keyed "Contact1ID_Individual".
    ''' </summary>
    Public ReadOnly Property Contact1ID_Individual_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    ' A Boolean has no blank value, so both view-mode branches return True and
                    ' ShowIfNotBlank behaves like Show for this field.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        Return True
                    Else
                        Return True
                    End If


                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Title of the linked contact, limited to 10 characters by its VSEditor attribute.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Contact1ID_Title As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            End If
            ' Nothing when no lookup is cached.
            Return Me.Contact1ID_ContactLK?.Title
        End Get

    End Property
    ''' <summary>
    ''' Caption for Title: user label keyed "Contact1ID_Title", else GetTextString("Title",
    ''' "Title").
    ''' </summary>
    Public ReadOnly Property Contact1ID_Title_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_Title", l_result) Then
                l_result = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of Title; under ShowIfNotBlank in Form view an empty or missing title hides it.
    ''' </summary>
    Public ReadOnly Property Contact1ID_Title_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        ' Example: Form view, ShowIfNotBlank and Title = "" gives False; the same
                        ' state in another view mode gives True.
                        If Me.Contact1ID_Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' First name of the linked contact, editor MaxLength 30.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Contact1ID_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            End If
            Return Me.Contact1ID_ContactLK?.FirstName
        End Get

    End Property
    ''' <summary>
    ''' Caption for FirstName, falling back to GetTextString("FirstName", "First Name") when no user
    ''' label is reported.
    ''' </summary>
    Public ReadOnly Property Contact1ID_FirstName_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_FirstName", l_result) Then
                l_result = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of FirstName under the same Hide/Show/ShowIfNotBlank rules, keyed
    ''' "Contact1ID_FirstName".
    ''' </summary>
    Public ReadOnly Property Contact1ID_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        ' Nothing from a missing lookup counts as blank here too.
                        If Me.Contact1ID_FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Middle name of the linked contact, editor MaxLength 30.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property Contact1ID_MiddleName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(MiddleName Value)"
            End If
            Return Me.Contact1ID_ContactLK?.MiddleName
        End Get

    End Property
    ''' <summary>
    ''' Caption for MiddleName, falling back to GetTextString("MiddleName", "Middle Name").
    ''' </summary>
    Public ReadOnly Property Contact1ID_MiddleName_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_MiddleName", l_result) Then
                l_result = EnsembleViewModel.GetTextString("MiddleName", "Middle Name")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of MiddleName; in Form view a contact with no middle name hides the field under
    ''' ShowIfNotBlank.
    ''' </summary>
    Public ReadOnly Property Contact1ID_MiddleName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        If Me.Contact1ID_MiddleName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Last name of the linked contact, editor MaxLength 30.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Contact1ID_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            End If
            Return Me.Contact1ID_ContactLK?.LastName
        End Get

    End Property
    ''' <summary>
    ''' Caption for LastName, falling back to GetTextString("LastName", "Last Name").
    ''' </summary>
    Public ReadOnly Property Contact1ID_LastName_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_LastName", l_result) Then
                l_result = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of LastName, keyed "Contact1ID_LastName".
    ''' </summary>
    Public ReadOnly Property Contact1ID_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        ' Blank test on the value read through the lookup; a missing lookup hides
                        ' the field in Form view.
                        If Me.Contact1ID_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' KnownAs of the linked contact, editor MaxLength 100.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property Contact1ID_KnownAs As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(KnownAs Value)"
            End If
            Return Me.Contact1ID_ContactLK?.KnownAs
        End Get

    End Property
    ''' <summary>
    ''' Caption for KnownAs, falling back to GetTextString("KnownAs", "Known As").
    ''' </summary>
    Public ReadOnly Property Contact1ID_KnownAs_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_KnownAs", l_result) Then
                l_result = EnsembleViewModel.GetTextString("KnownAs", "Known As")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of KnownAs; ShowIfNotBlank hides it only in Form view when the value is empty or
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property Contact1ID_KnownAs_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        If Me.Contact1ID_KnownAs = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Email of the linked contact, editor MaxLength 100.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Contact1ID_Email As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            End If
            Return Me.Contact1ID_ContactLK?.Email
        End Get

    End Property
    ''' <summary>
    ''' Caption for Email, falling back to GetTextString("Email", "Email").
    ''' </summary>
    Public ReadOnly Property Contact1ID_Email_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_Email", l_result) Then
                l_result = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of Email, keyed "Contact1ID_Email".
    ''' </summary>
    Public ReadOnly Property Contact1ID_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        If Me.Contact1ID_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Work email of the linked contact, editor MaxLength 100.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Contact1ID_WorkEmail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(WorkEmail Value)"
            End If
            Return Me.Contact1ID_ContactLK?.WorkEmail
        End Get

    End Property
    ''' <summary>
    ''' Caption for WorkEmail, falling back to GetTextString("WorkEmail", "Work Email").
    ''' </summary>
    Public ReadOnly Property Contact1ID_WorkEmail_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_WorkEmail", l_result) Then
                l_result = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of WorkEmail; the check is separate from Email's, so one can be shown while the
    ''' other is hidden.
    ''' </summary>
    Public ReadOnly Property Contact1ID_WorkEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        If Me.Contact1ID_WorkEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Web site address of the linked contact, editor MaxLength 256, the longest limit among these
    ''' fields.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property Contact1ID_WebSiteURL As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(WebSiteURL Value)"
            End If
            Return Me.Contact1ID_ContactLK?.WebSiteURL
        End Get

    End Property
    ''' <summary>
    ''' Caption for WebSiteURL, falling back to GetTextString("WebSiteURL", "Web Site URL").
    ''' </summary>
    Public ReadOnly Property Contact1ID_WebSiteURL_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_WebSiteURL", l_result) Then
                l_result = EnsembleViewModel.GetTextString("WebSiteURL", "Web Site URL")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of WebSiteURL, keyed "Contact1ID_WebSiteURL".
    ''' </summary>
    Public ReadOnly Property Contact1ID_WebSiteURL_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        If Me.Contact1ID_WebSiteURL = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' First land line of the linked contact, editor MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Contact1ID_LandLine1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LandLine1 Value)"
            End If
            Return Me.Contact1ID_ContactLK?.LandLine1
        End Get

    End Property
    Public ReadOnly Property Contact1ID_LandLine1_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_LandLine1", l_result) Then
                l_result = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of LandLine1; in Form view an empty number hides it under ShowIfNotBlank.
    ''' </summary>
    Public ReadOnly Property Contact1ID_LandLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        If Me.Contact1ID_LandLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Second land line of the linked contact, editor MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property Contact1ID_LandLine2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LandLine2 Value)"
            End If
            Return Me.Contact1ID_ContactLK?.LandLine2
        End Get

    End Property
    Public ReadOnly Property Contact1ID_LandLine2_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_LandLine2", l_result) Then
                l_result = EnsembleViewModel.GetTextString("LandLine2", "Land Line 2")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of LandLine2, judged on its own value and not on LandLine1's.
    ''' </summary>
    Public ReadOnly Property Contact1ID_LandLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        If Me.Contact1ID_LandLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' First mobile number of the linked contact, editor MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Contact1ID_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            End If
            Return Me.Contact1ID_ContactLK?.Mobile1
        End Get

    End Property
    ''' <summary>
    ''' Caption for Mobile1, falling back to GetTextString("Mobile1", "Mobile 1").
    ''' </summary>
    Public ReadOnly Property Contact1ID_Mobile1_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_Mobile1", l_result) Then
                l_result = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of Mobile1, keyed "Contact1ID_Mobile1".
    ''' </summary>
    Public ReadOnly Property Contact1ID_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        If Me.Contact1ID_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Second mobile number of the linked contact, editor MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property Contact1ID_Mobile2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile2 Value)"
            End If
            Return Me.Contact1ID_ContactLK?.Mobile2
        End Get

    End Property
    ''' <summary>
    ''' Caption for Mobile2, falling back to GetTextString("Mobile2", "Mobile 2").
    ''' </summary>
    Public ReadOnly Property Contact1ID_Mobile2_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_Mobile2", l_result) Then
                l_result = EnsembleViewModel.GetTextString("Mobile2", "Mobile 2")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of Mobile2; an unrecognised check result hides it like the other fields.
    ''' </summary>
    Public ReadOnly Property Contact1ID_Mobile2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        If Me.Contact1ID_Mobile2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' First address line of the linked contact, editor MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Contact1ID_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            Return Me.Contact1ID_ContactLK?.AddressLine1
        End Get

    End Property
    Public ReadOnly Property Contact1ID_AddressLine1_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_AddressLine1", l_result) Then
                l_result = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of AddressLine1, keyed "Contact1ID_AddressLine1".
    ''' </summary>
    Public ReadOnly Property Contact1ID_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        If Me.Contact1ID_AddressLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Second address line of the linked contact, editor MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Contact1ID_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine2 Value)"
            End If
            Return Me.Contact1ID_ContactLK?.AddressLine2
        End Get

    End Property
    Public ReadOnly Property Contact1ID_AddressLine2_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_AddressLine2", l_result) Then
                l_result = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of AddressLine2; in Form view under ShowIfNotBlank an address with only one line
    ''' hides this field.
    ''' </summary>
    Public ReadOnly Property Contact1ID_AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        If Me.Contact1ID_AddressLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Town of the linked contact, editor MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Contact1ID_Town As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Town Value)"
            End If
            Return Me.Contact1ID_ContactLK?.Town
        End Get

    End Property
    ''' <summary>
    ''' Caption for Town, falling back to GetTextString("Town", "Town").
    ''' </summary>
    Public ReadOnly Property Contact1ID_Town_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_Town", l_result) Then
                l_result = EnsembleViewModel.GetTextString("Town", "Town")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of Town, keyed "Contact1ID_Town".
    ''' </summary>
    Public ReadOnly Property Contact1ID_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        If Me.Contact1ID_Town = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' County of the linked contact, editor MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Contact1ID_County As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(County Value)"
            End If
            Return Me.Contact1ID_ContactLK?.County
        End Get

    End Property
    ''' <summary>
    ''' Caption for County, falling back to GetTextString("County", "County").
    ''' </summary>
    Public ReadOnly Property Contact1ID_County_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_County", l_result) Then
                l_result = EnsembleViewModel.GetTextString("County", "County")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of County under the shared rules: Hide, Show, or in Form view shown only when the
    ''' value is not blank.
    ''' </summary>
    Public ReadOnly Property Contact1ID_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        If Me.Contact1ID_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Post code of the linked contact, editor MaxLength 10.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Contact1ID_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PostCode Value)"
            End If
            Return Me.Contact1ID_ContactLK?.PostCode
        End Get

    End Property
    ''' <summary>
    ''' Caption for PostCode, falling back to GetTextString("PostCode", "Post Code").
    ''' </summary>
    Public ReadOnly Property Contact1ID_PostCode_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_PostCode", l_result) Then
                l_result = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            End If
            Return l_result

        End Get
    End Property
    ''' <summary>
    ''' Visibility of PostCode, keyed "Contact1ID_PostCode".
    ''' </summary>
    Public ReadOnly Property Contact1ID_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Contact1ID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Form Then
                        If Me.Contact1ID_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If


                Case Else
                    'Must be an error
                    Return False

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Country code of the linked contact, editor MaxLength 3; Nothing when no lookup is cached.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property Contact1ID_CountryCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(CountryCode Value)"
            End If
            Return Me.Contact1ID_ContactLK?.CountryCode
        End Get

    End Property
    ''' <summary>
    ''' Caption for CountryCode: user label keyed "Contact1ID_CountryCode" first, else
    ''' GetTextString("CountryCode", "Country Code").
    ''' </summary>
    Public ReadOnly Property Contact1ID_CountryCode_Label As String
        Get
            Dim l_result As String = ""
            If Not Me.UserGetLabelDsc("Contact1ID_CountryCode", l_result) Then
                l_result = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
            End If
            Return l_result

        End Get
    End Property
    'End Of autoGeneratedProperties

#End Region

#End Region

End Class
