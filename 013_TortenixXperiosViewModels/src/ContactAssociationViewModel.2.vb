' Presents one contact association row for binding, within a parent
' ContactAssociationViewModelCollection, and exposes one editable field plus read-only fields of
' the linked child contact. The constructor wires the parent collection, model and lookup view
' model, optionally registers the item in the collection's VmList, and calls InitialiseViewModel
' last. Tags is the only field written back: edits go to ItemModel and flag the item, and the
' collection when attached, as modified. The ChildContactID_* values are read through
' ChildContactID_ContactLK, and each field has companion properties that resolve label, visibility
' and tooltip from user overrides first, then language strings or view-mode defaults. Job role and
' persona lookup lists come from the parent collection when there is one, so attached rows share
' them.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports VelneNor.SDK

Partial Public Class ContactAssociationViewModel
    Inherits ListModifyItemBaseViewModel

    'This is to set up the dependency lookup

    ' Section 200: Constructor
#Region "Constructor"

    ''' <summary>
    ''' Sets up state in a fixed order: parent links, model, lookup, flags, registration, then
    ''' InitialiseViewModel. InitialiseViewModel runs last so it sees every field assigned here.
    ''' With Attach True, the registration step uses Me.ParentCollection, so that member must
    ''' already resolve to a collection.
    ''' </summary>
    Public Sub New(ParentCollection As ContactAssociationViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)

        'Define the Parent Collection ViewModel
        Me.ParentListCollection = ParentCollection

        ' A Nothing parent leaves ParentViewModel unset, so the item stands alone. RootViewModel
        ' then also returns Nothing.
        If ParentCollection IsNot Nothing Then
            Me.ParentViewModel = ParentListCollection.ParentViewModel
        End If

        'Define the Model item for this viewmodel
        Me.ItemModelBase = ItemModel
        ' LKViewModel may be Nothing here. The Tags getter and LKContactAssociationViewModel then
        ' have no lookup to read from until InitLookupViewModel or other code assigns one.
        Me.LKViewModel = LKViewModel

        ' Attached also decides, inside the Tags setter, whether an edit marks the whole
        ' collection as modified.
        Me.Attached = Attach

        Me.ComplexViewModel = ComplexViewModel

        ' Registration adds this instance to the collection's list. Constructing twice with Attach
        ' True for the same row would therefore add two entries.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If

        'set the item type text tag for error processing and debugging.
        Me.ItemTypeDsc = "ContactAssociations"

        ' Called after every field above is assigned, so it sees the final ItemModelBase,
        ' LKViewModel, Attached and ComplexViewModel values.
        InitialiseViewModel()

    End Sub
#End Region

    ' Section 1000: Properties
