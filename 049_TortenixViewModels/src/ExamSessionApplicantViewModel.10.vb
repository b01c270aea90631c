' Presents an exam session applicant's booker as a cached contact lookup, plus one read-only
' property per contact column, each with a caption and, for most, a visibility rule for the form.
' The Booker key drives the Booker_ContactLK getter, which returns the cached contact. When the
' cache does not match the key, that getter also starts EnsureBooker_ContactLKLoaded on the thread
' pool. Each Booker_* value property then reads one field of that cached contact, and each caption
' and visibility rule asks a user hook first under the prefixed property name. The key and the
' m_Booker_ContactLK cache are the only state these members share, and values read as empty until
' the cache holds the contact for the current key.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models.Interfaces
Imports Tortenix.Core
Imports Tortenix.Models
'Turn off warnings for unused variables pn this page - maybe populated in the custom area.
#Disable Warning BC42024 ' Unused local variable: 'oChanged'.
#Disable Warning BC42024 ' Unused local variable: 'sPreviousKey'.
#Disable Warning BC42024 ' Unused local variable: 'oldContext'.
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

#Region " Field Declarations "
#End Region

#Region " Constructors "

#End Region

#Region " Methods "

#End Region

#Region " Properties "

#Region " Declare Lookups "
    ''' <summary>
    ''' Reading this never blocks. When Booker is set and the cache is empty or holds another ID,
    ''' BookerLoadLK is started on the thread pool and the current cache is returned at once. With
    ''' an empty key no load starts, and any cached contact is returned unchanged. The task is
    ''' neither awaited nor kept, so callers get no signal when it ends or fails. Every Booker_*
    ''' value property below reads this getter, so each of them can start a load too.
    ''' </summary>
    Public Property Booker_ContactLK As LKContactViewModel
        Get
            'Specific Code for Booker
            'If we have a value for Booker
            If Booker <> Guid.Empty Then
                'but no view model
                If m_Booker_ContactLK Is Nothing OrElse m_Booker_ContactLK.ID <> Booker Then
                    'then look up using the code layer Task method (so that windows asycnc code executes on a background thread)
                    System.Threading.Tasks.Task.Run(Function() EnsureBooker_ContactLKLoaded())
                End If
            End If
            ' Until something stores the newly loaded contact in m_Booker_ContactLK, this returns
            ' Nothing or the earlier contact.
            Return m_Booker_ContactLK
            'End of specific code
        End Get
        Set(value As LKContactViewModel)
            ' The cache is replaced before the comparison below. Assigning Nothing clears it but
            ' leaves the Booker key as it was.
            m_Booker_ContactLK = value
            'Set the Booker ID from the LK object
            If m_Booker_ContactLK IsNot Nothing Then
                ' Assigning a contact whose ID already equals Booker changes neither the key nor
                ' any Modified flag.
                If Booker <> m_Booker_ContactLK.ID Then
                    ' Once Booker equals the cached ID, the getter above stops starting loads for
                    ' this contact.
                    Booker = m_Booker_ContactLK.ID
                    'set the modified property so that the field actually get saves to the database
                    If Me.Attached Then
                        ' An attached item flags its ParentCollection as Modified rather than
                        ' itself.
                        Me.ParentCollection.Modified = True
                    Else
                        ' A detached item has only its own flag to set.
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
#End Region

#Region " Declare LK Refs "
    ''' <summary>
    ''' Read only property to retrieve the DisplayName
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Booker_DisplayName As String
        Get
            ' In design mode every value property returns a placeholder without touching the
            ' lookup, so no background load starts there.
            If Bootstrapper.isDesignMode Then
                ' Design-mode placeholders are fixed literals named after the field, so a designer
                ' shows the layout without a Booker key, a cache or a load. The Label and Visible
                ' properties below have no such branch and call their user hooks in design mode as
                ' well.
                Return "(DisplayName)"
            Else
                ' This is Nothing while no contact is cached. Reading it goes through the
                ' Booker_ContactLK getter and can start a load.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.DisplayName)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The attribute records the source table, the column and a MaxLength of 100 for the editor.
    ''' This read-only property does not check the length itself.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Booker_ContactName As String
        Get
            ' Each text field follows this shape: a design-mode placeholder, otherwise the
            ' matching field of the cached contact, or Nothing when no contact is cached.
            If Bootstrapper.isDesignMode Then
                ' Because this placeholder is not empty, Booker_ContactName_Visible treats the
                ' field as filled in design mode, even in View mode under Auto.
                Return "(ContactName Value)"
            Else
                ' Booker_ContactLK is read twice here, once for the test and once for the field.
                ' While Booker is set and the cached ID differs, each of those reads starts its
                ' own Task.Run, so a single value read can queue two loads.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.ContactName)
            End If
        End Get
    End Property
    ''' <summary>
    ''' A user label stored under the prefixed name "Booker_ContactName" wins. Otherwise the
    ''' localised text for the bare key "ContactName" is used, with "Contact Name" as its default.
    ''' The other captions follow the same pattern.
    ''' </summary>
    Public ReadOnly Property Booker_ContactName_Label As String
        Get
            ' The buffer starts as an empty string and is handed to UserGetLabelDsc, which gets
            ' the first chance to supply the caption.
            Dim cApplicant As String = ""
            ' When this returns True, cApplicant is returned as the call left it. The localised
            ' text is fetched only on False.
            If UserGetLabelDsc("Booker_ContactName", cApplicant) = False Then
                ' The fallback key is the bare column name without the Booker_ prefix. The
                ' override above is keyed to this property alone, but this localised text is
                ' looked up under the same key as any other ContactName caption.
                cApplicant = GetTextString("ContactName", "Contact Name")
            End If
            ' No empty check follows, so a True result from the hook that leaves the buffer empty
            ' yields an empty caption.
            Return cApplicant
        End Get
    End Property
    ''' <summary>
    ''' Hide and Show from the user override are final. Auto shows the field in every mode except
    ''' View, and in View only when it has a value.
    ''' </summary>
    Public ReadOnly Property Booker_ContactName_Visible As Boolean
        Get
            ' The override is asked again on every read, under the prefixed property name.
            Select Case UserCodeCheckVisibility("Booker_ContactName")
                ' Hide is final even when ContactName holds a value, and no contact field is read
                ' on this path.
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    ' Only View mode looks at the value, so in any other mode the field shows even
                    ' while its contact is still unloaded.
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "". So in View mode the
                        ' field is also hidden while the contact has not loaded.
                        If Booker_ContactName = "" Then
                            ' Example: Booker is set, nothing is cached yet and ViewMode is View.
                            ' Booker_ContactName reads Nothing, which equals "", so this returns
                            ' False, and that same read has just started a background load.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Any result other than Hide, Show or Auto hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' No MaxLength is given because the property is Boolean. The attribute only names the table
    ''' and the column.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Booker_Individual As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                ' Unlike the text placeholders, this design-mode value cannot be told apart from a
                ' real unchecked contact.
                Return False
            Else
                ' Nothing converts to False for a Boolean, so an unloaded contact reads the same
                ' as one whose Individual is False.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.Individual)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Here the localised key and the default text are the same word. The user hook is still tried
    ''' first, under Booker_Individual.
    ''' </summary>
    Public ReadOnly Property Booker_Individual_Label As String
        Get
            Dim cApplicant As String = ""
            If UserGetLabelDsc("Booker_Individual", cApplicant) = False Then
                cApplicant = GetTextString("Individual", "Individual")
            End If
            Return cApplicant
        End Get
    End Property
    ''' <summary>
    ''' Unlike the text fields, Auto shows this field in every mode, because a False value is never
    ''' treated as empty.
    ''' </summary>
    Public ReadOnly Property Booker_Individual_Visible As Boolean
        Get
            ' This property never reads Booker_Individual, so, unlike the text fields, a
            ' visibility binding here cannot start a contact load.
            Select Case UserCodeCheckVisibility("Booker_Individual")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Both branches return True; View mode has no empty check here.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the override returns a value outside Hide, Show and Auto.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 10 is an editor limit for Title. The getter below passes the stored value through
    ''' as it is, whatever its length.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Booker_Title As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            Else
                ' To Booker_Title_Visible below, a Nothing from an unloaded contact and an empty
                ' stored Title look the same.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.Title)
            End If
        End Get
    End Property
    ''' <summary>
    ''' The default caption is the single word Title, the same as the localised key.
    ''' </summary>
    Public ReadOnly Property Booker_Title_Label As String
        Get
            Dim cApplicant As String = ""
            If UserGetLabelDsc("Booker_Title", cApplicant) = False Then
                cApplicant = GetTextString("Title", "Title")
            End If
            Return cApplicant
        End Get
    End Property
    ''' <summary>
    ''' Visibility is worked out again on every read, by calling the user hook and, in View mode,
    ''' reading the value. Nothing is cached between reads.
    ''' </summary>
    Public ReadOnly Property Booker_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Title")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Reading Booker_Title here goes through Booker_ContactLK, so in View mode
                        ' a visibility binding on its own can start a background load.
                        If Booker_Title = "" Then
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
    ''' FirstName, MiddleName and LastName share the editor limit of 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Booker_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                ' The name parts are exposed one by one. Booker_DisplayName comes straight from
                ' the contact and is not built from them here.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.FirstName)
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_FirstName_Label As String
        Get
            Dim cApplicant As String = ""
            If UserGetLabelDsc("Booker_FirstName", cApplicant) = False Then
                ' The default caption adds a space, giving First Name, while the key stays
                ' FirstName.
                cApplicant = GetTextString("FirstName", "First Name")
            End If
            Return cApplicant
        End Get
    End Property
    ''' <summary>
    ''' Example: the override returns Auto, ViewMode is not View and FirstName is Nothing. The
    ''' property returns True, so an empty field shows, because the value is checked only in View
    ''' mode.
    ''' </summary>
    Public ReadOnly Property Booker_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_FirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Booker_FirstName = "" Then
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
    ''' The 30-character limit matches the other name parts.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property Booker_MiddleName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(MiddleName Value)"
            Else
                ' Like the other text fields, this yields Nothing rather than an empty string
                ' while no contact is cached.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.MiddleName)
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_MiddleName_Label As String
        Get
            Dim cApplicant As String = ""
            ' The hook key keeps the Booker_ prefix, and the fallback key drops it.
            If UserGetLabelDsc("Booker_MiddleName", cApplicant) = False Then
                cApplicant = GetTextString("MiddleName", "Middle Name")
            End If
            Return cApplicant
        End Get
    End Property
    Public ReadOnly Property Booker_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_MiddleName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' A stored empty middle name and an unloaded contact both reach False here
                        ' in View mode.
                        If Booker_MiddleName = "" Then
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
    ''' The 30-character editor limit is shared with FirstName and MiddleName.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Booker_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                ' The same double read of Booker_ContactLK applies here, so one read can start up
                ' to two loads while the cache and key differ.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.LastName)
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_LastName_Label As String
        Get
            Dim cApplicant As String = ""
            If UserGetLabelDsc("Booker_LastName", cApplicant) = False Then
                ' The default caption is Last Name, with a space.
                cApplicant = GetTextString("LastName", "Last Name")
            End If
            Return cApplicant
        End Get
    End Property
    Public ReadOnly Property Booker_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Under Auto in View mode this hides both a blank last name and a contact
                        ' that has not loaded yet.
                        If Booker_LastName = "" Then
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
    ''' KnownAs allows 100 characters in the editor, the same as ContactName and the email fields.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property Booker_KnownAs As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(KnownAs Value)"
            Else
                ' Only this contact's KnownAs is returned. No fallback to another name field
                ' happens here.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.KnownAs)
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_KnownAs_Label As String
        Get
            Dim cApplicant As String = ""
            If UserGetLabelDsc("Booker_KnownAs", cApplicant) = False Then
                ' The default caption is Known As, with a space.
                cApplicant = GetTextString("KnownAs", "Known As")
            End If
            Return cApplicant
        End Get
    End Property
    Public ReadOnly Property Booker_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_KnownAs")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' The value is read again here, so the design-mode placeholder "(KnownAs
                        ' Value)" counts as filled.
                        If Booker_KnownAs = "" Then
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
    ''' Email and WorkEmail each carry a 100-character editor limit. No format check is made here.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Booker_Email As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            Else
                ' The email is returned exactly as the cached contact holds it.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.Email)
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_Email_Label As String
        Get
            Dim cApplicant As String = ""
            If UserGetLabelDsc("Booker_Email", cApplicant) = False Then
                ' Key and default text are both Email, so a missing override falls back to the
                ' same word.
                cApplicant = GetTextString("Email", "Email")
            End If
            Return cApplicant
        End Get
    End Property
    Public ReadOnly Property Booker_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Email")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Only an empty or unloaded Email hides the field in View mode. Other
                        ' modes always show it under Auto.
                        If Booker_Email = "" Then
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
    ''' WorkEmail is a separate column from Email, with its own caption and visibility hook.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property Booker_WorkEmail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(WorkEmail Value)"
            Else
                ' This reads its own field of the cached contact, independent of Booker_Email.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.WorkEmail)
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_WorkEmail_Label As String
        Get
            Dim cApplicant As String = ""
            If UserGetLabelDsc("Booker_WorkEmail", cApplicant) = False Then
                ' The default caption is Work Email, with a space.
                cApplicant = GetTextString("WorkEmail", "Work Email")
            End If
            Return cApplicant
        End Get
    End Property
    Public ReadOnly Property Booker_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_WorkEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode an empty WorkEmail hides only this field. Booker_Email's
                        ' visibility is worked out on its own.
                        If Booker_WorkEmail = "" Then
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
    ''' At 256 characters, WebSiteURL has the largest editor limit among these text fields.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property Booker_WebSiteURL As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(WebSiteURL Value)"
            Else
                ' The URL is passed through unchanged; nothing here checks or normalises it.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.WebSiteURL)
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_WebSiteURL_Label As String
        Get
            Dim cApplicant As String = ""
            If UserGetLabelDsc("Booker_WebSiteURL", cApplicant) = False Then
                ' The default caption splits the key into Web Site URL.
                cApplicant = GetTextString("WebSiteURL", "Web Site URL")
            End If
            Return cApplicant
        End Get
    End Property
    Public ReadOnly Property Booker_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_WebSiteURL")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Example: ViewMode is View, the override returns Auto and WebSiteURL is
                        ' "". The field is hidden; with any non-empty text it shows.
                        If Booker_WebSiteURL = "" Then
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
    ''' The two land lines and the two mobiles each allow 20 characters in the editor.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LandLine1 Value)"
            Else
                ' Phone numbers are returned as the stored text, with no formatting.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.LandLine1)
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_LandLine1_Label As String
        Get
            Dim cApplicant As String = ""
            If UserGetLabelDsc("Booker_LandLine1", cApplicant) = False Then
                cApplicant = GetTextString("LandLine1", "Land Line 1")
            End If
            Return cApplicant
        End Get
    End Property
    Public ReadOnly Property Booker_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LandLine1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode an empty first land line hides only this field and leaves
                        ' the second land line to its own check.
                        If Booker_LandLine1 = "" Then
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
    ''' LandLine2 has its own column, caption and visibility, separate from LandLine1.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LandLine2 Value)"
            Else
                ' Nothing is returned while no contact is cached, the same as for LandLine1.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.LandLine2)
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_LandLine2_Label As String
        Get
            Dim cApplicant As String = ""
            If UserGetLabelDsc("Booker_LandLine2", cApplicant) = False Then
                cApplicant = GetTextString("LandLine2", "Land Line 2")
            End If
            Return cApplicant
        End Get
    End Property
    Public ReadOnly Property Booker_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LandLine2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' This compares against "" with VB string equality, so Nothing from an
                        ' unloaded contact also hides the field in View mode.
                        If Booker_LandLine2 = "" Then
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
    ''' Mobile1 shares the 20-character limit with the land lines.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Booker_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            Else
                ' Each value read here goes through Booker_ContactLK again, and no field is stored
                ' on this view model.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.Mobile1)
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_Mobile1_Label As String
        Get
            Dim cApplicant As String = ""
            If UserGetLabelDsc("Booker_Mobile1", cApplicant) = False Then
                ' The default caption is Mobile 1.
                cApplicant = GetTextString("Mobile1", "Mobile 1")
            End If
            Return cApplicant
        End Get
    End Property
    Public ReadOnly Property Booker_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Mobile1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Under Auto in View mode the field shows only when the cached contact has
                        ' a non-empty Mobile1.
                        If Booker_Mobile1 = "" Then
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
    ''' Mobile2 is separate from Mobile1 and has the same 20-character limit.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property Booker_Mobile2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile2 Value)"
            Else
                ' This returns the second mobile of the same cached contact that the other
                ' Booker_* fields read.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.Mobile2)
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_Mobile2_Label As String
        Get
            Dim cApplicant As String = ""
            If UserGetLabelDsc("Booker_Mobile2", cApplicant) = False Then
                ' The default caption is Mobile 2.
                cApplicant = GetTextString("Mobile2", "Mobile 2")
            End If
            Return cApplicant
        End Get
    End Property
    Public ReadOnly Property Booker_Mobile2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Mobile2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode an empty Mobile2 hides this field even when Mobile1 is
                        ' filled.
                        If Booker_Mobile2 = "" Then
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
    ''' Each address line allows 50 characters in the editor, as do Town and County.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                ' The address is spread over separate properties, and nothing here joins them into
                ' one string.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.AddressLine1)
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine1_Label As String
        Get
            Dim cApplicant As String = ""
            If UserGetLabelDsc("Booker_AddressLine1", cApplicant) = False Then
                cApplicant = GetTextString("AddressLine1", "Address Line 1")
            End If
            Return cApplicant
        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_AddressLine1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Each address part is hidden on its own when empty in View mode, so a
                        ' short address shows only its filled lines.
                        If Booker_AddressLine1 = "" Then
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
    ''' AddressLine2 shares the 50-character limit with AddressLine1.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                ' This returns the second line of the cached contact, or Nothing before a contact
                ' is cached.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.AddressLine2)
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine2_Label As String
        Get
            Dim cApplicant As String = ""
            If UserGetLabelDsc("Booker_AddressLine2", cApplicant) = False Then
                cApplicant = GetTextString("AddressLine2", "Address Line 2")
            End If
            Return cApplicant
        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_AddressLine2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' An empty second address line hides this field in View mode under Auto,
                        ' while edit modes still show it.
                        If Booker_AddressLine2 = "" Then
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
    ''' Town allows 50 characters, the same as the address lines.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Booker_Town As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Town Value)"
            Else
                ' This reads the Town field of the cached contact, or gives Nothing while none is
                ' cached.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.Town)
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_Town_Label As String
        Get
            Dim cApplicant As String = ""
            If UserGetLabelDsc("Booker_Town", cApplicant) = False Then
                ' Town is both the localised key and the default text.
                cApplicant = GetTextString("Town", "Town")
            End If
            Return cApplicant
        End Get
    End Property
    Public ReadOnly Property Booker_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Town")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' The value test here calls the Booker_Town getter, which can in turn
                        ' start a contact load.
                        If Booker_Town = "" Then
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
    ''' County allows 50 characters in the editor.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Booker_County As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(County Value)"
            Else
                ' The value is Nothing while no contact is cached, and the design-mode placeholder
                ' is used only in design mode.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.County)
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_County_Label As String
        Get
            Dim cApplicant As String = ""
            If UserGetLabelDsc("Booker_County", cApplicant) = False Then
                ' County is both the localised key and the default text.
                cApplicant = GetTextString("County", "County")
            End If
            Return cApplicant
        End Get
    End Property
    Public ReadOnly Property Booker_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_County")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode an empty County hides the field; Hide and Show from the
                        ' hook skip this test.
                        If Booker_County = "" Then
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
    ''' PostCode has a 10-character editor limit, the same as Title.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Booker_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PostCode Value)"
            Else
                ' The post code is returned as stored, with no reformatting or case change.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.PostCode)
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_PostCode_Label As String
        Get
            Dim cApplicant As String = ""
            If UserGetLabelDsc("Booker_PostCode", cApplicant) = False Then
                ' The default caption is Post Code, with a space.
                cApplicant = GetTextString("PostCode", "Post Code")
            End If
            Return cApplicant
        End Get
    End Property
    Public ReadOnly Property Booker_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_PostCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Example: in View mode under Auto, a PostCode of "" or an unloaded
                        ' contact returns False, and any non-empty text returns True.
                        If Booker_PostCode = "" Then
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
    ''' MaxLength 3 lives only in the attribute; the value is shown exactly as the contact holds it.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property Booker_CountryCode As String
        Get
            ' The design-mode placeholder is longer than the three characters the editor allows,
            ' which is harmless because this property is read-only.
            If Bootstrapper.isDesignMode Then
                Return "(CountryCode Value)"
            Else
                ' The code is returned as the contact holds it. No lookup of a country name
                ' happens here.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.CountryCode)
            End If
        End Get
    End Property
    Public ReadOnly Property Booker_CountryCode_Label As String
        Get
            Dim cApplicant As String = ""
            If UserGetLabelDsc("Booker_CountryCode", cApplicant) = False Then
                ' The default caption is Country Code.
                cApplicant = GetTextString("CountryCode", "Country Code")
            End If
            Return cApplicant
        End Get
    End Property
    Public ReadOnly Property Booker_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_CountryCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' An empty or unloaded country code hides the field in View mode.
                        If Booker_CountryCode = "" Then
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
    ''' The attribute names the CreatedDate column and gives no MaxLength, since the value is a
    ''' Date.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property Booker_CreatedDate As Date
        Get
            If Bootstrapper.isDesignMode Then
                ' The string is converted to Date on return, so this placeholder goes through the
                ' runtime's string-to-date conversion.
                Return "01-Jan-2000"
            Else
                ' Nothing converts to Date.MinValue, so an unloaded contact yields day 1, month 1,
                ' year 1 rather than an empty value.
                Return If(Me.Booker_ContactLK Is Nothing, Nothing, Me.Booker_ContactLK.CreatedDate)
            End If
        End Get
    End Property
    ''' <summary>
    ''' A user formatter wins when UserGetFormattedValue returns True. Otherwise the pattern is a
    ''' two-digit day, an abbreviated month name and a two-digit year.
    ''' </summary>
    Public ReadOnly Property Booker_CreatedDate_Formatted As String
        Get
            ' As with the captions, the user formatter gets the first chance to fill the buffer,
            ' keyed by the prefixed name.
            Dim cApplicant As String = ""
            If UserGetFormattedValue("Booker_CreatedDate", cApplicant) = False Then
                ' The month abbreviation follows CurrentUICulture, not CurrentCulture. For
                ' example, Date.MinValue in an English UI culture gives "01-Jan-01", which is what
                ' an unloaded contact shows.
                cApplicant = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_CreatedDate)
            End If
            ' A True result from UserGetFormattedValue returns whatever the hook left in the
            ' buffer, including an empty string.
            Return cApplicant
        End Get
    End Property
    ''' <summary>
    ''' Created Date has a caption and a formatted value but no visibility rule.
    ''' </summary>
    Public ReadOnly Property Booker_CreatedDate_Label As String
        Get
            Dim cApplicant As String = ""
            ' The fallback uses the bare key CreatedDate with Created Date as its default text.
            If UserGetLabelDsc("Booker_CreatedDate", cApplicant) = False Then
                cApplicant = GetTextString("CreatedDate", "Created Date")
            End If
            Return cApplicant
        End Get
    End Property


#End Region

#End Region

#Region " Events "

#End Region

End Class
