' Holds one row of a re-invite selection list as a view model. The row covers study and
' study-member keys, the study description, contact names and email, a linked contact ID, and
' sender and reply addresses. Each value is read from and written to a typed item model kept in
' the base class. Every data property has companion Label, Visible and ToolTip properties, which
' ask user-customisation hooks first and fall back to built-in defaults. A write stores the value
' in the model and raises a change notification when the value changed. It then flags the model,
' this view model and, if attached, the parent collection as modified, and reports the old value
' to PropertyModified. In design mode the getters return placeholder text and the constructor does
' not connect the item to its collection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.Models

''' <summary>
''' Modified, Attached, ViewMode, SelectedTabIndex, ItemTypeDsc and the User* hooks are not declared
''' in this class; its own code adds only typed per-column accessors and the wiring to a parent
''' collection.
''' </summary>
Public Class StudyMember_SelectReInvitesViewModel
    Inherits ListItemBaseViewModel


    ''' <summary>
    ''' The constructor sets this outside design mode, whether or not the item is attached. It
    ''' supplies the parent record card and container view models. Setters write its Modified flag
    ''' only when Attached is True. Design-mode instances leave it Nothing, which is why the two
    ''' parent getters below check it.
    ''' </summary>
    Public Property ParentCollection As StudyMember_SelectReInvitesViewModelCollection


#Region "Properties"

    ''' <summary>
    ''' Gives a typed view of the base class's ItemModelBase, so there is one stored model that both
    ''' the base logic and these accessors use. Every data property below reads from and writes into
    ''' this object.
    ''' </summary>
    Public Shadows Property ItemModel As Models.StudyMember_SelectReInvitesModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As Models.StudyMember_SelectReInvitesModel)
            MyBase.ItemModelBase = value
        End Set
    End Property



    ''' <summary>
    ''' Maps to the Study column of tblStudyMember. Outside design mode the getter returns the
    ''' model's value. With no model it returns Nothing, which VB turns into the Guid's default
    ''' value instead of a null reference, so reading never throws.
    ''' </summary>
    <VSEditor("tblStudyMember", "Study")>
    Public Property Study As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Study
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' The old value is captured before the write so that PropertyModified gets what the
            ' column held beforehand. ItemModel is used here without a null check, so a model must
            ' be assigned before any data property is written.
            Dim temp = ItemModel.Study
            ' PropertyChanged fires only when ChangePropertyValue reports a change. Writing the
            ' same Study value again leaves bindings alone.
            If ChangePropertyValue(ItemModel.Study, value) Then
                RaisePropertyChanged()
            End If
            ' The flagging steps run whether or not the value changed. Setting Study to its
            ' current value still marks the model, this view model and an attached collection as
            ' modified.
            ItemModel.MarkAsModified()
            ' Only attached items pass the modified state up to the collection. Unattached items
            ' never touch ParentCollection in a setter.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' The property name and old value are reported last, after all modified flags are set.
            PropertyModified("Study", temp)
        End Set
    End Property
    ''' <summary>
    ''' The value starts empty and is handed to UserGetLabelDsc. Only when that returns False does
    ''' the language resource with key "Study" and English default "Study" provide the label.
    ''' </summary>
    Public ReadOnly Property Study_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Study", value) Then
                value = Language.GetLanguageString("Study", "Study")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' A Hide or Show result from the user hook decides at once, and any result other than those
    ''' and NotSet hides the field. Under NotSet both branches return True, so Study is shown in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property Study_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Study")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.Show Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A user-defined tooltip replaces the default. An empty result, or Nothing, which VB compares
    ''' as equal to "", gives "Enter Study".
    ''' </summary>
    Public ReadOnly Property Study_ToolTip As String
        Get
            Dim value As String = UserDefinedToolTip("Study")
            If value = "" Then value = "Enter Study"
            Return value
        End Get
    End Property


    ''' <summary>
    ''' Holds the study-member key from tblStudyMember. It follows the same read and write sequence
    ''' as Study, including flagging the row modified on writes that change nothing.
    ''' </summary>
    <VSEditor("tblStudyMember", "StudyMember")>
    Public Property StudyMember As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.StudyMember
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            Dim temp = ItemModel.StudyMember
            If ChangePropertyValue(ItemModel.StudyMember, value) Then
                RaisePropertyChanged()
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("StudyMember", temp)
        End Set
    End Property
    Public ReadOnly Property StudyMember_Label As String
        Get
            Dim value As String = ""
            ' When the user hook gives no label, the fallback text is "Study Member", with a
            ' space, while the resource key stays "StudyMember".
            If Not UserGetLabelDsc("StudyMember", value) Then
                value = Language.GetLanguageString("StudyMember", "Study Member")
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' As with the other Guid columns, NotSet gives True in both view modes. Only an explicit Hide
    ''' or an unrecognised hook result removes the field.
    ''' </summary>
    Public ReadOnly Property StudyMember_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.Show Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property StudyMember_ToolTip As String
        Get
            Dim value As String = UserDefinedToolTip("StudyMember")
            If value = "" Then value = "Enter StudyMember"
            Return value
        End Get
    End Property


    ''' <summary>
    ''' Maps to StudyDsc in tblStudy, with a 50-character limit in its attribute. Unlike the Guid
    ''' properties, the getter returns a real Nothing when no model is set.
    ''' </summary>
    <VSEditor("tblStudy", "StudyDsc", MaxLength:=50)>
    Public Property StudyDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(StudyDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.StudyDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored completely: there is no model write, no notification and
            ' no modified flag. To clear the description, assign an empty string.
            If value IsNot Nothing Then
                Dim temp = ItemModel.StudyDsc
                If ChangePropertyValue(ItemModel.StudyDsc, value) Then
                    RaisePropertyChanged()
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("StudyDsc", temp)
            End If
        End Set
    End Property
    Public ReadOnly Property StudyDsc_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("StudyDsc", value) Then
                ' The fallback label is "Study", the same text as the Study key, but it is looked
                ' up under its own "StudyDsc" key, so each can be translated separately.
                value = Language.GetLanguageString("StudyDsc", "Study")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property StudyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.Show Then
                        ' In Show mode an empty description hides the field, and a Nothing
                        ' description does too, because it compares equal to "". For example, with
                        ' NotSet, ViewMode Show and StudyDsc "" the result is False; the same
                        ' empty value in any other view mode gives True.
                        Return StudyDsc <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property StudyDsc_ToolTip As String
        Get
            Dim value As String = UserDefinedToolTip("StudyDsc")
            If value = "" Then value = "Enter StudyDsc"
            Return value
        End Get
    End Property


    ''' <summary>
    ''' Holds the debtor key from tblStudyMember. Like Study, the setter requires an assigned model
    ''' and flags the row even when the value is unchanged.
    ''' </summary>
    <VSEditor("tblStudyMember", "Debtor")>
    Public Property Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Debtor
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            Dim temp = ItemModel.Debtor
            If ChangePropertyValue(ItemModel.Debtor, value) Then
                RaisePropertyChanged()
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("Debtor", temp)
        End Set
    End Property
    Public ReadOnly Property Debtor_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Debtor", value) Then
                value = Language.GetLanguageString("Debtor", "Debtor")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            ' Debtor stays visible in Show mode under NotSet regardless of its value, because a
            ' Guid has no empty-string test like the text fields.
            Select Case UserCodeCheckVisibility("Debtor")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.Show Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim value As String = UserDefinedToolTip("Debtor")
            If value = "" Then value = "Enter Debtor"
            Return value
        End Get
    End Property


    ''' <summary>
    ''' Holds the pupil key from tblStudyMember. The Guid setters have no Nothing filter: assigning
    ''' Nothing becomes the default Guid and is written, flagged and reported like any other value.
    ''' </summary>
    <VSEditor("tblStudyMember", "PupilID")>
    Public Property PupilID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilID
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            Dim temp = ItemModel.PupilID
            If ChangePropertyValue(ItemModel.PupilID, value) Then
                RaisePropertyChanged()
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("PupilID", temp)
        End Set
    End Property
    Public ReadOnly Property PupilID_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("PupilID", value) Then
                ' The fallback label "Pupil ID" is used only when UserGetLabelDsc reports no
                ' custom label.
                value = Language.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.Show Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PupilID_ToolTip As String
        Get
            Dim value As String = UserDefinedToolTip("PupilID")
            If value = "" Then value = "Enter PupilID"
            Return value
        End Get
    End Property


    ''' <summary>
    ''' Holds the contact email from tblContact. Its attribute gives a 100-character limit, but the
    ''' setter does not check length and stores whatever string it receives.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public Property Email As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Email
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing email is ignored, so a binding that pushes Nothing cannot wipe the stored
            ' address or mark the row modified.
            If value IsNot Nothing Then
                Dim temp = ItemModel.Email
                If ChangePropertyValue(ItemModel.Email, value) Then
                    RaisePropertyChanged()
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Email", temp)
            End If
        End Set
    End Property
    Public ReadOnly Property Email_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Email", value) Then
                value = Language.GetLanguageString("Email", "Email")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.Show Then
                        ' In Show mode the email row appears only when the address has text. Any
                        ' other view mode always shows it so it can be entered.
                        Return Email <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Email_ToolTip As String
        Get
            Dim value As String = UserDefinedToolTip("Email")
            ' If no custom tooltip is defined, the tooltip is "Enter Email".
            If value = "" Then value = "Enter Email"
            Return value
        End Get
    End Property


    ''' <summary>
    ''' Title allows 10 characters in its attribute, the shortest text limit in this class.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public Property Title As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Title
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim temp = ItemModel.Title
                If ChangePropertyValue(ItemModel.Title, value) Then
                    RaisePropertyChanged()
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Title", temp)
            End If
        End Set
    End Property
    Public ReadOnly Property Title_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("Title", value) Then
                value = Language.GetLanguageString("Title", "Title")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.Show Then
                        ' With NotSet in Show mode, a Title such as "Dr" is shown, while an empty
                        ' or Nothing title hides the row.
                        Return Title <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Title_ToolTip As String
        Get
            Dim value As String = UserDefinedToolTip("Title")
            If value = "" Then value = "Enter Title"
            Return value
        End Get
    End Property


    ''' <summary>
    ''' Holds the contact first name from tblContact, 30 characters in its attribute. Like the other
    ''' strings, a Nothing value is not written.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.FirstName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim temp = ItemModel.FirstName
                If ChangePropertyValue(ItemModel.FirstName, value) Then
                    RaisePropertyChanged()
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("FirstName", temp)
            End If
        End Set
    End Property
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("FirstName", value) Then
                value = Language.GetLanguageString("FirstName", "First Name")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.Show Then
                        ' For example, FirstName "Ann" is shown in Show mode, an empty first name
                        ' is hidden there, and any other view mode shows it either way.
                        Return FirstName <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim value As String = UserDefinedToolTip("FirstName")
            If value = "" Then value = "Enter FirstName"
            Return value
        End Get
    End Property


    ''' <summary>
    ''' Holds the contact last name from tblContact, with the same 30-character attribute limit and
    ''' Nothing filter as FirstName.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.LastName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim temp = ItemModel.LastName
                If ChangePropertyValue(ItemModel.LastName, value) Then
                    RaisePropertyChanged()
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("LastName", temp)
            End If
        End Set
    End Property
    Public ReadOnly Property LastName_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("LastName", value) Then
                value = Language.GetLanguageString("LastName", "Last Name")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.Show Then
                        ' Empty last names are hidden in Show mode under NotSet, so a contact with
                        ' only a first name shows a single name row.
                        Return LastName <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim value As String = UserDefinedToolTip("LastName")
            If value = "" Then value = "Enter LastName"
            Return value
        End Get
    End Property


    ''' <summary>
    ''' Holds the nullable link to a contact. Unlike the other Guid properties, Nothing here is a
    ''' real absent value, and ZendevioContactID_IsChecked below depends on it.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public Property ZendevioContactID As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Both branches together return exactly the model's value, whether it is set
                    ' or Nothing.
                    If ItemModel.ZendevioContactID IsNot Nothing Then
                        Return ItemModel.ZendevioContactID
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid?)
            ' This setter has no Nothing filter because writing Nothing is how
            ' ZendevioContactID_IsChecked clears the link. That write is flagged and reported like
            ' any other.
            Dim temp = ItemModel.ZendevioContactID
            If ChangePropertyValue(ItemModel.ZendevioContactID, value) Then
                RaisePropertyChanged()
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ZendevioContactID", temp)
        End Set
    End Property
    Public ReadOnly Property ZendevioContactID_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ZendevioContactID", value) Then
                value = Language.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return value
        End Get
    End Property
    Public Property ZendevioContactID_IsChecked As Boolean
        Get
            ' Checked means a contact is linked. It follows ZendevioContactID directly and stores
            ' no state of its own.
            Return ZendevioContactID IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The old checked state is captured before anything is cleared, so PropertyModified
            ' can report the change. For example, unchecking a linked contact reports True as the
            ' previous value.
            Dim temp = ZendevioContactID IsNot Nothing
            ' Only unchecking does anything. It goes through the ZendevioContactID setter, which
            ' writes Nothing and does the modified flagging. Setting True creates no ID, so the
            ' getter keeps returning False until an ID is assigned some other way.
            If value = False Then
                ZendevioContactID = Nothing
            Else
            End If
            ' Both notifications are raised on every set, checked or not. The checkbox state and
            ' the Show-mode visibility of the ID both depend on whether the ID is Nothing.
            RaisePropertyChanged("ZendevioContactID_IsChecked")
            RaisePropertyChanged("ZendevioContactID_Visible")
            PropertyModified("ZendevioContactID_IsChecked", temp)
        End Set
    End Property
    Public ReadOnly Property ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioContactID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.Show Then
                        ' In Show mode the field is hidden when no contact is linked. This is why
                        ' the IsChecked setter raises a change for this property.
                        Return ZendevioContactID IsNot Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ZendevioContactID_ToolTip As String
        Get
            Dim value As String = UserDefinedToolTip("ZendevioContactID")
            If value = "" Then value = "Enter ZendevioContactID"
            Return value
        End Get
    End Property


    ''' <summary>
    ''' Holds the pupil's first name from tblContact, with a 30-character attribute limit. Its
    ''' design-mode placeholder is the same text as FirstName's.
    ''' </summary>
    <VSEditor("tblContact", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilFirstName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim temp = ItemModel.PupilFirstName
                If ChangePropertyValue(ItemModel.PupilFirstName, value) Then
                    RaisePropertyChanged()
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("PupilFirstName", temp)
            End If
        End Set
    End Property
    Public ReadOnly Property PupilFirstName_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("PupilFirstName", value) Then
                value = Language.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.Show Then
                        ' The pupil's first name follows the same Show-mode rule: hidden when
                        ' empty or Nothing, otherwise shown.
                        Return PupilFirstName <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            Dim value As String = UserDefinedToolTip("PupilFirstName")
            If value = "" Then value = "Enter PupilFirstName"
            Return value
        End Get
    End Property


    ''' <summary>
    ''' The attribute gives an empty table name for this column, as it does for FromEmail and
    ''' ReplyEmail below. The values are still kept on the same item model as the others.
    ''' </summary>
    <VSEditor("", "EnquiryTelNo", MaxLength:=30)>
    Public Property EnquiryTelNo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(EnquiryTelNo Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.EnquiryTelNo
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim temp = ItemModel.EnquiryTelNo
                If ChangePropertyValue(ItemModel.EnquiryTelNo, value) Then
                    RaisePropertyChanged()
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("EnquiryTelNo", temp)
            End If
        End Set
    End Property
    Public ReadOnly Property EnquiryTelNo_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("EnquiryTelNo", value) Then
                value = Language.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EnquiryTelNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.Show Then
                        ' The enquiry number is hidden in Show mode when blank and shown in every
                        ' other view mode.
                        Return EnquiryTelNo <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EnquiryTelNo_ToolTip As String
        Get
            Dim value As String = UserDefinedToolTip("EnquiryTelNo")
            If value = "" Then value = "Enter EnquiryTelNo"
            Return value
        End Get
    End Property


    ''' <summary>
    ''' Holds the sender address, with a 128-character attribute limit, the longest here. Like the
    ''' other strings, a Nothing value is not written.
    ''' </summary>
    <VSEditor("", "FromEmail", MaxLength:=128)>
    Public Property FromEmail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FromEmail Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.FromEmail
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim temp = ItemModel.FromEmail
                If ChangePropertyValue(ItemModel.FromEmail, value) Then
                    RaisePropertyChanged()
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("FromEmail", temp)
            End If
        End Set
    End Property
    Public ReadOnly Property FromEmail_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("FromEmail", value) Then
                ' When no custom label exists, the label comes from the resource "FromEmail" with
                ' the default "From Email".
                value = Language.GetLanguageString("FromEmail", "From Email")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.Show Then
                        Return FromEmail <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FromEmail_ToolTip As String
        Get
            Dim value As String = UserDefinedToolTip("FromEmail")
            If value = "" Then value = "Enter FromEmail"
            Return value
        End Get
    End Property


    ''' <summary>
    ''' Holds the reply-to address, with the same 128-character attribute limit and Nothing filter
    ''' as FromEmail.
    ''' </summary>
    <VSEditor("", "ReplyEmail", MaxLength:=128)>
    Public Property ReplyEmail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ReplyEmail Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ReplyEmail
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim temp = ItemModel.ReplyEmail
                If ChangePropertyValue(ItemModel.ReplyEmail, value) Then
                    RaisePropertyChanged()
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ReplyEmail", temp)
            End If
        End Set
    End Property
    Public ReadOnly Property ReplyEmail_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ReplyEmail", value) Then
                value = Language.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReplyEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.NotSet
                    If ViewMode = ViewModeEnum.Show Then
                        ' A blank reply address is hidden in Show mode. A Nothing value hides it
                        ' too, because it compares equal to "".
                        Return ReplyEmail <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReplyEmail_ToolTip As String
        Get
            Dim value As String = UserDefinedToolTip("ReplyEmail")
            If value = "" Then value = "Enter ReplyEmail"
            Return value
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Called from the constructor in every mode. It selects the first tab and sets the item type
    ''' text, and it calls DefineMenuToolBar only outside design mode.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0
        ItemTypeDsc = "StudyMember_SelectReInvitess"
        If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()
    End Sub


#Region "Constructors"

    ''' <summary>
    ''' A positive width from UserGetFormWidth replaces the default, and zero or a negative value
    ''' falls back to it. For example, a hook value of 1024 gives 1024 and a value of 0 gives 800.
    ''' The hook is called twice, once for the test and once for the result.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    ''' <summary>
    ''' Works like FormWidth with a default of 300. For example, a hook value of -1 gives 300 and a
    ''' value of 450 gives 450.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 300
            End If
        End Get
    End Property


    ''' <summary>
    ''' Passes through to the collection's record card and guards against a missing collection.
    ''' Design-mode instances, which have no ParentCollection, get Nothing.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property


    ''' <summary>
    ''' Passes through to the collection's container view model in the same way, giving Nothing when
    ''' there is no collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property


    ''' <summary>
    ''' Outside design mode the item stores its collection and attach state. When Attach is True it
    ''' is added to the collection's vmList, and ParentCollection is assigned first because that Add
    ''' goes through it. With Attach False the item keeps its collection reference but is not in
    ''' vmList, and its edits never flag the collection.
    ''' </summary>
    Public Sub New(ParentCollection As StudyMember_SelectReInvitesViewModelCollection, Attach As Boolean)
        If Not Bootstrapper.isDesignMode Then
            Me.ParentCollection = ParentCollection
            Attached = Attach
            If Attach Then
                Me.ParentCollection.vmList.Add(Me)
            End If
        End If
        ' Initialisation runs last and also in design mode, so designer instances get the tab
        ' index and item type text too.
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' Each read builds a new instance with its own new collection and a new empty model. Under
    ''' design mode the constructor ignores the collection, so only the model is connected.
    ''' </summary>
    Public Shared ReadOnly Property StudyMember_SelectReInvitesViewModel_DesignMode As StudyMember_SelectReInvitesViewModel
        Get
            Dim vm As New StudyMember_SelectReInvitesViewModel(New StudyMember_SelectReInvitesViewModelCollection(), True)
            Dim item As New Models.StudyMember_SelectReInvitesModel()
            ' Assigning a model means the item has a non-null ItemModel, which the setters and the
            ' design-mode getters need outside the placeholder path.
            vm.ItemModel = item
            Return vm
        End Get
    End Property

#End Region

End Class
