' Exposes one contact-association record to UI bindings, with a value, a label and a visibility
' getter for each field. Values are read from the LKContactAssociationModel kept in the base
' class's LKBaseModel. In design mode, or before a model is assigned, the getters return fixed
' literal text, a parsed GUID or False instead. Labels and visibility go through the base class's
' per-field user settings, keyed by the field's name. Composite members such as the display name,
' JobRoleTitle, the Email and SMS buttons and the add tooltip also read the parent
' LKContactAssociationViewModelCollection and its communications view model. EnsureItemLoadedAsync
' fills the model on demand through the contact-association proxy.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

Public Class LKContactAssociationViewModel
    Inherits LKBaseViewModel
    Implements ILKContactAssociationViewModel

    ''' <summary>
    ''' Leaves the model unset, so every value getter takes its design-mode branch until
    ''' LKContactAssociationModel is assigned directly or EnsureItemLoadedAsync loads it.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Property LKContactAssociationModel As LKContactAssociationModel Implements ILKContactAssociationViewModel.LKContactAssociationModel
        Get
            ' The record is stored in the base class's LKBaseModel and returned from there, so
            ' base-class members and this typed property always see the same object.
            Return LKBaseModel
        End Get
        Set(ByVal Value As LKContactAssociationModel)
            ' The setter stores the record in the shared base slot rather than in a field of its
            ' own, so the next read of any value getter reflects the new record.
            LKBaseModel = Value
            ' Only this property's name is raised. Per-field properties such as FirstName or
            ' Email_Visible get no notification of their own from this setter.
            RaisePropertyChanged("LKContactAssociationModel")
        End Set
    End Property
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The check runs in this order, so design mode wins even when a model is present.
            ' Callers get a parsed GUID rather than an exception when no model is set.
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKContactAssociationModel.ID
        End Get
    End Property

    Public ReadOnly Property ContactAssociation_Label As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc fills LabelDsc by reference and returns True when a user-level label
            ' exists for the key. Only when it returns False is the language lookup used, with the
            ' English text as its default. Every _Label property below follows this pattern with
            ' its own key.
            If Not UserGetLabelDsc("ContactAssociation", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContactAssociation", "Contact Association")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ContactAssociation_Visible As Boolean
        Get
            ' Maps the user visibility setting for the key to a Boolean. Hide gives False and Show
            ' gives True. Any enum value not listed also gives False.
            Select Case UserCodeCheckVisibility("ContactAssociation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' For Boolean and non-nullable GUID fields, an unspecified setting always shows
                ' the field. For string and nullable fields, further down, an unspecified setting
                ' shows the field only when it holds data.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID As Guid Implements ILKContactAssociationViewModel.ContactID
        Get
            ' ContactID follows the same rule as ID: design mode or a missing model yields the
            ' parsed GUID, and otherwise the model's value is passed through unchanged.
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKContactAssociationModel.ContactID
        End Get
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ContactID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ChildContactID As Guid Implements ILKContactAssociationViewModel.ChildContactID
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKContactAssociationModel.ChildContactID
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ChildContactID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ChildContactID", "Child Contact ID")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ChildContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property JobRole As Guid? Implements ILKContactAssociationViewModel.JobRole
        Get
            ' A non-null value is returned here, so JobRole.HasValue is True in design mode and
            ' before loading, and JobRole_Visible therefore shows the field in those states.
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' At this point a model is known to be set, so a JobRole without a value falls through
            ' and yields Nothing.
            If LKContactAssociationModel IsNot Nothing AndAlso LKContactAssociationModel.JobRole.HasValue Then
                Return LKContactAssociationModel.JobRole
            End If
            Return Nothing

        End Get
    End Property

    Public ReadOnly Property JobRole_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("JobRole", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Reads the JobRole property, not the model directly, so the design-mode value
                    ' above counts as present.
                    If Not JobRole.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property IsPrimaryContact As Boolean Implements ILKContactAssociationViewModel.IsPrimaryContact
        Get
            ' Boolean fields return False without a model, which also gives the check box an
            ' unchecked state in design mode.
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                Return False
            End If
            Return LKContactAssociationModel.IsPrimaryContact
        End Get
    End Property

    Public ReadOnly Property IsPrimaryContact_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("IsPrimaryContact", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("IsPrimaryContact", "Is Primary Contact")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property IsPrimaryContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IsPrimaryContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property JobTitle As String Implements ILKContactAssociationViewModel.JobTitle
        Get
            ' String fields return literal text naming the field. That text is non-empty, so the
            ' matching _Visible getter shows the field when the setting is Notspecified.
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                Return "(JobTitle Value)"
            End If
            Return LKContactAssociationModel.JobTitle
        End Get
    End Property

    Public ReadOnly Property JobTitle_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("JobTitle", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("JobTitle", "Job Title")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property JobTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("JobTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Visual Basic, comparing a string to "" with = is also True when the
                    ' string is Nothing, so a null JobTitle from the model hides the field just as
                    ' an empty one does.
                    If JobTitle = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Persona As Guid? Implements ILKContactAssociationViewModel.Persona
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                ' Same rule as JobRole: a non-null value in design mode or before loading, the
                ' model's value once it has one, and Nothing otherwise.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If LKContactAssociationModel IsNot Nothing AndAlso LKContactAssociationModel.Persona.HasValue Then
                Return LKContactAssociationModel.Persona
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Persona_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Persona", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Persona", "Persona")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Persona_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Persona")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With a loaded model whose Persona has no value, this returns False under
                    ' Notspecified. Show still forces the field visible.
                    If Not Persona.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PortalAccess As Boolean Implements ILKContactAssociationViewModel.PortalAccess
        Get
            ' PortalAccess, like SignSLAs and IsPrimaryContact, reports False until a model is
            ' present.
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                Return False
            End If
            Return LKContactAssociationModel.PortalAccess
        End Get
    End Property

    Public ReadOnly Property PortalAccess_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PortalAccess", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PortalAccess", "Portal Access")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property PortalAccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PortalAccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Email As String Implements ILKContactAssociationViewModel.Email
        Get
            ' Email feeds Email_Visible, which in turn gates EmailButtonVisible, so this value
            ' decides whether the email button can appear.
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                Return "(Email Value)"
            End If
            Return LKContactAssociationModel.Email
        End Get
    End Property

    Public ReadOnly Property Email_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Email", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing or "" hides the field when the setting is Notspecified. Because
                    ' EmailButtonVisible depends on this property, the email button hides too.
                    If Email = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SignSLAs As Boolean Implements ILKContactAssociationViewModel.SignSLAs
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                Return False
            End If
            Return LKContactAssociationModel.SignSLAs
        End Get
    End Property

    Public ReadOnly Property SignSLAs_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SignSLAs", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SignSLAs", "Sign SLAs")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property SignSLAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignSLAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactName As String Implements ILKContactAssociationViewModel.ContactName
        Get
            ' ContactName is what GetDisplayName returns when the item is not shown as a child and
            ' there is no communications parent.
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                Return "(ContactName Value)"
            End If
            Return LKContactAssociationModel.ContactName
        End Get
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ContactName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or null ContactName hides the field under Notspecified. The display
                    ' name can still be built from FirstName and LastName in the child or
                    ' communications case.
                    If ContactName = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Title As String Implements ILKContactAssociationViewModel.Title
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                Return "(Title Value)"
            End If
            Return LKContactAssociationModel.Title
        End Get
    End Property

    Public ReadOnly Property Title_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Title", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Follows the same empty-or-Nothing rule as the other string fields.
                    If Title = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FirstName As String Implements ILKContactAssociationViewModel.FirstName
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                Return "(FirstName Value)"
            End If
            Return LKContactAssociationModel.FirstName
        End Get
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("FirstName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' FirstName is also half of the display name built in GetDisplayName. Its
                    ' visibility setting has no effect on that display name.
                    If FirstName = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LastName As String Implements ILKContactAssociationViewModel.LastName
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                Return "(LastName Value)"
            End If
            Return LKContactAssociationModel.LastName
        End Get
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LastName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same empty-or-Nothing check, applied to LastName.
                    If LastName = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Mobile1 As String Implements ILKContactAssociationViewModel.Mobile1
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                Return "(Mobile1 Value)"
            End If
            Return LKContactAssociationModel.Mobile1
        End Get
    End Property

    Public ReadOnly Property Mobile1_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Mobile1", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Mobile1_Visible gates SMSButtonVisible, so hiding or blanking Mobile1 also
                    ' hides the SMS button on the current item.
                    If Mobile1 = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ZendevioContactID As Guid? Implements ILKContactAssociationViewModel.ZendevioContactID
        Get
            ' Like JobRole, this gives a non-null placeholder in design mode or before a model
            ' is set, so ZendevioContactID_Visible shows the field there.
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Reaching here, the model is set. A ZendevioContactID without a value returns
            ' Nothing, which hides the field under Notspecified.
            If LKContactAssociationModel IsNot Nothing AndAlso LKContactAssociationModel.ZendevioContactID.HasValue Then
                Return LKContactAssociationModel.ZendevioContactID
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ZendevioContactID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ZendevioContactID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Reads the property rather than the model, so the non-null value from design
                    ' mode counts as present.
                    If Not ZendevioContactID.HasValue Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property JobRoleDsc As String Implements ILKContactAssociationViewModel.JobRoleDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                Return "(JobRoleDsc Value)"
            End If
            Return LKContactAssociationModel.JobRoleDsc
        End Get
    End Property

    Public ReadOnly Property JobRoleDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("JobRoleDsc", LabelDsc) Then
                ' The default text is the same "Job Role" used for JobRole_Label. The key differs,
                ' though, so user labels can give the two fields different captions.
                LabelDsc = XperiosLanguage.GetLanguageString("JobRoleDsc", "Job Role")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property JobRoleDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("JobRoleDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This visibility also decides whether JobRoleDsc becomes part of
                    ' JobRoleTitle.
                    If JobRoleDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PersonaDsc As String Implements ILKContactAssociationViewModel.PersonaDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                Return "(PersonaDsc Value)"
            End If
            Return LKContactAssociationModel.PersonaDsc
        End Get
    End Property

    Public ReadOnly Property PersonaDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PersonaDsc", LabelDsc) Then
                ' Like JobRoleDsc, the default text matches the Persona field's label while the
                ' key stays separate.
                LabelDsc = XperiosLanguage.GetLanguageString("PersonaDsc", "Persona")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property PersonaDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PersonaDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If PersonaDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Tags As String Implements ILKContactAssociationViewModel.Tags
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactAssociationModel Is Nothing Then
                Return "(Tags Value)"
            End If
            Return LKContactAssociationModel.Tags
        End Get
    End Property

    Public ReadOnly Property Tags_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Tags", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Tags is handled as one string here. Any non-empty text shows the field under
                    ' Notspecified.
                    If Tags = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Delegates to the overridable GetDisplayName, so the override below decides what
            ' DisplayName returns.
            Return GetDisplayName()
        End Get
    End Property
    ''' <summary>
    ''' Backing flag read only by GetDisplayName. Setting it raises no property-change notification.
    ''' </summary>
    Private _IsChildDisplay As Boolean
    Public Property IsChildDisplay() As Boolean
        Get
            Return _IsChildDisplay
        End Get
        Set(ByVal value As Boolean)
            _IsChildDisplay = value
        End Set
    End Property
    Public ReadOnly Property EmailButtonVisible() As Boolean
        Get
            ' Reference identity with Is: only the item that is the parent collection's current
            ' model shows the button, and only while Email_Visible is True. ParentCollection must
            ' be set before this is read.
            Return ParentCollection.CurrentLKModel Is Me AndAlso Email_Visible
        End Get
    End Property
    Public ReadOnly Property SMSButtonVisible() As Boolean
        Get
            ' Same rule as EmailButtonVisible, but the result depends on Mobile1_Visible.
            Return ParentCollection.CurrentLKModel Is Me AndAlso Mobile1_Visible
        End Get
    End Property

    'Needed to override this function as I needed the Contact Association ViewModel, and the Link
    'connects back to the ContactViewModel
    Public Overrides Function GetDisplayName() As String
        ' CType requires ParentCollection to be an LKContactAssociationViewModelCollection. A null
        ' ParentCollection is checked first and falls through to ContactName, unless
        ' IsChildDisplay is already True.
        If IsChildDisplay OrElse (ParentCollection IsNot Nothing AndAlso (CType(ParentCollection, LKContactAssociationViewModelCollection).ParentCommunicationsViewModel IsNot Nothing)) Then
            ' With FirstName "Ana" and LastName "Ruiz", this returns "Ana Ruiz". In design mode it
            ' joins the two literal design values with a space.
            Return FirstName & " " & LastName
        End If
        ' Used for ordinary list display, when neither the child flag nor a communications parent
        ' applies.
        Return ContactName
    End Function

    Public ReadOnly Property JobRoleTitle As String
        Get
            ' Builds the text from whichever parts are visible. For example, JobRoleDsc "Manager"
            ' and JobTitle "Director" give "Manager/Director", only JobTitle gives "Director", and
            ' neither gives "".
            Dim Value As String = ""
            ' Uses the visibility getter, so a part hidden by user settings, or empty under
            ' Notspecified, is left out of the combined text.
            If JobRoleDsc_Visible Then
                Value += JobRoleDsc
            End If
            If JobTitle_Visible Then
                ' The slash is added only when a role description was already written, so a title
                ' on its own never starts with "/".
                If Value = "" Then
                    Value += JobTitle
                Else
                    Value = Value & "/" & JobTitle
                End If
            End If
            Return Value
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' Loads only when no model is set. If a model is already present, nothing is fetched and
        ' the ID argument is ignored, even if it differs from the current record.
        If LKContactAssociationModel Is Nothing Then
            ' Each call creates a new proxy. The reply carries Success and, on success, the model
            ' to assign.
            Dim retVal = Await (New DataProxy.ContactAssociationProxy).ContactAssociationLookupItemAsync(ID)
            If retVal.Success Then
                ' Assigns through the property setter, so the base slot is filled and the
                ' property-change event fires.
                LKContactAssociationModel = retVal.Model
            Else
                ' On failure the model stays Nothing and the proxy's reply is converted and
                ' returned, so callers can tell why the load failed.
                Return retVal.ToServerReplyContext
            End If

        End If
        ' A new ServerReplyContext is returned both after a successful load and when the model was
        ' already present.
        Return New ServerReplyContext
    End Function

    Public ReadOnly Property Add_ToolTip As String
        Get
            ' Requires ParentCollection to be an LKContactAssociationViewModelCollection with a
            ' non-null ParentCommunicationsViewModel. The tooltip text follows that view model's
            ' current recipient list type.
            Select Case CType(ParentCollection, LKContactAssociationViewModelCollection).ParentCommunicationsViewModel.RecipientListType
                Case CommunicationsViewModel.RecipientListTypeEnum.Email
                    Return XperiosLanguage.GetLanguageString("AddContact_ToolTip", "Add Contact to Recipients")
                Case CommunicationsViewModel.RecipientListTypeEnum.Cc
                    Return XperiosLanguage.GetLanguageString("AddContactCc_ToolTip", "Add Contact to Cc Recipients")
                Case CommunicationsViewModel.RecipientListTypeEnum.BCC
                    Return XperiosLanguage.GetLanguageString("AddContactBcc_ToolTip", "Add Contact to Bcc Recipients")
                ' Any other list type falls back to the same key and text as Email, so an
                ' unrecognised type still yields the general "Add Contact to Recipients" tooltip.
                Case Else
                    Return XperiosLanguage.GetLanguageString("AddContact_ToolTip", "Add Contact to Recipients")
            End Select
        End Get
    End Property
End Class
