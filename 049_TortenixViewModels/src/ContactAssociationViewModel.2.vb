' Exposes the contact linked by ContactID as read-only, display-ready properties on the
' association view model, along with the contact-tag lookup list. ContactID_ContactLK is the hub.
' Its getter starts a background load when the cached record does not match ContactID, and every
' ContactID_* value property reads through it, so early reads can yield Nothing until that load
' completes. Each contact field comes as a value, label and visibility triple. Labels and
' visibility ask user hooks first and fall back to text lookup or ViewMode rules. In design mode
' the value properties return placeholder text and never touch the lookup.
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models

Partial Public Class ContactAssociationViewModel
    Inherits ListModifyItemBaseViewModel

#Region "PROPERTIES"
#Region "ContactTagLK"
    ''' <summary>
    ''' Contact-tag lookup entries this item can choose from. An item that belongs to a collection
    ''' uses the collection's list, so all siblings read one shared set. A standalone item filters
    ''' its own ContactTagLK instead.
    ''' </summary>
    Public ReadOnly Property AvailableContactTagLK() As System.Collections.Generic.List(Of LKContactTagViewModel)
        Get
            ' Only ParentCollection being set is tested here; Attached plays no part in choosing
            ' the source.
            If (Me.ParentCollection IsNot Nothing) Then
                Return Me.ParentCollection.AvailableContactTagLK
            Else
                ' Only entries whose ShowItem is True are kept, and a new list is built on every
                ' get, so adding to the returned list does not alter ContactTagLK. With three
                ' entries of which one is hidden, the result holds two.
                Return ContactTagLK.Where(Function(lk) lk.ShowItem).ToList
            End If
        End Get
    End Property
#End Region 'ContactTagLK

#Region "ContactID_ContactLK"
    ''' <summary>
    ''' Cached lookup record for the contact named by ContactID. Every ContactID_* value property
    ''' below reads through this getter rather than the field, so reading any of them can start a
    ''' load.
    ''' </summary>
    Public Property ContactID_ContactLK() As LKContactViewModel
        Get
            ' An empty Guid means no contact is linked. No load is attempted and the field is
            ' returned as it stands.
            If (Me.ContactID <> Guid.Empty) Then
                ' A load is needed when nothing is cached yet or when the cache belongs to another
                ' contact. For example, if ContactID was changed directly from A to B, the field
                ' still holds A's record and B's must be fetched.
                If (Me.m_ContactID_ContactLK Is Nothing OrElse Me.m_ContactID_ContactLK.ID <> Me.ContactID) Then
                    ' The load runs on a thread-pool task that is not awaited, so the getter never
                    ' blocks. Each get made while the mismatch remains queues another call to
                    ' EnsureContactID_ContactLKLoaded.
                    System.Threading.Tasks.Task.Run(Function() Me.EnsureContactID_ContactLKLoaded())
                End If
            End If
            ' Returned without waiting. On the first read this is Nothing, or the previous
            ' contact's record, until the background load replaces the field.
            Return Me.m_ContactID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' The field is stored first, even when value is Nothing. Assigning Nothing clears the
            ' cache but leaves ContactID and the modified flags untouched.
            Me.m_ContactID_ContactLK = value
            ' Only a real change of contact counts as an edit. Re-assigning a record whose ID
            ' already equals ContactID changes nothing beyond the stored field.
            If (Me.m_ContactID_ContactLK IsNot Nothing AndAlso Me.ContactID <> Me.m_ContactID_ContactLK.ID) Then
                ' Keeping ContactID in step with the chosen record stops the getter's mismatch
                ' test from firing a load for it afterwards.
                Me.ContactID = Me.m_ContactID_ContactLK.ID
                ' An attached item reports the edit on its collection rather than on itself, so
                ' ParentCollection must be set whenever Attached is True.
                If (Me.Attached = True) Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
#End Region 'ContactID_ContactLK

