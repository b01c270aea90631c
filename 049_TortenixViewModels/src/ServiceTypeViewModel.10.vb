' Exposes the manager's and assistant manager's user details on the service type record view
' model, each read from a lookup entry found by user ID, along with a label and a visibility flag
' for each field. Labels come from UserGetLabelDsc, keyed by the field's property name, and fall
' back to EnsembleViewModel.GetTextString. Visibility comes from UserCodeCheckVisibility, and for
' some fields also from ViewMode and whether the value is empty. Every AssistantManager_ field
' reads through the AssistantManager_UserLK getter, which caches the matching UserLK entry until
' the ID changes. PropertyModified runs the base handling first and then raises extra change
' notifications for dependent properties.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class ServiceTypeViewModel

    Inherits RecordCardBaseViewModel(Of Tortenix.Models.ServiceTypeModel)

#Region " Fields "

#End Region

#Region " Foreign Key Properties "

    ''' <summary>
    ''' The key passed to UserGetLabelDsc comes from NameOf, so a user-defined label for this field
    ''' is stored under the exact property name "Manager_BlockAllCommunication"; renaming that
    ''' property silently changes the key.
    ''' </summary>
    Public ReadOnly Property Manager_BlockAllCommunication_Label As String
        Get

            'Check user defined text and return if specified
            Dim sVal As String = ""
            ' When UserGetLabelDsc returns True, sVal holds the user-defined text and is returned;
            ' otherwise sVal is ignored and the shared text entry is used.
            If UserGetLabelDsc(NameOf(Manager_BlockAllCommunication), sVal) Then
                Return sVal
            End If

            ' The text key "BlockAllCommunication" is also used by
            ' AssistantManager_BlockAllCommunication_Label, so both fields show the same default
            ' text unless one has its own user-defined label.
            Return EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")

        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from UserCodeCheckVisibility are final; under CheckData this Boolean field is
    ''' shown in View mode and in every other mode alike, because there is no empty value to test.
    ''' </summary>
    Public ReadOnly Property Manager_BlockAllCommunication_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(Manager_BlockAllCommunication))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.CheckData

                    If (Me.ViewMode = ViewModeEnum.View) Then Return True
                    Return True

            End Select

            ' Reached only when UserCodeCheckVisibility returns something other than Hide, Show or
            ' CheckData, in which case the field is hidden.
            Return False

        End Get
    End Property

    ''' <summary>
    ''' Reads Archive from the manager's lookup entry obtained through Manager_UserLK; it is False
    ''' in design mode and whenever no manager entry is resolved.
    ''' </summary>
    <VSEditor("tblUser", "Archive")>
    Public ReadOnly Property Manager_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode = True Then Return False
            Dim pVal As LKUserViewModel = Me.Manager_UserLK

            'If the value is not nothing then return the value
            If pVal IsNot Nothing Then Return pVal.Archive

            Return False
        End Get
    End Property

    Public ReadOnly Property Manager_Archive_Label As String
        Get

            'Check user defined text and return if specified
            Dim sVal As String = ""
            If UserGetLabelDsc(NameOf(Manager_Archive), sVal) Then
                Return sVal
            End If

            ' The "Archive" text key is shared with AssistantManager_Archive_Label, so changing
            ' its text affects both fields.
            Return EnsembleViewModel.GetTextString("Archive", "Archive")

        End Get
    End Property

    ''' <summary>
    ''' Follows the same rules as Manager_BlockAllCommunication_Visible: CheckData always shows this
    ''' field.
    ''' </summary>
    Public ReadOnly Property Manager_Archive_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(Manager_Archive))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.CheckData

                    If (Me.ViewMode = ViewModeEnum.View) Then Return True
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Resolves the nullable AssistantManager ID to its entry in the UserLK list and caches it in
    ''' m_AssistantManager_UserLK. All AssistantManager_ detail properties below read through this
    ''' getter, so while a match exists the list is scanned at most once per ID change.
    ''' </summary>
    Public Property AssistantManager_UserLK() As LKUserViewModel
        Get

            ' With no ID set, Nothing is returned and the cache is left untouched.
            If Me.AssistantManager.HasValue Then

                ' Without a loaded UserLK list nothing can be resolved; the cache is not cleared,
                ' and a later call made after UserLK is filled resolves normally.
                If Me.UserLK Is Nothing Then Return Nothing

                'Lazy load a single object until the entity changes
                If Me.m_AssistantManager_UserLK Is Nothing OrElse Me.m_AssistantManager_UserLK.ID <> Me.AssistantManager Then

                    ' Example: AssistantManager is 7 and the cache holds ID 5, so the cache is
                    ' cleared and UserLK is scanned; the entry with ID 7 is cached, and later
                    ' calls with ID 7 return it without a scan. If no entry has ID 7, the cache
                    ' stays Nothing and every call scans again.
                    Me.m_AssistantManager_UserLK = Nothing

                    'Populate the lazy loaded object from the foreign key object list
                    For Each refObject As LKUserViewModel In Me.UserLK
                        If refObject.ID = Me.AssistantManager Then
                            'Set the lazy loaded object
                            Me.m_AssistantManager_UserLK = refObject
                            ' The first entry with a matching ID wins; any later duplicates are
                            ' never reached.
                            Exit For
                        End If
                    Next

                End If

                ' If no entry matches, the cache is left empty and Nothing is returned.
                Return Me.m_AssistantManager_UserLK

            Else
                Return Nothing
            End If

        End Get
        Set(value As LKUserViewModel)

            'Set the LKUserViewModel object
            Me.m_AssistantManager_UserLK = value

            'if the current object is not nothing and its value is different then update the property
            If Not Me.m_AssistantManager_UserLK Is Nothing AndAlso (Me.AssistantManager <> Me.m_AssistantManager_UserLK.ID OrElse Me.AssistantManager Is Nothing) Then

                ' AssistantManager is nullable, so AssistantManager <> ID yields Nothing rather
                ' than True when AssistantManager is Nothing; the explicit Is Nothing test is what
                ' lets a first assignment through. Example: AssistantManager is Nothing and value
                ' has ID 9, so AssistantManager becomes 9.
                Me.AssistantManager = Me.m_AssistantManager_UserLK.ID
                ' The record is marked modified only when the ID really changes. Assigning the
                ' entry already selected, or assigning Nothing, leaves both Modified and
                ' AssistantManager unchanged. After Nothing is assigned the cache is empty, so the
                ' next get rescans UserLK and finds the entry for the unchanged ID again.
                Me.Modified = True

            End If

        End Set

    End Property

    ''' <summary>
    ''' Returns a fixed marker string in design mode; otherwise it returns the DisplayName of the
    ''' resolved entry, or Nothing when no assistant manager is resolved.
    ''' </summary>
    Public ReadOnly Property AssistantManager_DisplayName() As String
        Get

            'If in design mode, return a hard coded string
            If Bootstrapper.isDesignMode = True Then Return "(DisplayName)"

            'Get the lookup object
            Dim pVal As LKUserViewModel = Me.AssistantManager_UserLK

            'If not nothing then return the value
            If pVal IsNot Nothing Then Return pVal.DisplayName

            ' Return Nothing, if we are here then the value is nothing. 
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' Like each AssistantManager_ string field, this reads one member of the resolved lookup entry
    ''' and returns Nothing when none is resolved; the VSEditor arguments are attribute data and are
    ''' not read by this getter.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property AssistantManager_EmailSignature() As String
        Get

            'If in design mode, return a hard coded string
            If Bootstrapper.isDesignMode = True Then Return "(EmailSignature Value)"

            'Get the lookup object
            Dim pVal As LKUserViewModel = Me.AssistantManager_UserLK

            'If not nothing then return the value
            If pVal IsNot Nothing Then Return pVal.EmailSignature

            ' Return Nothing, if we are here then the value is nothing. 
            Return Nothing

        End Get
    End Property

    Public ReadOnly Property AssistantManager_EmailSignature_Label As String
        Get

            ' Resolved the same way as the other labels: user-defined text keyed by the property
            ' name first, then GetTextString with a readable default.
            Dim sVal As String = ""

            'Try User Defined Field
            If UserGetLabelDsc(NameOf(AssistantManager_EmailSignature), sVal) Then
                Return sVal
            End If


            'Default
            Return EnsembleViewModel.GetTextString("EmailSignature", "Email Signature")

        End Get
    End Property

    ''' <summary>
    ''' Under CheckData, only View mode can hide this field; in any other view mode it stays visible
    ''' even when the signature is empty.
    ''' </summary>
    Public ReadOnly Property AssistantManager_EmailSignature_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(AssistantManager_EmailSignature))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.CheckData

                    If (Me.ViewMode = ViewModeEnum.View) Then
                        ' VB's = treats a Nothing string as equal to "", so an unresolved
                        ' assistant manager, whose signature reads as Nothing, also hides the
                        ' field here.
                        If AssistantManager_EmailSignature = "" Then Return False
                        Return True
                    End If
                    Return True

            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' False in design mode and when no entry is resolved; only a resolved entry supplies its own
    ''' LicenceAllocated value.
    ''' </summary>
    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property AssistantManager_LicenceAllocated() As Boolean
        Get
            If Bootstrapper.isDesignMode = True Then Return False

            Dim pVal As LKUserViewModel = Me.AssistantManager_UserLK

            'If the value is not nothing then return the value
            If pVal IsNot Nothing Then Return pVal.LicenceAllocated

            Return False
        End Get
    End Property

    Public ReadOnly Property AssistantManager_LicenceAllocated_Label As String
        Get

            'Check user defined text and return if specified
            Dim sVal As String = ""
            If UserGetLabelDsc(NameOf(AssistantManager_LicenceAllocated), sVal) Then
                Return sVal
            End If

            'Return default
            Return EnsembleViewModel.GetTextString("LicenceAllocated", "Licence Allocated")

        End Get
    End Property

    ''' <summary>
    ''' Being a Boolean field, it has no empty case, so CheckData shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property AssistantManager_LicenceAllocated_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(AssistantManager_LicenceAllocated))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.CheckData

                    If (Me.ViewMode = ViewModeEnum.View) Then Return True
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' In design mode the fixed text "(Theme Value)" is returned; it is not empty, so the View-mode
    ''' emptiness test in AssistantManager_Theme_Visible does not hide it.
    ''' </summary>
    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property AssistantManager_Theme() As String
        Get

            If Bootstrapper.isDesignMode = True Then Return "(Theme Value)"

            Dim pVal As LKUserViewModel = Me.AssistantManager_UserLK

            'If the value is not nothing then return the value
            If pVal IsNot Nothing Then Return pVal.Theme

            ' Returns Nothing when no assistant manager is resolved, which the visibility check
            ' treats the same as an empty theme.
            Return Nothing

        End Get
    End Property


    Public ReadOnly Property AssistantManager_Theme_Label As String
        Get

            'Check user defined text and return if specified
            Dim sVal As String = ""
            If UserGetLabelDsc(NameOf(AssistantManager_Theme), sVal) Then
                Return sVal
            End If

            Return EnsembleViewModel.GetTextString("Theme", "Theme")

        End Get
    End Property

    Public ReadOnly Property AssistantManager_Theme_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(AssistantManager_Theme))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.CheckData

                    If (Me.ViewMode = ViewModeEnum.View) Then
                        ' Reading AssistantManager_Theme goes through AssistantManager_UserLK,
                        ' which may scan UserLK when the cached entry does not match the current
                        ' ID.
                        If Me.AssistantManager_Theme = "" Then Return False
                        Return True
                    End If
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Although it is tagged with "tblContact", this value is read from the same LKUserViewModel
    ''' entry as the "tblUser" fields above.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property AssistantManager_WorkEmail() As String
        Get

            'If in design mode, return a hard coded string
            If Bootstrapper.isDesignMode = True Then Return "(WorkEmail Value)"

            'Get the lookup object
            Dim pVal As LKUserViewModel = Me.AssistantManager_UserLK

            'If not nothing then return the value
            If pVal IsNot Nothing Then Return pVal.WorkEmail

            ' Return Nothing, if we are here then the value is nothing. 
            Return Nothing

        End Get
    End Property

    Public ReadOnly Property AssistantManager_WorkEmail_Label As String
        Get

            Dim sVal As String = ""

            'Try User Defined Field
            If UserGetLabelDsc(NameOf(AssistantManager_WorkEmail), sVal) Then
                Return sVal
            End If


            'Default
            Return EnsembleViewModel.GetTextString("WorkEmail", "Work Email")

        End Get
    End Property

    ''' <summary>
    ''' Under CheckData in View mode, the field is hidden when the work email is Nothing or "", and
    ''' otherwise shown; in other modes it is always shown.
    ''' </summary>
    Public ReadOnly Property AssistantManager_WorkEmail_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(AssistantManager_WorkEmail))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.CheckData

                    If (Me.ViewMode = ViewModeEnum.View) Then
                        If AssistantManager_WorkEmail = "" Then Return False
                        Return True
                    End If
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Returns the resolved entry's Email, or Nothing, which AssistantManager_Email_Visible then
    ''' treats as empty in View mode.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property AssistantManager_Email() As String
        Get

            'If in design mode, return a hard coded string
            If Bootstrapper.isDesignMode = True Then Return "(Email Value)"

            'Get the lookup object
            Dim pVal As LKUserViewModel = Me.AssistantManager_UserLK

            'If not nothing then return the value
            If pVal IsNot Nothing Then Return pVal.Email

            ' Return Nothing, if we are here then the value is nothing. 
            Return Nothing

        End Get
    End Property

    Public ReadOnly Property AssistantManager_Email_Label As String
        Get

            Dim sVal As String = ""

            'Try User Defined Field
            If UserGetLabelDsc(NameOf(AssistantManager_Email), sVal) Then
                Return sVal
            End If


            'Default
            Return EnsembleViewModel.GetTextString("Email", "Email")

        End Get
    End Property

    Public ReadOnly Property AssistantManager_Email_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(AssistantManager_Email))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.CheckData

                    If (Me.ViewMode = ViewModeEnum.View) Then
                        ' Both Nothing and "" satisfy this test, so a missing lookup entry and a
                        ' blank email both hide the field in View mode.
                        If AssistantManager_Email = "" Then Return False
                        Return True
                    End If
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' The MaxLength given in VSEditor is only attribute data here; the getter returns whatever
    ''' Title the lookup entry holds.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property AssistantManager_Title() As String
        Get

            'If in design mode, return a hard coded string
            If Bootstrapper.isDesignMode = True Then Return "(Title Value)"

            'Get the lookup object
            Dim pVal As LKUserViewModel = Me.AssistantManager_UserLK

            'If not nothing then return the value
            If pVal IsNot Nothing Then Return pVal.Title

            ' Return Nothing, if we are here then the value is nothing. 
            Return Nothing

        End Get
    End Property

    Public ReadOnly Property AssistantManager_Title_Label As String
        Get

            Dim sVal As String = ""

            'Try User Defined Field
            If UserGetLabelDsc(NameOf(AssistantManager_Title), sVal) Then
                Return sVal
            End If


            'Default
            Return EnsembleViewModel.GetTextString("Title", "Title")

        End Get
    End Property

    Public ReadOnly Property AssistantManager_Title_Visible As Boolean
        Get

            ' Same CheckData rule as the other string fields: hidden only in View mode and only
            ' when the title is Nothing or "".
            Select Case Me.UserCodeCheckVisibility(NameOf(AssistantManager_Title))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.CheckData

                    If (Me.ViewMode = ViewModeEnum.View) Then
                        If AssistantManager_Title = "" Then Return False
                        Return True
                    End If
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Returns the resolved entry's FirstName, or a fixed marker in design mode so the designer
    ''' shows text.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property AssistantManager_FirstName() As String
        Get

            'If in design mode, return a hard coded string
            If Bootstrapper.isDesignMode = True Then Return "(FirstName Value)"

            'Get the lookup object
            Dim pVal As LKUserViewModel = Me.AssistantManager_UserLK

            'If not nothing then return the value
            If pVal IsNot Nothing Then Return pVal.FirstName

            ' Return Nothing, if we are here then the value is nothing. 
            Return Nothing

        End Get
    End Property

    Public ReadOnly Property AssistantManager_FirstName_Label As String
        Get

            Dim sVal As String = ""

            'Try User Defined Field
            If UserGetLabelDsc(NameOf(AssistantManager_FirstName), sVal) Then
                Return sVal
            End If


            'Default
            Return EnsembleViewModel.GetTextString("FirstName", "First Name")

        End Get
    End Property

    Public ReadOnly Property AssistantManager_FirstName_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(AssistantManager_FirstName))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.CheckData

                    If (Me.ViewMode = ViewModeEnum.View) Then
                        ' Hides an empty first name in View mode; in edit modes the field remains
                        ' visible so a value can be seen being absent.
                        If AssistantManager_FirstName = "" Then Return False
                        Return True
                    End If
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Returns the resolved entry's LastName, or Nothing when AssistantManager is unset or has no
    ''' match in UserLK.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property AssistantManager_LastName() As String
        Get

            'If in design mode, return a hard coded string
            If Bootstrapper.isDesignMode = True Then Return "(LastName Value)"

            'Get the lookup object
            Dim pVal As LKUserViewModel = Me.AssistantManager_UserLK

            'If not nothing then return the value
            If pVal IsNot Nothing Then Return pVal.LastName

            ' Return Nothing, if we are here then the value is nothing. 
            Return Nothing

        End Get
    End Property

    Public ReadOnly Property AssistantManager_LastName_Label As String
        Get

            Dim sVal As String = ""

            'Try User Defined Field
            If UserGetLabelDsc(NameOf(AssistantManager_LastName), sVal) Then
                Return sVal
            End If


            'Default
            Return EnsembleViewModel.GetTextString("LastName", "Last Name")

        End Get
    End Property

    Public ReadOnly Property AssistantManager_LastName_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(AssistantManager_LastName))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.CheckData

                    If (Me.ViewMode = ViewModeEnum.View) Then
                        ' In View mode, a Nothing or "" last name hides the field.
                        If AssistantManager_LastName = "" Then Return False
                        Return True
                    End If
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Returns the resolved entry's Mobile1, or Nothing when no assistant manager entry is found.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property AssistantManager_Mobile1() As String
        Get

            'If in design mode, return a hard coded string
            If Bootstrapper.isDesignMode = True Then Return "(Mobile1 Value)"

            'Get the lookup object
            Dim pVal As LKUserViewModel = Me.AssistantManager_UserLK

            'If not nothing then return the value
            If pVal IsNot Nothing Then Return pVal.Mobile1

            ' Return Nothing, if we are here then the value is nothing. 
            Return Nothing

        End Get
    End Property

    Public ReadOnly Property AssistantManager_Mobile1_Label As String
        Get

            Dim sVal As String = ""

            'Try User Defined Field
            If UserGetLabelDsc(NameOf(AssistantManager_Mobile1), sVal) Then
                Return sVal
            End If


            'Default
            Return EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")

        End Get
    End Property

    Public ReadOnly Property AssistantManager_Mobile1_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility(NameOf(AssistantManager_Mobile1))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.CheckData

                    If (Me.ViewMode = ViewModeEnum.View) Then
                        ' In View mode, a Nothing or "" mobile number hides the field.
                        If AssistantManager_Mobile1 = "" Then Return False
                        Return True
                    End If
                    Return True

            End Select

            Return False

        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property AssistantManager_ZendevioContactID() As Guid?
        Get

            ' Design mode returns a fixed parsed Guid, so HasValue is True and the View-mode check
            ' in AssistantManager_ZendevioContactID_Visible does not hide it.
            If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Dim pVal As LKUserViewModel = Me.AssistantManager_UserLK

            'If the value is not nothing then return the value
            If pVal IsNot Nothing Then Return pVal.ZendevioContactID

            ' Returning Nothing from a Guid? property gives a value whose HasValue is False.
            Return Nothing

        End Get
    End Property

    Public ReadOnly Property AssistantManager_ZendevioContactID_Label() As String
        Get

            'Check user defined text and return if specified
            Dim sVal As String = ""
            If UserGetLabelDsc(NameOf(AssistantManager_ZendevioContactID), sVal) Then
                Return sVal
            End If

            Return EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")

        End Get
    End Property

    Public ReadOnly Property AssistantManager_ZendevioContactID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(AssistantManager_ZendevioContactID))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.CheckData

                    If (Me.ViewMode = ViewModeEnum.View) Then
                        ' A nullable Guid cannot be compared with "", so emptiness is tested with
                        ' HasValue: the field is hidden in View mode when no entry is resolved or
                        ' the entry's value has none.
                        If Not AssistantManager_ZendevioContactID.HasValue Then Return False
                        Return True
                    End If
                    Return True

            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property AssistantManager_BlockAllCommunication() As Boolean
        Get
            ' False in design mode and whenever no assistant manager entry is resolved.
            If Bootstrapper.isDesignMode = True Then Return False
            Dim pVal As LKUserViewModel = Me.AssistantManager_UserLK

            'If the value is not nothing then return the value
            If pVal IsNot Nothing Then Return pVal.BlockAllCommunication

            Return False
        End Get
    End Property

    Public ReadOnly Property AssistantManager_BlockAllCommunication_Label As String
        Get

            'Check user defined text and return if specified
            Dim sVal As String = ""
            If UserGetLabelDsc(NameOf(AssistantManager_BlockAllCommunication), sVal) Then
                Return sVal
            End If

            Return EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")

        End Get
    End Property

    Public ReadOnly Property AssistantManager_BlockAllCommunication_Visible As Boolean
        Get

            ' CheckData shows this Boolean field in every view mode; only Hide, or an unrecognised
            ' result, hides it.
            Select Case Me.UserCodeCheckVisibility(NameOf(AssistantManager_BlockAllCommunication))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.CheckData

                    If (Me.ViewMode = ViewModeEnum.View) Then Return True
                    Return True

            End Select

            Return False

        End Get
    End Property

    <VSEditor("tblUser", "Archive")>
    Public ReadOnly Property AssistantManager_Archive As Boolean
        Get
            ' Mirrors Manager_Archive, but reads through AssistantManager_UserLK instead of
            ' Manager_UserLK.
            If Bootstrapper.isDesignMode = True Then Return False
            Dim pVal As LKUserViewModel = Me.AssistantManager_UserLK

            'If the value is not nothing then return the value
            If pVal IsNot Nothing Then Return pVal.Archive

            Return False
        End Get
    End Property

    Public ReadOnly Property AssistantManager_Archive_Label As String
        Get

            'Check user defined text and return if specified
            Dim sVal As String = ""
            If UserGetLabelDsc(NameOf(AssistantManager_Archive), sVal) Then
                Return sVal
            End If

            ' The default text is shared with Manager_Archive_Label through the "Archive" key; the
            ' user-defined label is looked up under this property's own name.
            Return EnsembleViewModel.GetTextString("Archive", "Archive")

        End Get
    End Property

    Public ReadOnly Property AssistantManager_Archive_Visible As Boolean
        Get

            ' A Boolean field: CheckData shows it regardless of view mode.
            Select Case Me.UserCodeCheckVisibility(NameOf(AssistantManager_Archive))
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.CheckData

                    If (Me.ViewMode = ViewModeEnum.View) Then Return True
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh instance on every read, for designer bindings: an empty ServiceTypeModel as
    ''' ItemModel, and an LKServiceTypeViewModel wrapping an empty LKServiceTypeModel as
    ''' LKViewModel, so bindings through either object find a non-Nothing target.
    ''' </summary>
    Public Shared ReadOnly Property ServiceTypeViewModel_DesignMode As ServiceTypeViewModel
        Get
            Dim vm As New ServiceTypeViewModel()
            With vm
                Dim md As New Tortenix.Models.ServiceTypeModel()
                .ItemModel = md
                Dim lkm As New LKServiceTypeModel()
                Dim lkvm As New LKServiceTypeViewModel()
                ' The lookup view model is given its model before being attached as LKViewModel,
                ' so the instance is fully wired when it is returned.
                lkvm.LKServiceTypeModel = lkm
                .LKViewModel = lkvm
            End With
            Return vm
        End Get
    End Property


    Public ReadOnly Property MediaData As Byte()
        Get
            ' Returns Nothing in design mode; otherwise it returns the m_MediaData array reference
            ' itself.
            If Bootstrapper.isDesignMode Then Return Nothing
            Return Me.m_MediaData
        End Get
    End Property

#End Region

#Region " PropertyModified "

    ''' <summary>
    ''' Every property change arrives here by name. The base implementation runs first with the same
    ''' arguments, including SetModified, and only then are the dependent properties announced.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of T)(PropertyName As String, OldValue As T, Optional SetModified As Boolean = True)

        MyBase.PropertyModified(PropertyName, OldValue, SetModified)

        Select Case PropertyName

            ' These four visibility properties are raised so that bindings re-read them whenever
            ' ServiceTypeCategory changes; any new property whose visibility follows the category
            ' must be added to this list.
            Case NameOf(ServiceTypeCategory)

                RaisePropertyChanged(NameOf(DaysEvaluationOffersOpen_Visible))
                RaisePropertyChanged(NameOf(DaysWaitingListInvitesOpen_Visible))
                RaisePropertyChanged(NameOf(InviteOpenPeriodText_Visible))
                RaisePropertyChanged(NameOf(BookingType_Visible))

            Case NameOf(BookingType)

                ' A BookingType change raises one notification with an empty name instead of
                ' naming its dependent properties; any property name not matched above gets no
                ' notification beyond the base handling.
                RaisePropertyChanged("")

        End Select

    End Sub

#End Region

End Class
