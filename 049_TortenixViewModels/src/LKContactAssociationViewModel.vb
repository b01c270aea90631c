' Presents one contact-association record to a view as read-only values, each paired with a
' display label and a visibility flag. Every value getter reads through the
' LKContactAssociationModel property and returns a placeholder when the designer is running or no
' model is loaded. Label getters try a user-defined caption first and fall back to a localized
' text with a built-in default. Visibility getters turn the user's setting for a field key into a
' Boolean, and some of them also hide fields whose value is empty. GetItem fetches a record from
' the data proxy and stores it in the model that all these getters read.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports Zendevio.Core
Imports System.ComponentModel
Imports System.Security.Policy

''' <summary>
''' The getters hold no state of their own; they are recomputed from the model and the user settings
''' on every read.
''' </summary>
Public Class LKContactAssociationViewModel
    Inherits LKBaseViewModel
    Implements ILKContactAssociationViewModel

#Region "Declarations"

    ''' <summary>
    ''' Backing record for every value getter. It stays Nothing until GetItem succeeds or a caller
    ''' assigns it, and every getter checks for Nothing before reading it.
    ''' </summary>
    Public Property LKContactAssociationModel As LKContactAssociationModel Implements ILKContactAssociationViewModel.LKContactAssociationModel

    ''' <summary>
    ''' Overrides the base identity with the record's ID so that base-class logic keyed on ID sees
    ''' the loaded row.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The design-mode test comes first, so the designer gets the placeholder even if a
            ' model happens to be set. The Nothing check keeps an unloaded view model from
            ' throwing.
            If Bootstrapper.isDesignMode OrElse LKContactAssociationModel Is Nothing = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKContactAssociationModel.ID
            End If
        End Get
    End Property


    ''' <summary>
    ''' Every *_Label getter follows the same two-step lookup using the field key shown in its code.
    ''' </summary>
    Public ReadOnly Property ContactAssociation_Label As String
        Get
            Dim label As String = ""
            ' UserGetLabelDsc returns True and fills label through its ByRef argument when a user
            ' caption exists. Otherwise the localized text for the key is used, with the literal
            ' as its default.
            If UserGetLabelDsc("ContactAssociation", label) = False Then
                label = GetTextString("ContactAssociation", "Contact Association")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Every *_Visible getter maps the user's visibility setting for its key to a Boolean; only the
    ''' UseDefault branch differs between fields.
    ''' </summary>
    Public ReadOnly Property ContactAssociation_Visible As Boolean
        Get
            ' The key passed here matches the label key, so one field key controls both the
            ' caption and the visibility.
            Select Case UserCodeCheckVisibility("ContactAssociation")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                ' For ContactAssociation, as for the ID fields and IsPrimaryContact, the default
                ' is always to show, whatever the value.
                Case CheckVisibilityEnum.UseDefault
                    Return True
                ' Any enum value not handled above hides the field rather than showing it.
                Case Else
                    'unknown
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Key of the contact on one side of the association; it falls back to the same placeholder
    ''' Guid as ID.
    ''' </summary>
    Public ReadOnly Property ContactID As Guid Implements ILKContactAssociationViewModel.ContactID
        Get
            If Bootstrapper.isDesignMode OrElse LKContactAssociationModel Is Nothing = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKContactAssociationModel.ContactID
            End If
        End Get
    End Property

    ''' <summary>
    ''' The key "ContactID" differs from the default caption "Contact ID", so a user override must
    ''' use the key form.
    ''' </summary>
    Public ReadOnly Property ContactID_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ContactID", label) = False Then
                label = GetTextString("ContactID", "Contact ID")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    'unknown
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second contact of the association. Its label and visibility use the "ChildContactID" key,
    ''' separate from ContactID.
    ''' </summary>
    Public ReadOnly Property ChildContactID As Guid Implements ILKContactAssociationViewModel.ChildContactID
        Get
            If Bootstrapper.isDesignMode OrElse LKContactAssociationModel Is Nothing = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKContactAssociationModel.ChildContactID
            End If
        End Get
    End Property

    Public ReadOnly Property ChildContactID_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ChildContactID", label) = False Then
                label = GetTextString("ChildContactID", "Child Contact ID")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property ChildContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    'unknown
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable because the record may have no job role. Design mode and a missing model yield a
    ''' non-null placeholder Guid, not Nothing.
    ''' </summary>
    Public ReadOnly Property JobRole As Guid? Implements ILKContactAssociationViewModel.JobRole
        Get
            If Bootstrapper.isDesignMode OrElse LKContactAssociationModel Is Nothing = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Passes the model's nullable value through only when it is set, so the caller
                ' sees Nothing exactly when the record has no role.
                If LKContactAssociationModel.JobRole.HasValue Then
                    Return LKContactAssociationModel.JobRole
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property JobRole_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("JobRole", label) = False Then
                label = GetTextString("JobRole", "Job Role")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Under UseDefault, JobRole is visible only when a role is set. Because design mode returns a
    ''' placeholder Guid, the field is always shown in the designer.
    ''' </summary>
    Public ReadOnly Property JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("JobRole")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' Reads the JobRole getter, so the design-mode and no-model rules above also
                    ' decide visibility here.
                    If JobRole Is Nothing Then Return False
                    Return True
                Case Else
                    'unknown
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A missing model or design mode reads as False rather than as a placeholder, since a Boolean
    ''' has no distinguishable "no value".
    ''' </summary>
    Public ReadOnly Property IsPrimaryContact As Boolean Implements ILKContactAssociationViewModel.IsPrimaryContact
        Get
            If Bootstrapper.isDesignMode OrElse LKContactAssociationModel Is Nothing = True Then
                Return False
            Else
                Return LKContactAssociationModel.IsPrimaryContact
            End If
        End Get
    End Property

    Public ReadOnly Property IsPrimaryContact_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("IsPrimaryContact", label) = False Then
                label = GetTextString("IsPrimaryContact", "Is Primary Contact")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property IsPrimaryContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IsPrimaryContact")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    'unknown
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns a bracketed sample text so the layout shows a non-empty value.
    ''' </summary>
    Public ReadOnly Property JobTitle As String Implements ILKContactAssociationViewModel.JobTitle
        Get
            If Bootstrapper.isDesignMode OrElse LKContactAssociationModel Is Nothing = True Then
                Return "(JobTitle Value)"
            Else
                Return LKContactAssociationModel.JobTitle
            End If
        End Get
    End Property

    Public ReadOnly Property JobTitle_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("JobTitle", label) = False Then
                label = GetTextString("JobTitle", "Job Title")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Under UseDefault, the text fields from here on are hidden when their value is empty.
    ''' </summary>
    Public ReadOnly Property JobTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("JobTitle")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' VB's string = treats Nothing as equal to "", so a Nothing JobTitle from the
                    ' model also hides the field. In design mode "(JobTitle Value)" is non-empty,
                    ' so the field shows.
                    If JobTitle = "" Then Return False
                    Return True
                Case Else
                    'unknown
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same nullable pattern as JobRole: Nothing only when a loaded record has no persona.
    ''' </summary>
    Public ReadOnly Property Persona As Guid? Implements ILKContactAssociationViewModel.Persona
        Get
            If Bootstrapper.isDesignMode OrElse LKContactAssociationModel Is Nothing = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKContactAssociationModel.Persona.HasValue Then
                    Return LKContactAssociationModel.Persona
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Persona_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Persona", label) = False Then
                label = GetTextString("Persona", "Persona")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Hidden by default only when Persona is Nothing, which cannot happen in design mode or
    ''' without a model.
    ''' </summary>
    Public ReadOnly Property Persona_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Persona")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' Evaluates the Persona getter each time, re-reading the model.
                    If Persona Is Nothing Then Return False
                    Return True
                Case Else
                    'unknown
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Used by GetDisplayName when IsChildDisplay is False.
    ''' </summary>
    Public ReadOnly Property ContactName As String Implements ILKContactAssociationViewModel.ContactName
        Get
            If Bootstrapper.isDesignMode OrElse LKContactAssociationModel Is Nothing = True Then
                Return "(ContactName Value)"
            Else
                Return LKContactAssociationModel.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ContactName", label) = False Then
                label = GetTextString("ContactName", "Contact Name")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' An empty or Nothing ContactName hides the field under UseDefault, and in
                    ' non-child mode it also leaves DisplayName empty.
                    If ContactName = "" Then Return False
                    Return True
                Case Else
                    'unknown
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Plain pass-through of the record's title, with a bracketed placeholder for the designer.
    ''' </summary>
    Public ReadOnly Property Title As String Implements ILKContactAssociationViewModel.Title
        Get
            If Bootstrapper.isDesignMode OrElse LKContactAssociationModel Is Nothing = True Then
                Return "(Title Value)"
            Else
                Return LKContactAssociationModel.Title
            End If
        End Get
    End Property

    Public ReadOnly Property Title_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Title", label) = False Then
                label = GetTextString("Title", "Title")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If Title = "" Then Return False
                    Return True
                Case Else
                    'unknown
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Used with LastName to build the display name when IsChildDisplay is True.
    ''' </summary>
    Public ReadOnly Property FirstName As String Implements ILKContactAssociationViewModel.FirstName
        Get
            If Bootstrapper.isDesignMode OrElse LKContactAssociationModel Is Nothing = True Then
                Return "(FirstName Value)"
            Else
                Return LKContactAssociationModel.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("FirstName", label) = False Then
                label = GetTextString("FirstName", "First Name")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If FirstName = "" Then Return False
                    Return True
                Case Else
                    'unknown
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second half of the child-mode display name; it is empty-checked separately from FirstName
    ''' for visibility.
    ''' </summary>
    Public ReadOnly Property LastName As String Implements ILKContactAssociationViewModel.LastName
        Get
            If Bootstrapper.isDesignMode OrElse LKContactAssociationModel Is Nothing = True Then
                Return "(LastName Value)"
            Else
                Return LKContactAssociationModel.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("LastName", label) = False Then
                label = GetTextString("LastName", "Last Name")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If LastName = "" Then Return False
                    Return True
                Case Else
                    'unknown
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text form of JobRole supplied by the model; this class does not derive it from the JobRole
    ''' Guid.
    ''' </summary>
    Public ReadOnly Property JobRoleDsc As String Implements ILKContactAssociationViewModel.JobRoleDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKContactAssociationModel Is Nothing = True Then
                Return "(JobRoleDsc Value)"
            Else
                Return LKContactAssociationModel.JobRoleDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' The default caption matches JobRole_Label's, but the key is "JobRoleDsc", so the two
    ''' captions can be overridden independently.
    ''' </summary>
    Public ReadOnly Property JobRoleDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("JobRoleDsc", label) = False Then
                label = GetTextString("JobRoleDsc", "Job Role")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property JobRoleDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("JobRoleDsc")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If JobRoleDsc = "" Then Return False
                    Return True
                Case Else
                    'unknown
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text form of Persona supplied by the model, kept separate from the Persona Guid.
    ''' </summary>
    Public ReadOnly Property PersonaDsc As String Implements ILKContactAssociationViewModel.PersonaDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKContactAssociationModel Is Nothing = True Then
                Return "(PersonaDsc Value)"
            Else
                Return LKContactAssociationModel.PersonaDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shares the default caption "Persona" with Persona_Label, but uses its own key for overrides
    ''' and visibility.
    ''' </summary>
    Public ReadOnly Property PersonaDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("PersonaDsc", label) = False Then
                label = GetTextString("PersonaDsc", "Persona")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property PersonaDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PersonaDsc")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If PersonaDsc = "" Then Return False
                    Return True
                Case Else
                    'unknown
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returned exactly as the model stores it; this getter does no splitting or parsing.
    ''' </summary>
    Public ReadOnly Property Tags As String Implements ILKContactAssociationViewModel.Tags
        Get
            If Bootstrapper.isDesignMode OrElse LKContactAssociationModel Is Nothing = True Then
                Return "(Tags Value)"
            Else
                Return LKContactAssociationModel.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property Tags_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Tags", label) = False Then
                label = GetTextString("Tags", "Tags")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' A Nothing or empty Tags value hides the field under UseDefault; any
                    ' non-empty text, even whitespace, shows it.
                    If Tags = "" Then Return False
                    Return True
                Case Else
                    'unknown
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Prefers the abbreviation from the base GetAbbrv. When that is empty, it derives one from
    ''' DisplayName, so the result follows the IsChildDisplay mode.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim dsc = GetAbbrv()
            ' Only an empty or Nothing base abbreviation triggers the derived one; any non-empty
            ' value is returned unchanged.
            If dsc = "" Then
                Dim autoName = CoreFunctions.GetAbbreviation(DisplayName)
                Return autoName
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the overridable GetDisplayName, so the result changes when IsChildDisplay is
    ''' toggled.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim dsc = GetDisplayName()
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Selects the display-name format. True uses the person's first and last names, False uses
    ''' ContactName. It has no effect on the individual field getters.
    ''' </summary>
    Public Property IsChildDisplay As Boolean

    ''' <summary>
    ''' Builds the name from the getters rather than the model directly, so design mode and a
    ''' missing model produce placeholder text instead of failing.
    ''' </summary>
    Public Overrides Function GetDisplayName() As String
        If IsChildDisplay = True Then
            ' Example: FirstName "Ann" and LastName "Lee" give "Ann Lee". Two empty names give a
            ' single space, which is not "", so AbbrvDsc receives " " as its input.
            Return FirstName & " " & LastName
        Else
            Return ContactName
        End If
    End Function

    ''' <summary>
    ''' Loads a record by key and, on success, makes it the model that all getters read. The
    ''' parameter ID shadows the ID property inside this method.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim userReply As ServerLKModelReplyContext(Of LKContactAssociationModel)

        ' A new proxy is created for each call; no proxy instance is kept on the view model.
        Dim proxy As New DataProxy.ContactAssociationProxy
        userReply = Await proxy.ContactAssociationLookupItemAsync(ID, False)

        ' On failure the server reply is converted and returned, and the current model, possibly
        ' Nothing, is left as it was.
        If userReply.Success = False Then Return userReply.ToServerReplyContext()
        ' Replaces the whole backing record, so every getter reflects the new row on its next
        ' read.
        LKContactAssociationModel = userReply.Model

        ' On success a freshly constructed reply is returned rather than the proxy's reply.
        Return New ServerReplyContext
    End Function

#End Region

End Class
