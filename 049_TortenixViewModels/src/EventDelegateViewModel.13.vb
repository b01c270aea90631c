' Exposes the contact booked on an event delegate record as read-only display properties, looked
' up through the Booker key and the cached contact in m_Booker_ContactLK. Outside design mode,
' each detail getter reads Booker_ContactLK, which starts a background load when the cache is
' empty or holds a contact with another ID, and returns Nothing or a type default until a contact
' is cached. Label properties ask UserGetLabelDsc for an override and fall back to shared text for
' the column. Visibility properties combine UserCodeCheckVisibility with ViewMode, and the created
' date gets a formatted text instead. Assigning Booker_ContactLK is the only way shown to change
' Booker here; it also raises a modified flag.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.ViewModels
Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel


    ''' <summary>
    ''' Holds the person booked on the pupil activity through Booker_ContactLK. Each contact detail
    ''' appears as a read-only Booker_ property, mostly with a matching _Label and _Visible;
    ''' CreatedDate has _Formatted instead of _Visible, and this display name has neither.
    ''' </summary>
    Public ReadOnly Property Booker_DisplayName As String
        Get
            ' In design mode a fixed placeholder is returned and Booker_ContactLK is never read,
            ' so no background load starts in a designer.
            If Bootstrapper.isDesignMode = True Then
                ' The placeholder keeps the field name in parentheses, so a designer preview shows
                ' which detail sits where without any contact data.
                Return "(DisplayName)"
            Else
                ' The contact is read once into a local so the null check and the member read
                ' apply to the same object, since the cached contact can be reassigned between two
                ' reads of the property.
                Dim Contact As LKContactViewModel = Booker_ContactLK
                ' With no cached contact the detail is Nothing rather than an error. The read of
                ' Booker_ContactLK above may already have started the load.
                If IsNothing(Contact) Then Return Nothing
                ' The name comes from whatever contact is cached, not from Booker itself. After
                ' Booker changes, the previous contact's name is returned until a load replaces
                ' the cache, because the getter hands back the cached contact even when its ID no
                ' longer matches.
                Return Contact.DisplayName
            End If
        End Get
    End Property


    ''' <summary>
    ''' The contact for Booker. Reading may start a load, and assigning a contact with a new ID
    ''' rewrites Booker.
    ''' </summary>
    Public Property Booker_ContactLK As LKContactViewModel
        Get
            ' Booker equal to Nothing, the default value of its type, means no contact is booked.
            ' No load is started, and the cached contact, if any, is returned as it is.
            If Booker <> Nothing Then
                ' Every read starts a background load while no contact is cached or the cached
                ' contact's ID differs from Booker. The getter does not wait and returns whatever
                ' is cached now, which is Nothing or the previous contact until a load replaces
                ' it. Each read while that condition holds starts another task, and every detail
                ' property below reads through here.
                If IsNothing(m_Booker_ContactLK) OrElse m_Booker_ContactLK.ID <> Booker Then Task.Run(Function() EnsureBooker_ContactLKLoaded())
            End If
            ' The field is read again here rather than captured before the check, so this returns
            ' whatever is cached at this instant. Callers that need a stable object should copy it
            ' into a local, as the detail getters do.
            Return m_Booker_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' The value is cached before any check, so assigning Nothing clears the cache but
            ' leaves Booker as it was. The next read then starts a load for that same Booker
            ' again.
            m_Booker_ContactLK = value
            ' Checking the field right after assigning it is the same as checking value. A Nothing
            ' assignment ends here without touching Booker or either modified flag.
            If Not IsNothing(m_Booker_ContactLK) Then
                ' Only a contact with a different ID changes Booker and sets a modified flag.
                ' Assigning a contact whose ID already equals Booker just fills the cache and
                ' leaves the record unmodified.
                If Booker <> m_Booker_ContactLK.ID Then
                    ' Once Booker equals the new contact's ID, the getter's condition no longer
                    ' holds for this cached contact, so later reads return it without starting
                    ' another background load.
                    Booker = m_Booker_ContactLK.ID
                    ' An attached record reports the change on its ParentCollection instead of on
                    ' itself, so this assignment sets exactly one of the two flags.
                    If Attached = True Then ParentCollection.Modified = True Else Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The attribute ties the field to tblContact.ContactName with a 100-character limit. This
    ''' property is read-only, so no length is checked here.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)> _
    Public ReadOnly Property Booker_ContactName As String
        Get
            If Bootstrapper.isDesignMode = True Then
                ' Design mode returns a fixed text, so a designer shows the field name, not a
                ' contact value, and no load is started.
                Return "(ContactName Value)"
            Else
                ' Copying into a local means a load that replaces the cache partway through cannot
                ' make the null check and the ContactName read see two different objects.
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                ' If the contact itself holds Nothing or an empty name, the value is passed
                ' through unchanged. The visibility rule below treats both the same as a missing
                ' contact.
                Return Contact.ContactName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key carries the Booker_ prefix, while the fallback key is the bare column name.
    ''' Every property built on the ContactName column therefore shares one fallback text, but this
    ''' one can still be renamed on its own through UserGetLabelDsc.
    ''' </summary>
    Public ReadOnly Property Booker_ContactName_Label As String
        Get
            ' Result starts empty and is handed to UserGetLabelDsc before it is returned. If that
            ' call reports True without assigning a text, the label comes back empty instead of
            ' falling back to the shared wording.
            Dim Result As String = ""
            ' A label from UserGetLabelDsc takes precedence. Only when that returns False is the
            ' shared text for the column key used, with the plain English wording passed alongside
            ' it.
            If UserGetLabelDsc("Booker_ContactName", Result) = False Then Result = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            ' The label comes from the label lookups only. It never reads Booker_ContactLK, so
            ' asking for a label does not start a contact load.
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Evaluating this in Display mode reads Booker_ContactName, which goes through
    ''' Booker_ContactLK. Binding visibility alone is therefore enough to start a contact load. For
    ''' example, with HasValue in Display mode and nothing cached yet, the field is hidden now and
    ''' can only show once a later read finds the loaded name.
    ''' </summary>
    Public ReadOnly Property Booker_ContactName_Visible As Boolean
        Get
            ' Never and Always apply regardless of view mode or value. HasValue hides the field
            ' only in Display mode when its value is empty, and every other view mode shows it
            ' even when empty.
            Select Case UserCodeCheckVisibility("Booker_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    ' A worked case: with HasValue, a cached contact whose name is "A" gives True
                    ' in Display mode, and an empty name gives False. In any non-Display mode,
                    ' both give True without reading the name at all.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Visual Basic a Nothing string compares equal to "". So in Display
                        ' mode the field is also hidden while the contact is not cached yet or
                        ' when no contact is booked.
                        If Booker_ContactName = "" Then Return False Else Return True
                    Else
                        ' Outside Display mode the value is not consulted, so no contact load is
                        ' triggered from this branch.
                        Return True
                    End If
                ' Any other visibility setting hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' No MaxLength is given because the column is a Boolean and has no text length to limit.
    ''' </summary>
    <VSEditor("tblContact", "Individual")> _
    Public ReadOnly Property Booker_Individual As Boolean
        Get
            If Bootstrapper.isDesignMode = True Then
                ' The design-mode value is False, so a designer shows the same state as a record
                ' whose contact is not cached.
                Return False
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                ' Nothing converts to False for a Boolean, so an uncached or missing contact reads
                ' as not Individual, the same as the design-mode value.
                If IsNothing(Contact) Then Return Nothing
                ' The flag comes from the cached contact, which may belong to a previous Booker
                ' until the load for the current one replaces it.
                Return Contact.Individual
            End If
        End Get
    End Property

    ''' <summary>
    ''' The override key is "Booker_Individual" and the fallback key is "Individual", whose default
    ''' wording is the same word.
    ''' </summary>
    Public ReadOnly Property Booker_Individual_Label As String
        Get
            Dim Result As String = ""
            ' As with the other labels, shared text is used only when UserGetLabelDsc returns
            ' False.
            If UserGetLabelDsc("Booker_Individual", Result) = False Then Result = EnsembleViewModel.GetTextString("Individual", "Individual")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_Individual_Visible As Boolean
        Get
            ' Unlike the string details, this rule never reads Booker_Individual, so checking its
            ' visibility never starts a contact load.
            Select Case UserCodeCheckVisibility("Booker_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                ' A Boolean always has a value, so HasValue shows this field in Display mode and
                ' in every other mode alike. Only Never and an unrecognised setting hide it.
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    ' Both branches return True, so ViewMode has no effect on this field.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Display : Return True
                        Case Else : Return True
                    End Select
                ' Any setting other than the three named values hides the field, the same fallback
                ' the other visibility properties use.
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Title is limited to 10 characters, the same limit as PostCode and shorter than the name
    ''' columns below.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)> _
    Public ReadOnly Property Booker_Title As String
        Get
            If Bootstrapper.isDesignMode = True Then
                ' The placeholder is returned before Booker_ContactLK is read, so design mode
                ' never reaches the contact cache.
                Return "(Title Value)"
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                ' Returns Nothing while no contact is cached, so bound text shows empty instead of
                ' raising an error.
                Return Contact.Title
            End If
        End Get
    End Property

    ''' <summary>
    ''' "Title" serves as both the fallback key and its default wording.
    ''' </summary>
    Public ReadOnly Property Booker_Title_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Booker_Title", Result) = False Then Result = EnsembleViewModel.GetTextString("Title", "Title")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_Title_Visible As Boolean
        Get
            ' Override codes are keyed by the full property name, so each Booker_ detail can be
            ' hidden or forced visible separately from its column.
            Select Case UserCodeCheckVisibility("Booker_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    ' Same rule as the contact name: in Display mode an empty or uncached title
                    ' hides the field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_Title = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' FirstName, MiddleName and LastName each carry a 30-character limit in their attributes.
    ''' Because these properties have no setter, the limit is recorded here but not applied.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)> _
    Public ReadOnly Property Booker_FirstName As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(FirstName Value)"
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                ' The contact is copied into a local first, so the null check and this read use
                ' the same cached object.
                Return Contact.FirstName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The default wording adds a space between the words, so the fallback reads "First Name"
    ''' unless the shared text for "FirstName" supplies another.
    ''' </summary>
    Public ReadOnly Property Booker_FirstName_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Booker_FirstName", Result) = False Then Result = EnsembleViewModel.GetTextString("FirstName", "First Name")
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' This follows the same HasValue rule as the other text details. In Display mode it reads
    ''' Booker_FirstName, and so goes through Booker_ContactLK.
    ''' </summary>
    Public ReadOnly Property Booker_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A Nothing first name from an uncached contact compares equal to "", so
                        ' the field stays hidden in Display mode until a contact with a non-empty
                        ' first name is cached.
                        If Booker_FirstName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The middle name has the same 30-character limit as the first and last names.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)> _
    Public ReadOnly Property Booker_MiddleName As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(MiddleName Value)"
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                ' Many contacts may have no middle name. With HasValue in Display mode, that makes
                ' this field hidden, just as when the contact is missing.
                Return Contact.MiddleName
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_MiddleName_Label As String
        Get
            Dim Result As String = ""
            ' The fallback key is "MiddleName" and the default wording is "Middle Name".
            If UserGetLabelDsc("Booker_MiddleName", Result) = False Then Result = EnsembleViewModel.GetTextString("MiddleName", "Middle Name")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_MiddleName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The last name shares the 30-character limit of the other name parts.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)> _
    Public ReadOnly Property Booker_LastName As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(LastName Value)"
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                Return Contact.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_LastName_Label As String
        Get
            Dim Result As String = ""
            ' The override key "Booker_LastName" is tried first, then the shared text for
            ' "LastName".
            If UserGetLabelDsc("Booker_LastName", Result) = False Then Result = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_LastName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' KnownAs allows 100 characters, as ContactName, Email and WorkEmail do.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)> _
    Public ReadOnly Property Booker_KnownAs As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(KnownAs Value)"
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                ' This is an alternative name held on the contact. It is read as is, with no
                ' fallback to FirstName when empty.
                Return Contact.KnownAs
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_KnownAs_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Booker_KnownAs", Result) = False Then Result = EnsembleViewModel.GetTextString("KnownAs", "Known As")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' An empty KnownAs hides the field in Display mode even when the contact
                        ' has other names filled in.
                        If Booker_KnownAs = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Email and WorkEmail each allow 100 characters.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)> _
    Public ReadOnly Property Booker_Email As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(Email Value)"
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                ' The address is passed through as stored. No format is checked by this read-only
                ' property.
                Return Contact.Email
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Email_Label As String
        Get
            Dim Result As String = ""
            ' "Email" is both the fallback key and its default wording.
            If UserGetLabelDsc("Booker_Email", Result) = False Then Result = EnsembleViewModel.GetTextString("Email", "Email")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_Email = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' WorkEmail is a separate contact column from Email, with its own label and visibility code.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)> _
    Public ReadOnly Property Booker_WorkEmail As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(WorkEmail Value)"
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                Return Contact.WorkEmail
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_WorkEmail_Label As String
        Get
            Dim Result As String = ""
            ' The default wording is "Work Email".
            If UserGetLabelDsc("Booker_WorkEmail", Result) = False Then Result = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_WorkEmail = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' WebSiteURL allows 256 characters, the largest limit given among these contact columns.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)> _
    Public ReadOnly Property Booker_WebSiteURL As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(WebSiteURL Value)"
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                ' The text is returned unchanged, so no scheme or format is added or checked here.
                Return Contact.WebSiteURL
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_WebSiteURL_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Booker_WebSiteURL", Result) = False Then Result = EnsembleViewModel.GetTextString("WebSiteURL", "Web Site URL")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_WebSiteURL = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' LandLine1, LandLine2, Mobile1 and Mobile2 each allow 20 characters.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)> _
    Public ReadOnly Property Booker_LandLine1 As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(LandLine1 Value)"
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                ' Numbers are returned as stored text, with no formatting, so digits and
                ' separators appear as the contact holds them.
                Return Contact.LandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_LandLine1_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Booker_LandLine1", Result) = False Then Result = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_LandLine1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The second landline has its own column, label and visibility code, independent of LandLine1.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)> _
    Public ReadOnly Property Booker_LandLine2 As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(LandLine2 Value)"
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                Return Contact.LandLine2
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_LandLine2_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Booker_LandLine2", Result) = False Then Result = EnsembleViewModel.GetTextString("LandLine2", "Land Line 2")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_LandLine2 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Mobile1 shares the 20-character limit of the landline columns.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)> _
    Public ReadOnly Property Booker_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(Mobile1 Value)"
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                Return Contact.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Mobile1_Label As String
        Get
            Dim Result As String = ""
            ' The default wording is "Mobile 1".
            If UserGetLabelDsc("Booker_Mobile1", Result) = False Then Result = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_Mobile1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Mobile2 also allows 20 characters.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)> _
    Public ReadOnly Property Booker_Mobile2 As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(Mobile2 Value)"
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                Return Contact.Mobile2
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Mobile2_Label As String
        Get
            Dim Result As String = ""
            ' The fallback key is "Mobile2" and the default wording is "Mobile 2".
            If UserGetLabelDsc("Booker_Mobile2", Result) = False Then Result = EnsembleViewModel.GetTextString("Mobile2", "Mobile 2")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_Mobile2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_Mobile2 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' AddressLine1, AddressLine2, Town and County each allow 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)> _
    Public ReadOnly Property Booker_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(AddressLine1 Value)"
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                ' Each address part is exposed separately, with no combined address text built
                ' here.
                Return Contact.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_AddressLine1_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Booker_AddressLine1", Result) = False Then Result = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_AddressLine1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' AddressLine2 uses its own visibility code. With HasValue in Display mode, an empty second
    ''' line is hidden while the first stays shown.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)> _
    Public ReadOnly Property Booker_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(AddressLine2 Value)"
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                Return Contact.AddressLine2
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_AddressLine2_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Booker_AddressLine2", Result) = False Then Result = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_AddressLine2 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Town has the same 50-character limit as the address lines.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)> _
    Public ReadOnly Property Booker_Town As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(Town Value)"
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                Return Contact.Town
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_Town_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Booker_Town", Result) = False Then Result = EnsembleViewModel.GetTextString("Town", "Town")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_Town = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' County has the same 50-character limit.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)> _
    Public ReadOnly Property Booker_County As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(County Value)"
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                Return Contact.County
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_County_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Booker_County", Result) = False Then Result = EnsembleViewModel.GetTextString("County", "County")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_County = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' PostCode allows 10 characters, the same as Title.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)> _
    Public ReadOnly Property Booker_PostCode As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(PostCode Value)"
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                ' The post code is returned as stored, with no spacing or case changes.
                Return Contact.PostCode
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_PostCode_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Booker_PostCode", Result) = False Then Result = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Booker_PostCode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' CountryCode is limited to 3 characters, the shortest limit among these contact columns.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)> _
    Public ReadOnly Property Booker_CountryCode As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(CountryCode Value)"
            Else
                ' The local copy keeps the null check and the CountryCode read on the same
                ' contact.
                Dim Contact As LKContactViewModel = Booker_ContactLK
                If IsNothing(Contact) Then Return Nothing
                Return Contact.CountryCode
            End If
        End Get
    End Property

    Public ReadOnly Property Booker_CountryCode_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Booker_CountryCode", Result) = False Then Result = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
            Return Result
        End Get
    End Property

    Public ReadOnly Property Booker_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' An empty or uncached country code hides the field in Display mode, like
                        ' every other text detail here.
                        If Booker_CountryCode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The column is mapped without a length limit because it holds a date.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")> _
    Public ReadOnly Property Booker_CreatedDate As DateTime
        Get
            ' Design mode returns a fixed date before the contact cache is touched.
            If Bootstrapper.isDesignMode = True Then
                ' The fixed design-time date formats as "01-Jan-00" under an English UI culture.
                Return CDate("01-Jan-2000")
            Else
                Dim Contact As LKContactViewModel = Booker_ContactLK
                ' Nothing converts to DateTime.MinValue, 1 January of year 1. With no contact the
                ' formatted date below is therefore not empty but, for example, "01-Jan-01" under
                ' an English UI culture.
                If IsNothing(Contact) Then Return Nothing
                ' The date comes from the cached contact, so it can belong to a previous Booker
                ' until the current one is loaded.
                Return Contact.CreatedDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the created date; unlike the other details it has no _Visible rule. Reading
    ''' it also reads Booker_ContactLK, so it can start a load.
    ''' </summary>
    Public ReadOnly Property Booker_CreatedDate_Formatted As String
        Get
            ' Result starts empty. If UserGetFormattedValue reports True, whatever it left in
            ' Result is returned unchanged.
            Dim Result As String = ""
            ' A value from UserGetFormattedValue takes precedence. Otherwise the date is written
            ' as two-digit day, abbreviated month and two-digit year in the UI culture, so the
            ' month name follows the display language. For example, 5 March 2021 gives "05-Mar-21"
            ' under an English UI culture.
            If UserGetFormattedValue("Booker_CreatedDate", Result) = False Then Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_CreatedDate)
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The label uses the same override-then-shared-text lookup as the other details, with "Created
    ''' Date" as the default wording.
    ''' </summary>
    Public ReadOnly Property Booker_CreatedDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Booker_CreatedDate", Result) = False Then Result = EnsembleViewModel.GetTextString("CreatedDate", "Created Date")
            Return Result
        End Get
    End Property


End Class