#Region "ContactID_DisplayName"
    ''' <summary>
    ''' Display name of the linked contact, or Nothing while no record is cached. Unlike the fields
    ''' below, it has no VSEditor attribute and no label or visibility companions.
    ''' </summary>
    Public ReadOnly Property ContactID_DisplayName() As String
        Get
            ' Design mode returns fixed placeholder text, so a design surface never reaches the
            ' lookup or starts a background load.
            If (Bootstrapper.isDesignMode) Then
                Return "(DisplayName)"
            Else
                ' This reads the ContactID_ContactLK getter, not the field, so it may start the
                ' asynchronous load described there. The value returned is whatever was cached at
                ' that moment.
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.DisplayName
                Else
                    ' Nothing, not an empty string, signals that no record is cached, either
                    ' because ContactID is empty or because the load has not finished.
                    Return Nothing
                End If
            End If
        End Get
    End Property
#End Region 'ContactID_DisplayName

#Region "ContactID_ContactName"
    ''' <summary>
    ''' Contact name from the cached record. The attribute names table tblContact, column
    ''' ContactName and a MaxLength of 100.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property ContactID_ContactName() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(ContactName Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.ContactName
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for ContactID_ContactName. A user hook gets the first say, and the text lookup is
    ''' used only when the hook declines.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactName_Label() As String
        Get
            Dim labeldsc As String = ""
            ' When UserGetLabelDsc returns True, whatever it left in labeldsc is the label, which
            ' is the empty string if it wrote nothing. On False the text lookup runs with key
            ' ContactName and the English fallback Contact Name.
            If (Me.UserGetLabelDsc("ContactID_ContactName", labeldsc) = False) Then
                labeldsc = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the contact-name control. The user hook decides first, and ViewMode decides
    ''' only when the hook defers.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactName_Visible() As Boolean
        Get
            ' The hook's answer is final for HideControl and ShowControl. Any value outside the
            ' three handled cases hides the control.
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactName")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode an empty field is hidden. VB string equality treats Nothing
                        ' as equal to "", so a contact whose record is not yet cached also hides
                        ' the control. In any other ViewMode the control is always shown.
                        If (Me.ContactID_ContactName = "") Then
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
#End Region 'ContactID_ContactName

#Region "ContactID_Individual"
    ''' <summary>
    ''' Individual flag from the cached record. The attribute names column Individual and gives no
    ''' length.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property ContactID_Individual() As Boolean
        Get
            If (Bootstrapper.isDesignMode) Then
                Return False
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.Individual
                Else
                    ' Nothing converted to Boolean is False, so an uncached record reads the same
                    ' as a contact whose flag is False, and the same as design mode.
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the Individual flag: the hook first, then the text lookup with key and fallback
    ''' both Individual.
    ''' </summary>
    Public ReadOnly Property ContactID_Individual_Label() As String
        Get
            Dim labeldsc As String = ""
            If (Me.UserGetLabelDsc("ContactID_Individual", labeldsc) = False) Then
                labeldsc = EnsembleViewModel.GetTextString("Individual", "Individual")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the Individual flag, using the same hook-first order as the text fields.
    ''' </summary>
    Public ReadOnly Property ContactID_Individual_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Individual")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                ' Both ViewMode branches return True, so when the hook defers this control is
                ' always shown. A Boolean has no empty value to hide on, unlike the string fields.
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'ContactID_Individual

#Region "ContactID_Title"
    ''' <summary>
    ''' Title from the cached record, with a MaxLength of 10 in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property ContactID_Title() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(Title Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.Title
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the title. The lookup key and fallback are both Title, used only when the hook
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property ContactID_Title_Label() As String
        Get
            Dim labeldsc As String = ""
            If (Me.UserGetLabelDsc("ContactID_Title", labeldsc) = False) Then
                labeldsc = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return labeldsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the title control, decided in the same order as the contact name.
    ''' </summary>
    Public ReadOnly Property ContactID_Title_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Title")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Example: in View mode, a record with Title "" or an uncached record
                        ' (Nothing) hides the control, while Title "Dr" shows it.
                        If (Me.ContactID_Title = "") Then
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
#End Region 'ContactID_Title