#Region "Properties"

    ''' <summary>
    ''' Replaces LKViewModel with a new lookup view model holding a new, empty
    ''' LKContactAssociationModel. Any lookup passed to the constructor is discarded when this runs.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Me.LKViewModel = New LKContactAssociationViewModel With {.LKContactAssociationModel = New LKContactAssociationModel}

    End Sub

#Region " String Properties "

    ''' <summary>
    ''' Attribute metadata ties the property to column Tags of tblContactAssociation with a
    ''' 4000-character limit. The setter below does not check the length itself.
    ''' </summary>
    <VSEditor("tblContactAssociation", "Tags", MaxLength:=4000)>
    Public Overloads Property Tags() As String
        Get
            ' Design-time tools get fixed placeholder text, so no model or lookup is touched.
            If Bootstrapper.IsDesignMode Then
                Return ("(Tags Value)")
            End If

            ' Reads from the item model first and falls back to the lookup view model's value
            ' named "Tags". With neither present the result is Nothing, which the visibility check
            ' treats as empty.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Tags
            ElseIf Me.LKContactAssociationViewModel IsNot Nothing Then
                Return Me.LKContactAssociationViewModel.GetValue(Of String)("Tags")
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' A Nothing value is ignored, so Tags cannot be cleared to Nothing through this
            ' setter, though an empty string passes. Without an ItemModel the write is dropped,
            ' even when the getter is reading from the lookup.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' later receives the value from before the edit.
                Dim OldValue = ItemModel.Tags
                Dim Changed = ChangePropertyValue(ItemModel.Tags, Value, "Tags")

                ' Only a real change raises the Tags notification and flags the item, and the
                ' collection if attached, as modified.
                If Changed Then
                    RaisePropertyChanged("Tags")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True 'Flag the collection itself as being modified, so that it can be re-saved on close.
                    Me.Modified = True
                    ' Called last, after the model, collection and item flags are set, with the
                    ' property name and the captured prior value.
                    PropertyModified("Tags", OldValue)
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc can supply a user-specific label through Result. If it returns False, the
    ''' label comes from XperiosLanguage.GetLanguageString with key "Tags".
    ''' </summary>
    Public ReadOnly Property Tags_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Tags", Result) Then
                Result = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Three-way visibility from UserCodeCheckVisibility: Hide and Show are forced, and
    ''' Notspecified falls to a rule based on view mode.
    ''' </summary>
    Public ReadOnly Property Tags_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Tags")

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Display mode hides an empty value. For example, Tags Nothing in Display
                    ' returns False, because VB's string = treats Nothing as "", while the same
                    ' item in any other mode returns True so the field stays editable.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewmodeEnum.Display
                            If Tags = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

            End Select

            ' Reached only when UserCodeCheckVisibility returns a value none of the cases match,
            ' and the field is then hidden.
            Return False

        End Get
    End Property

    ''' <summary>
    ''' UserDefinedToolTip wins when it returns text. Both "" and Nothing compare equal to "" here,
    ''' so either one falls back to the language string keyed "Tags_ToolTip".
    ''' </summary>
    Public ReadOnly Property Tags_ToolTip() As String
        Get
            Dim result As String = Me.UserDefinedToolTip("Tags")
            If result = "" Then
                Return XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
            Else
                Return result
            End If
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Returns the base LKViewModel under its concrete lookup type. The Tags getter reads through
    ''' it when no ItemModel is set.
    ''' </summary>
    Public ReadOnly Property LKContactAssociationViewModel() As LKContactAssociationViewModel
        Get
            Return Me.LKViewModel
        End Get

    End Property

#End Region

    ' Section 10000: Persistance Layer
#Region "Persistance Layer"

    ''' <summary>
    ''' Delegates to the parent collection through a null-conditional, so a detached item with no
    ''' collection returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            Return ParentCollection?.RootViewModel
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The getter prefers the parent collection's list, so all rows of one collection see the same
    ''' job role lookup. The setter stores into the local field, which the getter reads only when
    ''' there is no parent collection.
    ''' </summary>
    Public Property JobRoleLK As List(Of LKJobRoleViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then
                Return ParentCollection.JobRoleLK
            End If
            Return m_JobRoleLK
        End Get
        Set(value As List(Of LKJobRoleViewModel))
            ' The JobRole notification is raised here only when ChangePropertyValue reports that
            ' the field actually changed.
            If ChangePropertyValue(m_JobRoleLK, value, "") Then
                RaisePropertyChanged("JobRole")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds the job role choices offered to this row in three steps: a pre-filtered result from
    ''' GetAvailableLK, else the full list through FilterLookup keyed "JobRole", else Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableJobRoleLK As List(Of LKJobRoleViewModel)
        Get

            Dim Filtered = Me.GetAvailableLK(Of LKJobRoleViewModel)

            If Filtered IsNot Nothing Then
                ' ToList builds a new list on every read, so bindings get a fresh instance each
                ' time the property is read.
                Return Filtered.ToList

            ElseIf JobRoleLK IsNot Nothing Then
                ' Reached only when GetAvailableLK gave Nothing. FilterLookup receives the field
                ' name and the full list, whether that list is shared from the parent or held
                ' locally.
                Return Me.FilterLookup("JobRole", JobRoleLK)

            Else
                Return Nothing
            End If

        End Get
    End Property

    ''' <summary>
    ''' Same sharing rule as JobRoleLK: the parent collection's persona list takes priority, and the
    ''' local field is read only when the row has no parent.
    ''' </summary>
    Public Property PersonaLK As List(Of LKPersonaViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then
                Return ParentCollection.PersonaLK
            End If
            Return m_PersonaLK
        End Get
        Set(value As List(Of LKPersonaViewModel))
            ' The Persona notification is raised only when ChangePropertyValue reports a change to
            ' the local field.
            If ChangePropertyValue(m_PersonaLK, value, "") Then
                RaisePropertyChanged("Persona")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same three-step choice as AvailableJobRoleLK, using the persona list and the "Persona" field
    ''' name.
    ''' </summary>
    Public ReadOnly Property AvailablePersonaLK As List(Of LKPersonaViewModel)
        Get

            Dim Filtered = Me.GetAvailableLK(Of LKPersonaViewModel)

            If Filtered IsNot Nothing Then
                Return Filtered.ToList

            ElseIf PersonaLK IsNot Nothing Then
                Return Me.FilterLookup("Persona", PersonaLK)

            Else
                Return Nothing
            End If

        End Get
    End Property

    ''' <summary>
    ''' Child contact fields are read-only projections of ChildContactID_ContactLK. The attribute
    ''' records the source column in tblContact and its 100-character limit.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property ChildContactID_ContactName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(ContactName Value)")
            End If

            ' The null-conditional yields Nothing when no child contact is resolved, which the
            ' matching _Visible property hides in Display mode.
            Return ChildContactID_ContactLK?.ContactName
        End Get
    End Property

    Public ReadOnly Property ChildContactID_ContactName_Label() As String
        Get
            Dim Result As String = ""
            ' The user override is looked up under the prefixed name "ChildContactID_ContactName",
            ' while the language fallback uses the plain key "ContactName".
            If Not UserGetLabelDsc("ChildContactID_ContactName", Result) Then
                Result = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' For example, an unresolved contact in Display mode gives ContactName Nothing, which equals
    ''' "" here, so the property returns False. In edit modes it returns True.
    ''' </summary>
    Public ReadOnly Property ChildContactID_ContactName_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ChildContactID_ContactName")

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewmodeEnum.Display
                            If ChildContactID_ContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Attribute links the flag to tblContact's Individual column. It is Boolean, so no MaxLength
    ''' applies.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property ChildContactID_Individual() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return (False)
            End If

            ' If(..., False) turns a missing contact, where the null-conditional yields Nothing,
            ' into False rather than an empty Boolean?.
            Return If(ChildContactID_ContactLK?.Individual, False)
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Individual_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ChildContactID_Individual", Result) Then
                Result = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the text fields, Notspecified shows this flag in every view mode, because a Boolean
    ''' has no empty state to hide on.
    ''' </summary>
    Public ReadOnly Property ChildContactID_Individual_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ChildContactID_Individual")

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' The only branch of this inner Select, so the view mode does not affect
                        ' the result here.
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

            End Select

            ' Any value of UserCodeCheckVisibility other than the three handled cases hides the
            ' flag.
            Return False

        End Get
    End Property

    ''' <summary>
    ''' Title has a 10-character limit in the attribute, the shortest of the text fields here.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property ChildContactID_Title() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(Title Value)")
            End If

            ' Nothing when the child contact lookup is not resolved.
            Return ChildContactID_ContactLK?.Title
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Title_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ChildContactID_Title", Result) Then
                Result = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Title_Visible() As Boolean
        Get

            ' In Display mode a contact whose Title is "" or Nothing hides the field. Forced Hide
            ' or Show from user code overrides that rule.
            Select Case UserCodeCheckVisibility("ChildContactID_Title")

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewmodeEnum.Display
                            If ChildContactID_Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' FirstName is limited to 30 characters, the same as MiddleName and LastName below.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ChildContactID_FirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(FirstName Value)")
            End If

            Return ChildContactID_ContactLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property ChildContactID_FirstName_Label() As String
        Get
            Dim Result As String = ""
            ' User override key "ChildContactID_FirstName", and language key "FirstName" when
            ' there is no override.
            If Not UserGetLabelDsc("ChildContactID_FirstName", Result) Then
                Result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ChildContactID_FirstName_Visible() As Boolean
        Get

            ' Same rule as the other text fields: empty in Display hides, and any other mode shows
            ' even an empty value.
            Select Case UserCodeCheckVisibility("ChildContactID_FirstName")

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewmodeEnum.Display
                            If ChildContactID_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Middle name from the resolved child contact, with a placeholder at design time.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property ChildContactID_MiddleName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(MiddleName Value)")
            End If

            Return ChildContactID_ContactLK?.MiddleName
        End Get
    End Property

    Public ReadOnly Property ChildContactID_MiddleName_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ChildContactID_MiddleName", Result) Then
                Result = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ChildContactID_MiddleName_Visible() As Boolean
        Get

            ' For example, a contact with no middle name viewed in Display mode returns False, so
            ' the empty row is not shown.
            Select Case UserCodeCheckVisibility("ChildContactID_MiddleName")

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewmodeEnum.Display
                            If ChildContactID_MiddleName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Last name from the child contact, with a 30-character limit in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ChildContactID_LastName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(LastName Value)")
            End If

            Return ChildContactID_ContactLK?.LastName
        End Get
    End Property

    Public ReadOnly Property ChildContactID_LastName_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ChildContactID_LastName", Result) Then
                Result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ChildContactID_LastName_Visible() As Boolean
        Get

            ' Hidden when empty only in Display mode. Forced Show displays even an empty last
            ' name.
            Select Case UserCodeCheckVisibility("ChildContactID_LastName")

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewmodeEnum.Display
                            If ChildContactID_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' KnownAs allows up to 100 characters, the same limit as ContactName.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property ChildContactID_KnownAs() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(KnownAs Value)")
            End If

            Return ChildContactID_ContactLK?.KnownAs
        End Get
    End Property

    Public ReadOnly Property ChildContactID_KnownAs_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ChildContactID_KnownAs", Result) Then
                Result = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ChildContactID_KnownAs_Visible() As Boolean
        Get

            ' Empty KnownAs in Display mode returns False, and every other view mode returns True.
            Select Case UserCodeCheckVisibility("ChildContactID_KnownAs")

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewmodeEnum.Display
                            If ChildContactID_KnownAs = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Email and WorkEmail below both carry a 100-character limit in their attributes.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property ChildContactID_Email() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(Email Value)")
            End If

            Return ChildContactID_ContactLK?.Email
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Email_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ChildContactID_Email", Result) Then
                Result = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Email_Visible() As Boolean
        Get

            ' Display mode hides the row when the contact has no email. Edit modes keep it
            ' visible.
            Select Case UserCodeCheckVisibility("ChildContactID_Email")

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewmodeEnum.Display
                            If ChildContactID_Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Work email read from the child contact lookup. It is Nothing when no contact is resolved.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property ChildContactID_WorkEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(WorkEmail Value)")
            End If

            Return ChildContactID_ContactLK?.WorkEmail
        End Get
    End Property

    Public ReadOnly Property ChildContactID_WorkEmail_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ChildContactID_WorkEmail", Result) Then
                Result = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ChildContactID_WorkEmail_Visible() As Boolean
        Get

            ' Same empty-in-Display rule as Email, checked independently, so a contact can show
            ' one email field and hide the other.
            Select Case UserCodeCheckVisibility("ChildContactID_WorkEmail")

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewmodeEnum.Display
                            If ChildContactID_WorkEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Web site URL allows 256 characters, the longest of the child contact text fields here.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property ChildContactID_WebSiteURL() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(WebSiteURL Value)")
            End If

            Return ChildContactID_ContactLK?.WebSiteURL
        End Get
    End Property

    Public ReadOnly Property ChildContactID_WebSiteURL_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ChildContactID_WebSiteURL", Result) Then
                Result = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ChildContactID_WebSiteURL_Visible() As Boolean
        Get

            ' Hidden in Display mode only when the URL is "" or Nothing.
            Select Case UserCodeCheckVisibility("ChildContactID_WebSiteURL")

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewmodeEnum.Display
                            If ChildContactID_WebSiteURL = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Phone fields, LandLine1 through Mobile2, each carry a 20-character limit in their
    ''' attributes.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property ChildContactID_LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(LandLine1 Value)")
            End If

            Return ChildContactID_ContactLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property ChildContactID_LandLine1_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ChildContactID_LandLine1", Result) Then
                Result = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ChildContactID_LandLine1_Visible() As Boolean
        Get

            ' A missing contact gives Nothing, which counts as empty, so Display mode hides the
            ' field.
            Select Case UserCodeCheckVisibility("ChildContactID_LandLine1")

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewmodeEnum.Display
                            If ChildContactID_LandLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Second land line, read the same way as LandLine1.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property ChildContactID_LandLine2() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(LandLine2 Value)")
            End If

            Return ChildContactID_ContactLK?.LandLine2
        End Get
    End Property

    Public ReadOnly Property ChildContactID_LandLine2_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ChildContactID_LandLine2", Result) Then
                Result = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ChildContactID_LandLine2_Visible() As Boolean
        Get

            ' Visibility of each phone field is decided separately, so in Display mode only the
            ' numbers that are filled in are shown.
            Select Case UserCodeCheckVisibility("ChildContactID_LandLine2")

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewmodeEnum.Display
                            If ChildContactID_LandLine2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' First mobile number from the child contact lookup.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property ChildContactID_Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(Mobile1 Value)")
            End If

            Return ChildContactID_ContactLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Mobile1_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ChildContactID_Mobile1", Result) Then
                Result = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Mobile1_Visible() As Boolean
        Get

            ' User code can force Show or Hide. Otherwise an empty value is hidden only in Display
            ' mode.
            Select Case UserCodeCheckVisibility("ChildContactID_Mobile1")

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewmodeEnum.Display
                            If ChildContactID_Mobile1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Second mobile number, and Nothing when no child contact is resolved.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property ChildContactID_Mobile2() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(Mobile2 Value)")
            End If

            Return ChildContactID_ContactLK?.Mobile2
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Mobile2_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ChildContactID_Mobile2", Result) Then
                Result = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Mobile2_Visible() As Boolean
        Get

            ' For example, a contact with Mobile1 set and Mobile2 empty, viewed in Display mode,
            ' shows Mobile1 and hides Mobile2.
            Select Case UserCodeCheckVisibility("ChildContactID_Mobile2")

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewmodeEnum.Display
                            If ChildContactID_Mobile2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Address lines and Town each carry a 50-character limit in their attributes.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ChildContactID_AddressLine1() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(AddressLine1 Value)")
            End If

            Return ChildContactID_ContactLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property ChildContactID_AddressLine1_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ChildContactID_AddressLine1", Result) Then
                Result = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ChildContactID_AddressLine1_Visible() As Boolean
        Get

            ' First address line is hidden in Display mode when empty, and shown in every other
            ' mode.
            Select Case UserCodeCheckVisibility("ChildContactID_AddressLine1")

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewmodeEnum.Display
                            If ChildContactID_AddressLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Second address line, read from the same child contact lookup as the first.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ChildContactID_AddressLine2() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(AddressLine2 Value)")
            End If

            Return ChildContactID_ContactLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property ChildContactID_AddressLine2_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ChildContactID_AddressLine2", Result) Then
                Result = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ChildContactID_AddressLine2_Visible() As Boolean
        Get

            ' Checked on its own, so in Display mode a contact with only AddressLine1 shows one
            ' line and hides this one.
            Select Case UserCodeCheckVisibility("ChildContactID_AddressLine2")

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewmodeEnum.Display
                            If ChildContactID_AddressLine2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Town from the child contact, with a design-time placeholder like the other fields.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property ChildContactID_Town() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(Town Value)")
            End If

            Return ChildContactID_ContactLK?.Town
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Town_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ChildContactID_Town", Result) Then
                Result = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Town_Visible() As Boolean
        Get

            ' Last of the repeated visibility blocks: forced Hide or Show from user code first,
            ' then the empty-in-Display rule.
            Select Case UserCodeCheckVisibility("ChildContactID_Town")

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewmodeEnum.Display
                            If ChildContactID_Town = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

            End Select

            ' Any value of UserCodeCheckVisibility outside the three handled cases hides Town.
            Return False

        End Get
    End Property

End Class
