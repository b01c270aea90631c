' Presents one request-connection lookup record to a bound view, and keeps no state of its own
' beyond the model stored in the inherited LKBaseModel slot. Each field of the model, apart from
' ID and DisplayName, is exposed three ways: a read-only value property, a _Label caption and a
' _Visible flag, and DOB also has a _Formatted string. Value getters check
' Bootstrapper.IsDesignMode and a missing model first and return fixed placeholder values in those
' cases, so the view always has something to render. Label getters try UserGetLabelDsc before
' XperiosLanguage, and visibility getters turn UserCodeCheckVisibility's answer for the same key
' into a Boolean, sometimes also looking at the field's value. EnsureItemLoadedAsync is the one
' path that fills the model, and until it succeeds every value getter keeps returning its
' placeholder.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Fields are exposed only through getters; the value properties together with the typed model
''' property satisfy ILKRequestConnectionViewModel, while the _Label, _Visible and _Formatted
''' companions are extra members for binding.
''' </summary>
Public Class LKRequestConnectionViewModel
    Inherits LKBaseViewModel
    Implements ILKRequestConnectionViewModel


#Region " Model "

    ''' <summary>
    ''' The only setter on the class; every value getter below reads through this property, so
    ''' assigning a new model switches all of them at once.
    ''' </summary>
    Public Property LKRequestConnectionModel As LKRequestConnectionModel Implements ILKRequestConnectionViewModel.LKRequestConnectionModel
        Get
            ' The getter converts whatever the base LKBaseModel holds into
            ' LKRequestConnectionModel, so that shared slot must only ever hold this model type or
            ' Nothing for the conversion to succeed.
            Return LKBaseModel
        End Get
        Set(value As LKRequestConnectionModel)
            ' The model is stored before the notification goes out, so any handler that reacts by
            ' reading a value property already sees the new record rather than the old one.
            LKBaseModel = value
            ' NameOf keeps the notified name tied to the property, so renaming the property cannot
            ' leave the notification pointing at a stale name.
            RaisePropertyChanged(NameOf(LKRequestConnectionModel))
        End Set
    End Property

#End Region


#Region " Properties "


    ''' <summary>
    ''' Overrides the base ID so that reading it before EnsureItemLoadedAsync has run returns a
    ''' fixed parsed Guid instead of dereferencing a missing model.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested before the model, so a designer surface never reaches the
            ' model even if one happened to be assigned.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKRequestConnectionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKRequestConnectionModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Gets the request connectionid (userlabel)
    ''' </summary>
    Public ReadOnly Property RequestConnectionID_Label As String
        Get
            ' _reply is passed into UserGetLabelDsc; when that call returns True its contents are
            ' returned as they stand, and when it returns False they are replaced by the language
            ' lookup.
            Dim _reply As String = ""
            ' The same literal key feeds both lookups and the matching UserCodeCheckVisibility
            ' call in RequestConnectionID_Visible, so renaming it in one place alone would split
            ' caption and visibility settings apart.
            If UserGetLabelDsc("RequestConnectionID", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("RequestConnectionID", "Request Connection ID")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the request connectionid (UserPermission)
    ''' </summary>
    Public ReadOnly Property RequestConnectionID_Visible As Boolean
        Get
            ' Unlike most fields, the Notspecified branch here returns True without checking a
            ' value, because this caption has no empty state of its own to test.
            Select Case UserCodeCheckVisibility("RequestConnectionID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                ' Any enum value other than the three named ones falls to Case Else and hides the
                ' field, so a new visibility state added later stays hidden here until it is
                ' handled.
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets Request Connection Status
    ''' </summary>
    Public ReadOnly Property RequestConnectionStatus As String Implements ILKRequestConnectionViewModel.RequestConnectionStatus
        Get
            ' Placeholder text is returned while designing, which keeps the bound control showing
            ' a recognisable sample instead of nothing.
            If Bootstrapper.IsDesignMode = True Then Return "(RequestConnectionStatus Value)"
            ' Before a model is loaded the same placeholder comes back; because it is not empty,
            ' RequestConnectionStatus_Visible under Notspecified reports True for an unloaded
            ' view.
            If LKRequestConnectionModel Is Nothing Then Return "(RequestConnectionStatus Value)"
            ' Whatever the model holds is passed through unchanged, including Nothing, which the
            ' visibility check and DisplayName both treat as empty.
            Return LKRequestConnectionModel.RequestConnectionStatus
        End Get
    End Property

    ''' <summary>
    ''' Gets the Request Connection Status (userlabel)
    ''' </summary>
    Public ReadOnly Property RequestConnectionStatus_Label As String
        Get
            Dim _reply As String = ""
            ' Falls back to the caption "Request Connection Status" only when UserGetLabelDsc
            ' returns False for the key RequestConnectionStatus.
            If UserGetLabelDsc("RequestConnectionStatus", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("RequestConnectionStatus", "Request Connection Status")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the Request Connection Status (UserPermission)
    ''' </summary>
    Public ReadOnly Property RequestConnectionStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestConnectionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visual Basic's "=" on strings treats Nothing and "" as equal, so a status of
                    ' Nothing or "" hides the field here, while any text, even a single space,
                    ' shows it.
                    If (Me.RequestConnectionStatus = "") Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets PupilID
    ''' </summary>
    Public ReadOnly Property PupilID As Guid? Implements ILKRequestConnectionViewModel.PupilID
        Get
            ' Nullable Guid fields return a real Guid value in design mode rather than Nothing, so
            ' HasValue is True and the Notspecified rule in PupilID_Visible shows the field.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reading PupilID before the model is loaded gives the same parsed Guid, which again
            ' counts as present for visibility purposes.
            If LKRequestConnectionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not (LKRequestConnectionModel Is Nothing) Then
                ' A stored value is passed through as the nullable itself, so callers still
                ' receive a Guid? and can test HasValue.
                If (LKRequestConnectionModel.PupilID.HasValue) Then Return LKRequestConnectionModel.PupilID
            End If
            ' Reached only when a loaded model has no PupilID; this is the single case in which
            ' PupilID_Visible under Notspecified reports False.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Gets the PupilID (userlabel)
    ''' </summary>
    Public ReadOnly Property PupilID_Label As String
        Get
            Dim _reply As String = ""
            ' Uses the key PupilID with the caption "Pupil ID" as the language fallback.
            If UserGetLabelDsc("PupilID", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the PupilID (UserPermission)
    ''' </summary>
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' "Is Nothing" on a Guid? is True only when HasValue is False, so a loaded
                    ' model with no pupil hides the field and every other case shows it.
                    If (Me.PupilID Is Nothing) Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets ContactID
    ''' </summary>
    Public ReadOnly Property ContactID As Guid? Implements ILKRequestConnectionViewModel.ContactID
        Get
            ' Same placeholder rule as PupilID: design mode and an unloaded view both yield a Guid
            ' value, never Nothing.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKRequestConnectionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not (LKRequestConnectionModel Is Nothing) Then
                ' Returning the model's nullable directly keeps a missing ContactID
                ' distinguishable from a present one for ContactID_Visible.
                If (LKRequestConnectionModel.ContactID.HasValue) Then Return LKRequestConnectionModel.ContactID
            End If
            ' Only an empty ContactID on a loaded model gets here.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Gets the ContactID (userlabel)
    ''' </summary>
    Public ReadOnly Property ContactID_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key ContactID, falling back to "Contact ID" when UserGetLabelDsc returns
            ' False.
            If UserGetLabelDsc("ContactID", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the ContactID (UserPermission)
    ''' </summary>
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: a loaded model with ContactID set shows the field; the same model
                    ' with ContactID cleared hides it, but only while UserCodeCheckVisibility
                    ' returns Notspecified.
                    If (Me.ContactID Is Nothing) Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets SchoolID
    ''' </summary>
    Public ReadOnly Property SchoolID As Guid? Implements ILKRequestConnectionViewModel.SchoolID
        Get
            ' SchoolID follows the nullable-Guid pattern, so an unloaded view reports a value and
            ' SchoolID_Visible shows it.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKRequestConnectionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not (LKRequestConnectionModel Is Nothing) Then
                ' A stored SchoolID is returned as the model's own Guid?.
                If (LKRequestConnectionModel.SchoolID.HasValue) Then Return LKRequestConnectionModel.SchoolID
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Gets the SchoolID (userlabel)
    ''' </summary>
    Public ReadOnly Property SchoolID_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key SchoolID with fallback "School ID".
            If UserGetLabelDsc("SchoolID", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the SchoolID (UserPermission)
    ''' </summary>
    Public ReadOnly Property SchoolID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Show and Hide settings take priority over this value test; the test matters
                    ' only when no setting is specified for SchoolID.
                    If (Me.SchoolID Is Nothing) Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets TeacherID
    ''' </summary>
    Public ReadOnly Property TeacherID As Guid? Implements ILKRequestConnectionViewModel.TeacherID
        Get
            ' TeacherID uses the same two guards, returning a parsed Guid while designing or
            ' unloaded.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKRequestConnectionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not (LKRequestConnectionModel Is Nothing) Then
                ' Only a populated TeacherID on a loaded model passes its value through.
                If (LKRequestConnectionModel.TeacherID.HasValue) Then Return LKRequestConnectionModel.TeacherID
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Gets the TeacherID (userlabel)
    ''' </summary>
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key TeacherID, fallback "Teacher ID".
            If UserGetLabelDsc("TeacherID", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the TeacherID (UserPermission)
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An absent TeacherID hides the field only under Notspecified; an explicit
                    ' Show keeps it on screen even when empty.
                    If (Me.TeacherID Is Nothing) Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets Dietary Needs
    ''' </summary>
    Public ReadOnly Property DietaryNeeds As String Implements ILKRequestConnectionViewModel.DietaryNeeds
        Get
            ' String fields use a "(Name Value)" placeholder, so the designer shows which property
            ' each control is bound to.
            If Bootstrapper.IsDesignMode = True Then Return "(DietaryNeeds Value)"
            If LKRequestConnectionModel Is Nothing Then Return "(DietaryNeeds Value)"
            ' Free text from the model is returned as is, with no trimming, so whitespace-only
            ' notes count as non-empty for DietaryNeeds_Visible.
            Return LKRequestConnectionModel.DietaryNeeds
        End Get
    End Property

    ''' <summary>
    ''' Gets the Dietary Needs (userlabel)
    ''' </summary>
    Public ReadOnly Property DietaryNeeds_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key DietaryNeeds, fallback "Dietary Needs".
            If UserGetLabelDsc("DietaryNeeds", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the Dietary Needs (UserPermission)
    ''' </summary>
    Public ReadOnly Property DietaryNeeds_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing value hides the field under Notspecified; before
                    ' loading, the placeholder text keeps it visible.
                    If (Me.DietaryNeeds = "") Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the Special Access Arrangments, when staff need to see patrons/children
    ''' </summary>
    Public ReadOnly Property SpecialAccess As String Implements ILKRequestConnectionViewModel.SpecialAccess
        Get
            ' SpecialAccess shares the string placeholder pattern, returning "(SpecialAccess
            ' Value)" in both guard cases.
            If Bootstrapper.IsDesignMode = True Then Return "(SpecialAccess Value)"
            If LKRequestConnectionModel Is Nothing Then Return "(SpecialAccess Value)"
            ' Text from the model is passed straight through for display.
            Return LKRequestConnectionModel.SpecialAccess
        End Get
    End Property

    ''' <summary>
    ''' Gets the Special Access Arrangments, when staff need to see patrons/children (userlabel)
    ''' </summary>
    Public ReadOnly Property SpecialAccess_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key SpecialAccess, fallback "Special Access".
            If UserGetLabelDsc("SpecialAccess", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("SpecialAccess", "Special Access")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the Special Access Arrangments, when staff need to see patrons/children (UserPermission)
    ''' </summary>
    Public ReadOnly Property SpecialAccess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SpecialAccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit setting, a record lacking special-access text hides the
                    ' field rather than showing an empty box.
                    If (Me.SpecialAccess = "") Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets Medical Notes
    ''' </summary>
    Public ReadOnly Property MedicalNotes As String Implements ILKRequestConnectionViewModel.MedicalNotes
        Get
            ' MedicalNotes returns its placeholder when designing or unloaded, so the field is
            ' never blank before EnsureItemLoadedAsync has filled the model.
            If Bootstrapper.IsDesignMode = True Then Return "(MedicalNotes Value)"
            If LKRequestConnectionModel Is Nothing Then Return "(MedicalNotes Value)"
            Return LKRequestConnectionModel.MedicalNotes
        End Get
    End Property

    ''' <summary>
    ''' Gets the Medical Notes (userlabel)
    ''' </summary>
    Public ReadOnly Property MedicalNotes_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key MedicalNotes, fallback "Medical Notes".
            If UserGetLabelDsc("MedicalNotes", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the MedicalNotes (UserPermission)
    ''' </summary>
    Public ReadOnly Property MedicalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: MedicalNotes of Nothing hides the field under Notspecified, because
                    ' Visual Basic compares Nothing equal to "".
                    If (Me.MedicalNotes = "") Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets First Name
    ''' </summary>
    Public ReadOnly Property FirstName As String Implements ILKRequestConnectionViewModel.FirstName
        Get
            ' FirstName follows the string placeholder pattern for design mode and a missing
            ' model.
            If Bootstrapper.IsDesignMode = True Then Return "(FirstName Value)"
            If LKRequestConnectionModel Is Nothing Then Return "(FirstName Value)"
            Return LKRequestConnectionModel.FirstName
        End Get
    End Property

    ''' <summary>
    ''' Gets the First Name (userlabel)
    ''' </summary>
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key FirstName, fallback "First Name".
            If UserGetLabelDsc("FirstName", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the FirstName (UserPermission)
    ''' </summary>
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A blank first name hides the field unless the user setting explicitly says
                    ' Show.
                    If (Me.FirstName = "") Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets Last Name
    ''' </summary>
    Public ReadOnly Property LastName As String Implements ILKRequestConnectionViewModel.LastName
        Get
            ' LastName returns "(LastName Value)" until a model is present.
            If Bootstrapper.IsDesignMode = True Then Return "(LastName Value)"
            If LKRequestConnectionModel Is Nothing Then Return "(LastName Value)"
            Return LKRequestConnectionModel.LastName
        End Get
    End Property

    ''' <summary>
    ''' Gets the Last Name (userlabel)
    ''' </summary>
    Public ReadOnly Property LastName_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key LastName, fallback "Last Name".
            If UserGetLabelDsc("LastName", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the LastName (UserPermission)
    ''' </summary>
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified only when the stored last name is empty or
                    ' Nothing.
                    If (Me.LastName = "") Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets Email
    ''' </summary>
    Public ReadOnly Property Email As String Implements ILKRequestConnectionViewModel.Email
        Get
            ' Email is returned as stored, with no format check here.
            If Bootstrapper.IsDesignMode = True Then Return "(Email Value)"
            If LKRequestConnectionModel Is Nothing Then Return "(Email Value)"
            Return LKRequestConnectionModel.Email
        End Get
    End Property

    ''' <summary>
    ''' Gets the Email (userlabel)
    ''' </summary>
    Public ReadOnly Property Email_Label As String
        Get
            Dim _reply As String = ""
            ' Key and fallback caption are both "Email".
            If UserGetLabelDsc("Email", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("Email", "Email")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the Email (UserPermission)
    ''' </summary>
    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An unset email hides the field when no visibility setting exists for the key
                    ' Email.
                    If (Me.Email = "") Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets SEND
    ''' </summary>
    Public ReadOnly Property SEND As Boolean Implements ILKRequestConnectionViewModel.SEND
        Get
            ' Boolean fields use False as their placeholder, so the designer and an unloaded view
            ' look the same as a record with the flag cleared.
            If Bootstrapper.IsDesignMode = True Then Return False
            If LKRequestConnectionModel Is Nothing Then Return False
            ' The model's flag is returned directly; there is no nullable state for this field.
            Return LKRequestConnectionModel.SEND
        End Get
    End Property

    ''' <summary>
    ''' Gets the SEND (userlabel)
    ''' </summary>
    Public ReadOnly Property SEND_Label As String
        Get
            Dim _reply As String = ""
            ' Key and fallback caption are both "SEND".
            If UserGetLabelDsc("SEND", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("SEND", "SEND")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the SEND (UserPermission)
    ''' </summary>
    Public ReadOnly Property SEND_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SEND")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Notspecified shows the field unconditionally, because a False flag is still a
                ' meaningful value to display, unlike an empty string.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets LookedAfterChild
    ''' </summary>
    Public ReadOnly Property LookedAfterChild As Boolean Implements ILKRequestConnectionViewModel.LookedAfterChild
        Get
            ' LookedAfterChild reads False before loading, so it cannot be told apart from a
            ' loaded False until the model is present.
            If Bootstrapper.IsDesignMode = True Then Return False
            If LKRequestConnectionModel Is Nothing Then Return False
            Return LKRequestConnectionModel.LookedAfterChild
        End Get
    End Property

    ''' <summary>
    ''' Gets the LookedAfterChild (userlabel)
    ''' </summary>
    Public ReadOnly Property LookedAfterChild_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key LookedAfterChild, fallback "Looked After Child".
            If UserGetLabelDsc("LookedAfterChild", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the LookedAfterChild (UserPermission)
    ''' </summary>
    Public ReadOnly Property LookedAfterChild_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Always shown under Notspecified, in line with the other Boolean fields.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets SchoolYearOffset
    ''' </summary>
    Public ReadOnly Property SchoolYearOffset As Integer Implements ILKRequestConnectionViewModel.SchoolYearOffset
        Get
            ' The integer placeholder is 1, not 0, so SchoolYearOffset_Visible treats an unloaded
            ' or designed view as having an offset and shows it.
            If Bootstrapper.IsDesignMode = True Then Return 1
            If LKRequestConnectionModel Is Nothing Then Return 1
            ' The model's integer is returned unchanged, negative values included.
            Return LKRequestConnectionModel.SchoolYearOffset
        End Get
    End Property

    ''' <summary>
    ''' Gets the SchoolYearOffset (userlabel)
    ''' </summary>
    Public ReadOnly Property SchoolYearOffset_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key SchoolYearOffset, fallback "School Year Offset".
            If UserGetLabelDsc("SchoolYearOffset", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the SchoolYearOffset (UserPermission)
    ''' </summary>
    Public ReadOnly Property SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only exactly 0 hides the field under Notspecified: an offset of 0 hides it,
                    ' while -1 or 2 show it, as does the unloaded placeholder of 1.
                    If (Me.SchoolYearOffset = 0) Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets Been In Care
    ''' </summary>
    Public ReadOnly Property BeenInCare As String Implements ILKRequestConnectionViewModel.BeenInCare
        Get
            ' Held as text, so its visibility follows the empty-string rule rather than the
            ' always-shown rule used for the Boolean fields.
            If Bootstrapper.IsDesignMode = True Then Return "(BeenInCare Value)"
            If LKRequestConnectionModel Is Nothing Then Return "(BeenInCare Value)"
            ' Returns whatever string the model holds for BeenInCare.
            Return LKRequestConnectionModel.BeenInCare
        End Get
    End Property

    ''' <summary>
    ''' Gets the Been In Care (userlabel)
    ''' </summary>
    Public ReadOnly Property BeenInCare_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key BeenInCare, fallback "Been In Care".
            If UserGetLabelDsc("BeenInCare", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the BeenInCare (UserPermission)
    ''' </summary>
    Public ReadOnly Property BeenInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty or Nothing hides the field under Notspecified; any stored text shows
                    ' it.
                    If (Me.BeenInCare = "") Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets Time In Care
    ''' </summary>
    Public ReadOnly Property TimeInCare As String Implements ILKRequestConnectionViewModel.TimeInCare
        Get
            ' TimeInCare is text as well, with "(TimeInCare Value)" as its placeholder.
            If Bootstrapper.IsDesignMode = True Then Return "(TimeInCare Value)"
            If LKRequestConnectionModel Is Nothing Then Return "(TimeInCare Value)"
            Return LKRequestConnectionModel.TimeInCare
        End Get
    End Property

    ''' <summary>
    ''' Gets the Time In Care (userlabel)
    ''' </summary>
    Public ReadOnly Property TimeInCare_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key TimeInCare, fallback "Time In Care".
            If UserGetLabelDsc("TimeInCare", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the TimeInCare (UserPermission)
    ''' </summary>
    Public ReadOnly Property TimeInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A record with no time-in-care text hides the field unless explicitly set to
                    ' Show.
                    If (Me.TimeInCare = "") Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets YoungCarer
    ''' </summary>
    Public ReadOnly Property YoungCarer As Boolean Implements ILKRequestConnectionViewModel.YoungCarer
        Get
            ' YoungCarer reports False whenever there is no model to read.
            If Bootstrapper.IsDesignMode = True Then Return False
            If LKRequestConnectionModel Is Nothing Then Return False
            Return LKRequestConnectionModel.YoungCarer
        End Get
    End Property

    ''' <summary>
    ''' Gets the YoungCarer (userlabel)
    ''' </summary>
    Public ReadOnly Property YoungCarer_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key YoungCarer, fallback "Young Carer".
            If UserGetLabelDsc("YoungCarer", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the YoungCarer (UserPermission)
    ''' </summary>
    Public ReadOnly Property YoungCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' The Boolean rule again: with no setting, the field appears whether the flag is
                ' True or False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets EthnicGroup
    ''' </summary>
    Public ReadOnly Property EthnicGroup As Guid? Implements ILKRequestConnectionViewModel.EthnicGroup
        Get
            ' EthnicGroup is a nullable Guid, so it follows the same pattern as the ID fields:
            ' parsed placeholder before loading, Nothing only for a loaded model without a value.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKRequestConnectionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not (LKRequestConnectionModel Is Nothing) Then
                ' A stored value keeps its Guid? type on the way out.
                If (LKRequestConnectionModel.EthnicGroup.HasValue) Then Return LKRequestConnectionModel.EthnicGroup
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Gets the EthnicGroup (userlabel)
    ''' </summary>
    Public ReadOnly Property EthnicGroup_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key EthnicGroup, fallback "Ethnic Group".
            If UserGetLabelDsc("EthnicGroup", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the EthnicGroup (UserPermission)
    ''' </summary>
    Public ReadOnly Property EthnicGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only a loaded record with no EthnicGroup hides the field under Notspecified.
                    If (Me.EthnicGroup Is Nothing) Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets DOB
    ''' </summary>
    Public ReadOnly Property DOB As Date? Implements ILKRequestConnectionViewModel.DOB
        Get
            ' The design-mode placeholder is a fixed date, so DOB_Formatted and DOB_Visible both
            ' behave as if a date were present while designing.
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            ' An unloaded view gets the same placeholder date, keeping DOB_Visible True before
            ' EnsureItemLoadedAsync has run.
            If LKRequestConnectionModel Is Nothing Then Return "01-Jan-2000"
            If Not (LKRequestConnectionModel Is Nothing) Then
                ' A stored date comes back as a Date? with HasValue True.
                If (LKRequestConnectionModel.DOB.HasValue) Then Return LKRequestConnectionModel.DOB
            End If
            ' A loaded model without a date yields Nothing, which leaves DOB_Formatted as "" and
            ' hides the field under Notspecified.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Gets the DOB (formatted)
    ''' </summary>
    Public ReadOnly Property DOB_Formatted As String
        Get
            Dim _reply As String = ""
            ' A formatted value supplied by UserGetFormattedValue for the key DOB takes
            ' precedence; the built-in format is used only when that call returns False.
            If UserGetFormattedValue("DOB", _reply) = False Then
                ' Formats with the current thread's UI culture and the pattern dd-MMM-yy; for
                ' example 5 March 2012 under an English UI culture gives "05-Mar-12", and the
                ' month abbreviation follows the culture.
                If Me.DOB.HasValue = True Then _reply = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DOB)
            End If
            ' With no user format and no date, the reply stays "", so the view shows an empty cell
            ' rather than a placeholder.
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the DOB (userlabel)
    ''' </summary>
    Public ReadOnly Property DOB_Label As String
        Get
            Dim _reply As String = ""
            ' Key and fallback caption are both "DOB".
            If UserGetLabelDsc("DOB", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("DOB", "DOB")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the DOB (UserPermission)
    ''' </summary>
    Public ReadOnly Property DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Tests the nullable itself, so the result does not depend on how
                    ' DOB_Formatted renders the date.
                    If (Me.DOB Is Nothing) Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets NationalityCode
    ''' </summary>
    Public ReadOnly Property NationalityCode As String Implements ILKRequestConnectionViewModel.NationalityCode
        Get
            ' NationalityCode is text with the usual "(NationalityCode Value)" placeholder.
            If Bootstrapper.IsDesignMode = True Then Return "(NationalityCode Value)"
            If LKRequestConnectionModel Is Nothing Then Return "(NationalityCode Value)"
            ' The code is returned as stored, with no case change or validation.
            Return LKRequestConnectionModel.NationalityCode
        End Get
    End Property

    ''' <summary>
    ''' Gets the NationalityCode (userlabel)
    ''' </summary>
    Public ReadOnly Property NationalityCode_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key NationalityCode, fallback "Nationality Code".
            If UserGetLabelDsc("NationalityCode", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the NationalityCode (UserPermission)
    ''' </summary>
    Public ReadOnly Property NationalityCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty nationality code hides the field under Notspecified.
                    If (Me.NationalityCode = "") Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets Gender
    ''' </summary>
    Public ReadOnly Property Gender As Guid? Implements ILKRequestConnectionViewModel.Gender
        Get
            ' Gender is a nullable Guid, so before loading it returns a parsed Guid and is shown
            ' by Gender_Visible.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKRequestConnectionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not (LKRequestConnectionModel Is Nothing) Then
                ' Passes the model's Guid? through only when it has a value.
                If (LKRequestConnectionModel.Gender.HasValue) Then Return LKRequestConnectionModel.Gender
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Gets the Gender (userlabel)
    ''' </summary>
    Public ReadOnly Property Gender_Label As String
        Get
            Dim _reply As String = ""
            ' Key and fallback caption are both "Gender".
            If UserGetLabelDsc("Gender", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("Gender", "Gender")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the Gender (UserPermission)
    ''' </summary>
    Public ReadOnly Property Gender_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A loaded record with no Gender hides the field unless a setting says Show.
                    If (Me.Gender Is Nothing) Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets Pronouns
    ''' </summary>
    Public ReadOnly Property Pronouns As String Implements ILKRequestConnectionViewModel.Pronouns
        Get
            ' Pronouns is free text with the standard string placeholder.
            If Bootstrapper.IsDesignMode = True Then Return "(Pronouns Value)"
            If LKRequestConnectionModel Is Nothing Then Return "(Pronouns Value)"
            Return LKRequestConnectionModel.Pronouns
        End Get
    End Property

    ''' <summary>
    ''' Gets the Pronouns (userlabel)
    ''' </summary>
    Public ReadOnly Property Pronouns_Label As String
        Get
            Dim _reply As String = ""
            ' Key and fallback caption are both "Pronouns".
            If UserGetLabelDsc("Pronouns", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the Pronouns (UserPermission)
    ''' </summary>
    Public ReadOnly Property Pronouns_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Pronouns")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Blank pronouns hide the field under Notspecified, just like the other text
                    ' fields.
                    If (Me.Pronouns = "") Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets GenderSelfIdentify
    ''' </summary>
    Public ReadOnly Property GenderSelfIdentify As String Implements ILKRequestConnectionViewModel.GenderSelfIdentify
        Get
            ' GenderSelfIdentify returns its placeholder while designing or unloaded.
            If Bootstrapper.IsDesignMode = True Then Return "(GenderSelfIdentify Value)"
            If LKRequestConnectionModel Is Nothing Then Return "(GenderSelfIdentify Value)"
            Return LKRequestConnectionModel.GenderSelfIdentify
        End Get
    End Property

    ''' <summary>
    ''' Gets the GenderSelfIdentify (userlabel)
    ''' </summary>
    Public ReadOnly Property GenderSelfIdentify_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key GenderSelfIdentify, fallback "Gender Self Identify".
            If UserGetLabelDsc("GenderSelfIdentify", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the GenderSelfIdentify (UserPermission)
    ''' </summary>
    Public ReadOnly Property GenderSelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty self-identified text hides the field when no visibility setting
                    ' exists.
                    If (Me.GenderSelfIdentify = "") Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets EthnicitySelfIdentify
    ''' </summary>
    Public ReadOnly Property EthnicitySelfIdentify As String Implements ILKRequestConnectionViewModel.EthnicitySelfIdentify
        Get
            ' EthnicitySelfIdentify follows the same text pattern as GenderSelfIdentify.
            If Bootstrapper.IsDesignMode = True Then Return "(EthnicitySelfIdentify Value)"
            If LKRequestConnectionModel Is Nothing Then Return "(EthnicitySelfIdentify Value)"
            Return LKRequestConnectionModel.EthnicitySelfIdentify
        End Get
    End Property

    ''' <summary>
    ''' Gets the EthnicitySelfIdentify (userlabel)
    ''' </summary>
    Public ReadOnly Property EthnicitySelfIdentify_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key EthnicitySelfIdentify, fallback "Ethnicity Self Identify".
            If UserGetLabelDsc("EthnicitySelfIdentify", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the EthnicitySelfIdentify (UserPermission)
    ''' </summary>
    Public ReadOnly Property EthnicitySelfIdentify_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EthnicitySelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified only when the text is empty or Nothing.
                    If (Me.EthnicitySelfIdentify = "") Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets RelationshipType
    ''' </summary>
    Public ReadOnly Property RelationshipType As Guid? Implements ILKRequestConnectionViewModel.RelationshipType
        Get
            ' RelationshipType is a nullable Guid, returning a parsed Guid in both guard cases.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKRequestConnectionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not (LKRequestConnectionModel Is Nothing) Then
                ' A stored RelationshipType is returned with its nullable type intact.
                If (LKRequestConnectionModel.RelationshipType.HasValue) Then Return LKRequestConnectionModel.RelationshipType
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Gets the RelationshipType (userlabel)
    ''' </summary>
    Public ReadOnly Property RelationshipType_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key RelationshipType, fallback "Relationship Type".
            If UserGetLabelDsc("RelationshipType", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("RelationshipType", "Relationship Type")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the RelationshipType (UserPermission)
    ''' </summary>
    Public ReadOnly Property RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Absent on a loaded model means hidden under Notspecified; present, or not
                    ' yet loaded, means shown.
                    If (Me.RelationshipType Is Nothing) Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets RequestDateTime
    ''' </summary>
    Public ReadOnly Property RequestDateTime As Date Implements ILKRequestConnectionViewModel.RequestDateTime
        Get
            ' A non-nullable Date, so Date.MinValue stands in for "no model"; a loaded model can
            ' never make this property Nothing.
            If Bootstrapper.IsDesignMode = True Then Return Date.MinValue
            If LKRequestConnectionModel Is Nothing Then Return Date.MinValue
            ' The stored date is returned raw, with no formatting companion, so any display
            ' formatting is left to the binding.
            Return LKRequestConnectionModel.RequestDateTime
        End Get
    End Property

    ''' <summary>
    ''' Gets the RequestDateTime (userlabel)
    ''' </summary>
    Public ReadOnly Property RequestDateTime_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key RequestDateTime, fallback "Request Date Time".
            If UserGetLabelDsc("RequestDateTime", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("RequestDateTime", "Request Date Time")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the RequestDateTime (UserPermission)
    ''' </summary>
    Public ReadOnly Property RequestDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Always shown under Notspecified, so an unloaded view displays Date.MinValue
                ' unless the setting hides it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets HireRequired
    ''' </summary>
    Public ReadOnly Property HireRequired As Boolean Implements ILKRequestConnectionViewModel.HireRequired
        Get
            ' HireRequired reads False until a model exists.
            If Bootstrapper.IsDesignMode = True Then Return False
            If LKRequestConnectionModel Is Nothing Then Return False
            Return LKRequestConnectionModel.HireRequired
        End Get
    End Property

    ''' <summary>
    ''' Gets the HireRequired (userlabel)
    ''' </summary>
    Public ReadOnly Property HireRequired_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key HireRequired, fallback "Hire Required".
            If UserGetLabelDsc("HireRequired", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the HireRequired (UserPermission)
    ''' </summary>
    Public ReadOnly Property HireRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' As with every Boolean field, no setting means the field is shown regardless of
                ' the flag's value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets ResourceGroup
    ''' </summary>
    Public ReadOnly Property ResourceGroup As Guid? Implements ILKRequestConnectionViewModel.ResourceGroup
        Get
            ' ResourceGroup is a nullable Guid with the usual parsed placeholder before loading.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKRequestConnectionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not (LKRequestConnectionModel Is Nothing) Then
                ' Only a populated ResourceGroup is returned from the model.
                If (LKRequestConnectionModel.ResourceGroup.HasValue) Then Return LKRequestConnectionModel.ResourceGroup
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Gets the ResourceGroup (userlabel)
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key ResourceGroup, fallback "Resource Group".
            If UserGetLabelDsc("ResourceGroup", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the ResourceGroup (UserPermission)
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A loaded record without a ResourceGroup hides the field under Notspecified.
                    If (Me.ResourceGroup Is Nothing) Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets ResourceType
    ''' </summary>
    Public ReadOnly Property ResourceType As Guid? Implements ILKRequestConnectionViewModel.ResourceType
        Get
            ' ResourceType mirrors ResourceGroup: parsed Guid while unloaded, Nothing only when a
            ' loaded model lacks a value.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKRequestConnectionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not (LKRequestConnectionModel Is Nothing) Then
                If (LKRequestConnectionModel.ResourceType.HasValue) Then Return LKRequestConnectionModel.ResourceType
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Gets the ResourceType (userlabel)
    ''' </summary>
    Public ReadOnly Property ResourceType_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key ResourceType, fallback "Resource Type".
            If UserGetLabelDsc("ResourceType", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the ResourceType (UserPermission)
    ''' </summary>
    Public ReadOnly Property ResourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified only for a loaded record whose ResourceType is
                    ' empty.
                    If (Me.ResourceType Is Nothing) Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gets ActivityPlan
    ''' </summary>
    Public ReadOnly Property ActivityPlan As Guid? Implements ILKRequestConnectionViewModel.ActivityPlan
        Get
            ' ActivityPlan follows the nullable-Guid pattern for design mode and an unloaded view.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKRequestConnectionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not (LKRequestConnectionModel Is Nothing) Then
                ' A present ActivityPlan is returned as the model's Guid?.
                If (LKRequestConnectionModel.ActivityPlan.HasValue) Then Return LKRequestConnectionModel.ActivityPlan
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Gets the ActivityPlan (userlabel)
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key ActivityPlan, fallback "Activity Plan".
            If UserGetLabelDsc("ActivityPlan", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the ActivityPlan (UserPermission)
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty ActivityPlan on a loaded record hides the field unless explicitly
                    ' shown.
                    If (Me.ActivityPlan Is Nothing) Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets HireRemission
    ''' </summary>
    Public ReadOnly Property HireRemission As Guid? Implements ILKRequestConnectionViewModel.HireRemission
        Get
            ' HireRemission is the last nullable-Guid field and uses the same two placeholder
            ' guards.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKRequestConnectionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not (LKRequestConnectionModel Is Nothing) Then
                ' Returns the stored value only when HasValue is True.
                If (LKRequestConnectionModel.HireRemission.HasValue) Then Return LKRequestConnectionModel.HireRemission
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Gets the HireRemission (userlabel)
    ''' </summary>
    Public ReadOnly Property HireRemission_Label As String
        Get
            Dim _reply As String = ""
            ' Caption key HireRemission, fallback "Hire Remission".
            If UserGetLabelDsc("HireRemission", _reply) = False Then _reply = XperiosLanguage.GetLanguageString("HireRemission", "Hire Remission")
            Return _reply
        End Get
    End Property

    ''' <summary>
    ''' Gets the HireRemission (UserPermission)
    ''' </summary>
    Public ReadOnly Property HireRemission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A missing HireRemission hides the field under Notspecified; Show and Hide
                    ' settings override the value test.
                    If (Me.HireRemission Is Nothing) Then Return False
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the unique Lookup item display name
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName from the base class gets first say; its result is used whenever it is
            ' non-empty.
            Dim _reply As String = Me.GetDisplayName()
            ' When that result is empty or Nothing the status text is used instead; for example an
            ' empty base name with status "Pending" gives "Pending", and before loading it gives
            ' the status placeholder text.
            If _reply = "" Then _reply = Me.RequestConnectionStatus
            Return _reply
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Force the model to be filled and ready to use
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' Returns at once when a model is already loaded, without contacting the server and
        ' without checking that the loaded model's ID matches the ID argument, so a different
        ' record needs the model cleared first.
        If Not (Me.LKRequestConnectionModel Is Nothing) Then Return New ServerReplyContext
        ' A new proxy is created for each load; nothing is cached between calls apart from the
        ' model itself.
        Dim _proxy As New RequestConnectionProxy
        ' Awaiting the lookup lets the caller carry on while the request is outstanding; the reply
        ' carries a success flag together with the typed model.
        Dim _getModel As ServerLKModelReplyContext(Of LKRequestConnectionModel) = Await _proxy.RequestConnectionLookupItemAsync(ID)
        ' On failure the server's reply is converted and handed back, and the model is left as it
        ' was, so the value getters keep returning placeholders and a later call can try again.
        If _getModel.Success = False Then Return _getModel.ToServerReplyContext
        ' Assigning through the property, rather than to LKBaseModel directly, raises the
        ' LKRequestConnectionModel change notification so bound views learn a model has arrived.
        Me.LKRequestConnectionModel = _getModel.Model
        ' The success path returns a freshly created ServerReplyContext, the same kind of reply as
        ' the already-loaded path, so callers cannot tell the two apart from the result.
        Return New ServerReplyContext
    End Function

End Class