#Region "ContactID_FirstName"
    ''' <summary>
    ''' First name from the cached record, with column FirstName and length 30.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ContactID_FirstName() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(FirstName Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.FirstName
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for first name. Lookup key FirstName with fallback First Name applies when the hook
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property ContactID_FirstName_Label() As String
        Get
            Dim labeldsc As String = ""
            If (Me.UserGetLabelDsc("ContactID_FirstName", labeldsc) = False) Then
                labeldsc = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property ContactID_FirstName_Visible() As Boolean
        Get
            ' The hook is called with the property's own name as a string, so user code tells
            ' fields apart by that literal. Renaming the property without changing the literal
            ' leaves the hook keyed on the old name.
            Select Case Me.UserCodeCheckVisibility("ContactID_FirstName")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Hiding blank values applies only in View mode. Other modes skip this
                        ' test entirely.
                        If (Me.ContactID_FirstName = "") Then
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
#End Region 'ContactID_FirstName

#Region "ContactID_MiddleName"
    ''' <summary>
    ''' Middle name from the cached record, with column MiddleName and length 30. It is Nothing
    ''' until the record is cached.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property ContactID_MiddleName() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(MiddleName Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.MiddleName
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_MiddleName_Label() As String
        Get
            Dim labeldsc As String = ""
            ' The hook sees ContactID_MiddleName, while the text lookup sees the bare key
            ' MiddleName with fallback Middle Name.
            If (Me.UserGetLabelDsc("ContactID_MiddleName", labeldsc) = False) Then
                labeldsc = EnsembleViewModel.GetTextString("MiddleName", "Middle Name")
            End If
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property ContactID_MiddleName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_MiddleName")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Reading ContactID_MiddleName goes through ContactID_ContactLK again, so
                        ' evaluating visibility can itself start a load when the cache does not
                        ' match ContactID.
                        If (Me.ContactID_MiddleName = "") Then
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
#End Region 'ContactID_MiddleName

#Region "ContactID_LastName"
    ''' <summary>
    ''' Last name from the cached record, with column LastName and length 30, the same as first and
    ''' middle name.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ContactID_LastName() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(LastName Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.LastName
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_LastName_Label() As String
        Get
            Dim labeldsc As String = ""
            ' The label key (LastName) differs from the hook key (ContactID_LastName). The hook
            ' gets the property name, and the text lookup gets the column name with fallback Last
            ' Name.
            If (Me.UserGetLabelDsc("ContactID_LastName", labeldsc) = False) Then
                labeldsc = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property ContactID_LastName_Visible() As Boolean
        Get
            ' HideControl and ShowControl override ViewMode entirely, so user code can show an
            ' empty last name even in View mode.
            Select Case Me.UserCodeCheckVisibility("ContactID_LastName")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If (Me.ContactID_LastName = "") Then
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
#End Region 'ContactID_LastName

#Region "ContactID_KnownAs"
    ''' <summary>
    ''' Known-as name from the cached record, with column KnownAs and length 100, matching the
    ''' contact-name length.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property ContactID_KnownAs() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(KnownAs Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.KnownAs
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_KnownAs_Label() As String
        Get
            Dim labeldsc As String = ""
            ' The fallback Known As is used only if the hook returns False. A True with no text
            ' written gives an empty caption, not the fallback.
            If (Me.UserGetLabelDsc("ContactID_KnownAs", labeldsc) = False) Then
                labeldsc = EnsembleViewModel.GetTextString("KnownAs", "Known As")
            End If
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property ContactID_KnownAs_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_KnownAs")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode the control hides for Nothing or "". A value of a single
                        ' space is not equal to "", so it keeps the control shown.
                        If (Me.ContactID_KnownAs = "") Then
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
#End Region 'ContactID_KnownAs

#Region "ContactID_Email"
    ''' <summary>
    ''' Email from the cached record, with column Email and length 100.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property ContactID_Email() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(Email Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.Email
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Email_Label() As String
        Get
            Dim labeldsc As String = ""
            ' The hook key is ContactID_Email; the lookup key and fallback are both Email.
            If (Me.UserGetLabelDsc("ContactID_Email", labeldsc) = False) Then
                labeldsc = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Email_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Email")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Each evaluation reads ContactID_Email anew rather than caching it, so
                        ' the result can change from False to True once the background load fills
                        ' the record.
                        If (Me.ContactID_Email = "") Then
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
#End Region 'ContactID_Email

#Region "ContactID_WorkEmail"
    ''' <summary>
    ''' Work email from the cached record, with column WorkEmail and length 100. It is read
    ''' separately from ContactID_Email.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property ContactID_WorkEmail() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(WorkEmail Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.WorkEmail
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_WorkEmail_Label() As String
        Get
            Dim labeldsc As String = ""
            ' Lookup key WorkEmail with fallback Work Email applies only when the hook returns
            ' False.
            If (Me.UserGetLabelDsc("ContactID_WorkEmail", labeldsc) = False) Then
                labeldsc = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            End If
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property ContactID_WorkEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_WorkEmail")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Outside View mode the field is shown even when empty, so an uncached
                        ' record shows a blank control rather than hiding it.
                        If (Me.ContactID_WorkEmail = "") Then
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
#End Region 'ContactID_WorkEmail

#Region "ContactID_WebSiteURL"
    ''' <summary>
    ''' Web site address from the cached record. Its attribute length of 256 is the largest in this
    ''' file.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property ContactID_WebSiteURL() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(WebSiteURL Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.WebSiteURL
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_WebSiteURL_Label() As String
        Get
            Dim labeldsc As String = ""
            If (Me.UserGetLabelDsc("ContactID_WebSiteURL", labeldsc) = False) Then
                ' Lookup key WebSiteURL with fallback Web Site URL applies when UserGetLabelDsc
                ' returns False.
                labeldsc = EnsembleViewModel.GetTextString("WebSiteURL", "Web Site URL")
            End If
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property ContactID_WebSiteURL_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_WebSiteURL")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' As with the other text fields, both Nothing and "" hide the control in
                        ' View mode.
                        If (Me.ContactID_WebSiteURL = "") Then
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
#End Region 'ContactID_WebSiteURL

#Region "ContactID_LandLine1"
    ''' <summary>
    ''' First landline number, with column LandLine1 and length 20. The value is passed through as
    ''' text with no formatting.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine1() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(LandLine1 Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.LandLine1
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_LandLine1_Label() As String
        Get
            Dim labeldsc As String = ""
            If (Me.UserGetLabelDsc("ContactID_LandLine1", labeldsc) = False) Then
                labeldsc = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            End If
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property ContactID_LandLine1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_LandLine1")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If (Me.ContactID_LandLine1 = "") Then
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
#End Region 'ContactID_LandLine1

#Region "ContactID_LandLine2"
    ''' <summary>
    ''' Second landline number, with the same length of 20 as the first, read from LandLine2 on the
    ''' record.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine2() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(LandLine2 Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.LandLine2
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_LandLine2_Label() As String
        Get
            Dim labeldsc As String = ""
            If (Me.UserGetLabelDsc("ContactID_LandLine2", labeldsc) = False) Then
                labeldsc = EnsembleViewModel.GetTextString("LandLine2", "Land Line 2")
            End If
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property ContactID_LandLine2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_LandLine2")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' LandLine2 is judged on its own. An empty LandLine2 hides only this
                        ' control, even when LandLine1 is filled.
                        If (Me.ContactID_LandLine2 = "") Then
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
#End Region 'ContactID_LandLine2

#Region "ContactID_Mobile1"
    ''' <summary>
    ''' First mobile number, with column Mobile1 and length 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile1() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(Mobile1 Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.Mobile1
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Mobile1_Label() As String
        Get
            Dim labeldsc As String = ""
            If (Me.UserGetLabelDsc("ContactID_Mobile1", labeldsc) = False) Then
                ' Lookup key Mobile1 with fallback Mobile 1 applies when the hook returns False.
                labeldsc = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Mobile1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Mobile1")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode an empty or uncached Mobile1 hides the control. In other
                        ' modes it is shown regardless.
                        If (Me.ContactID_Mobile1 = "") Then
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
#End Region 'ContactID_Mobile1

#Region "ContactID_Mobile2"
    ''' <summary>
    ''' Second mobile number, with column Mobile2 and length 20, read separately from Mobile1.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile2() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(Mobile2 Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.Mobile2
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Mobile2_Label() As String
        Get
            Dim labeldsc As String = ""
            If (Me.UserGetLabelDsc("ContactID_Mobile2", labeldsc) = False) Then
                ' Lookup key Mobile2 with fallback Mobile 2 applies when the hook returns False.
                labeldsc = EnsembleViewModel.GetTextString("Mobile2", "Mobile 2")
            End If
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Mobile2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Mobile2")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' An empty Mobile2 hides only this control in View mode, whatever Mobile1
                        ' holds.
                        If (Me.ContactID_Mobile2 = "") Then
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
#End Region 'ContactID_Mobile2

#Region "ContactID_AddressLine1"
    ''' <summary>
    ''' First address line, with column AddressLine1 and length 50. AddressLine2, Town and County
    ''' share this length.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine1() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(AddressLine1 Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.AddressLine1
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_AddressLine1_Label() As String
        Get
            Dim labeldsc As String = ""
            If (Me.UserGetLabelDsc("ContactID_AddressLine1", labeldsc) = False) Then
                labeldsc = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property ContactID_AddressLine1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AddressLine1")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If (Me.ContactID_AddressLine1 = "") Then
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
#End Region 'ContactID_AddressLine1

#Region "ContactID_AddressLine2"
    ''' <summary>
    ''' Second address line from the cached record, with column AddressLine2 and length 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine2() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(AddressLine2 Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.AddressLine2
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_AddressLine2_Label() As String
        Get
            Dim labeldsc As String = ""
            If (Me.UserGetLabelDsc("ContactID_AddressLine2", labeldsc) = False) Then
                labeldsc = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            End If
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property ContactID_AddressLine2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AddressLine2")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Each address line hides independently in View mode. A contact with only
                        ' AddressLine1 filled shows that line and hides this one.
                        If (Me.ContactID_AddressLine2 = "") Then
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
#End Region 'ContactID_AddressLine2

#Region "ContactID_Town"
    ''' <summary>
    ''' Town from the cached record, with column Town and length 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property ContactID_Town() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(Town Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.Town
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Town_Label() As String
        Get
            Dim labeldsc As String = ""
            If (Me.UserGetLabelDsc("ContactID_Town", labeldsc) = False) Then
                ' The lookup key and fallback are both Town, used only when the hook returns
                ' False.
                labeldsc = EnsembleViewModel.GetTextString("Town", "Town")
            End If
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Town_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Town")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If (Me.ContactID_Town = "") Then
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
#End Region 'ContactID_Town

#Region "ContactID_County"
    ''' <summary>
    ''' County from the cached record, with column County and length 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property ContactID_County() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(County Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.County
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_County_Label() As String
        Get
            Dim labeldsc As String = ""
            If (Me.UserGetLabelDsc("ContactID_County", labeldsc) = False) Then
                ' The lookup key and fallback are both County, used only when the hook returns
                ' False.
                labeldsc = EnsembleViewModel.GetTextString("County", "County")
            End If
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property ContactID_County_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_County")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode a blank or uncached County hides the control.
                        If (Me.ContactID_County = "") Then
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
#End Region 'ContactID_County

#Region "ContactID_PostCode"
    ''' <summary>
    ''' Post code from the cached record, with column PostCode and length 10, the same as Title.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property ContactID_PostCode() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(PostCode Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.PostCode
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_PostCode_Label() As String
        Get
            Dim labeldsc As String = ""
            If (Me.UserGetLabelDsc("ContactID_PostCode", labeldsc) = False) Then
                ' Lookup key PostCode with fallback Post Code applies when the hook returns False.
                labeldsc = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            End If
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property ContactID_PostCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_PostCode")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If (Me.ContactID_PostCode = "") Then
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
#End Region 'ContactID_PostCode

#Region "ContactID_CountryCode"
    ''' <summary>
    ''' Country code from the cached record. At 3, its attribute MaxLength is the shortest in this
    ''' file.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property ContactID_CountryCode() As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(CountryCode Value)"
            Else
                If (Me.ContactID_ContactLK IsNot Nothing) Then
                    Return Me.ContactID_ContactLK.CountryCode
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_CountryCode_Label() As String
        Get
            Dim labeldsc As String = ""
            If (Me.UserGetLabelDsc("ContactID_CountryCode", labeldsc) = False) Then
                ' Lookup key CountryCode with fallback Country Code applies when the hook returns
                ' False.
                labeldsc = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
            End If
            Return labeldsc
        End Get
    End Property

    Public ReadOnly Property ContactID_CountryCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CountryCode")
                Case CheckVisibilityEnum.HideControl
                    Return False
                Case CheckVisibilityEnum.ShowControl
                    Return True
                Case CheckVisibilityEnum.DetermineVisibility
                    'Determine visibility, by the existing logic ViewMode or ControlMode.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode the control hides when the code is Nothing or "". Otherwise
                        ' it is shown.
                        If (Me.ContactID_CountryCode = "") Then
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
#End Region 'ContactID_CountryCode

#End Region 'PROPERTIES

End Class
