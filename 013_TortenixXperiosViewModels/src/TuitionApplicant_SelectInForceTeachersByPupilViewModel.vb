' A list-row view model that exposes one row of a query result (pupil, parent and teacher names,
' several email fields, a subject and a teacher identifier) to data-bound UI. Every field follows
' one pattern: a value property that reads from and writes through to the shared ItemModel, plus
' _Label, _Visible and _ToolTip companions that first ask base-class hooks for a user override and
' then fall back to language-string defaults. Each setter pushes modification state upward by
' marking the item model, flagging the parent collection when the row is attached, and passing the
' old value to the base class. The constructor needs the owning collection, registers the row in
' that collection's VmList when attaching, and calls InitialiseViewModel last. In design mode the
' value getters return placeholder text and never touch a model.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' The two Shadows properties below only retype base-class storage (ParentListCollection and
''' ItemModelBase), so base-class code and this class always work on the same collection and the
''' same model instance.
''' </summary>
Public Class TuitionApplicant_SelectInForceTeachersByPupilViewModel
    Inherits ListItemBaseViewModel

' Define the Parent Collection object type for ease of VB programming
Public Shadows ReadOnly Property ParentCollection As TuitionApplicant_SelectInForceTeachersByPupilViewModelCollection
    Get
    ' Returns the collection that the constructor stored; the constructor skips that assignment in
    ' design mode, so there this is Nothing unless the base storage is set some other way.
    Return ParentListCollection
    End Get
End Property

' Define the item Model object type for ease of VB programming
Public Shadows Property ItemModel As TuitionApplicant_SelectInForceTeachersByPupilModel
    Get
    ' Reading and writing go straight to ItemModelBase; replacing the model here raises no change
    ' notification for the field properties, so bound controls do not refresh from this setter
    ' alone.
    Return ItemModelBase
    End Get
    Set(value As TuitionApplicant_SelectInForceTeachersByPupilModel)
    ItemModelBase = value
    End Set
End Property

''' <summary>
''' The attribute records the source table, column and a length of 100 for editors; the setter
''' itself does not check or trim the length.
''' </summary>
<VSEditor("tblCOntact", "Email", MaxLength:= 100)>
Public Property Email() As String
    Get
        ' Design-time rendering gets fixed placeholder text, so a form can be laid out without any
        ' model attached.
        If Bootstrapper.IsDesignMode Then
            Return "(Email Value)"
        Else
            ' With no model, bindings receive Nothing instead of an exception being raised.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Email
        End If
    End Get
    Set(value As String)
        ' A Nothing value is dropped before any work, so no notification and no modified flags
        ' follow; to clear the field a caller must assign "" rather than Nothing.
        If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            ' Read before the change call so that PropertyModified can be given the value the
            ' field held before this assignment.
            Dim OldValue As String = ItemModel.Email

        ' Changed gates only the property-changed notification; every step after the If block runs
        ' whether or not the value actually differed.
        Dim Changed As Boolean = ChangePropertyValue(Of String)(ItemModel.Email, value , "Email")

            If Changed Then
        RaisePropertyChanged("Email")
        End If
        ' Runs for every non-null assignment; for example, writing the current Email back
        ' unchanged still marks the model, this row and (if attached) the collection as modified.
        ItemModel.MarkAsModified()
        ' A detached row leaves the collection's Modified flag alone, so only rows added to VmList
        ' by the constructor can dirty the collection.
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' The base class receives the field name, the captured old value and True, after the model
        ' and the flags are already updated.
        PropertyModified(Of String)("Email", OldValue, True)

    End Set
    End Property
''' <summary>
''' UserGetLabelDsc fills LabelDsc through its second argument when it finds an override and returns
''' True; on False the language table is asked for key "Email" with "Email" as the default text.
''' </summary>
Public ReadOnly Property Email_Label() As String
    Get
        Dim LabelDsc As String = ""
        If UserGetLabelDsc("Email", LabelDsc) = False Then
            LabelDsc = XperiosLanguage.GetLanguageString( "Email","Email")
        End If
        Return LabelDsc
    End Get
End Property
''' <summary>
''' The visibility hook result decides the outcome: HideAlways is False, ShowAlways is True, and
''' ShowIfPopulated hides the field only in list view when it is empty.
''' </summary>
Public ReadOnly Property Email_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("Email")
            Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfPopulated
                ' Only list view applies the emptiness test; for example, with an empty Email,
                ' ShowIfPopulated gives False in ListView but True in every other view mode.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                    ' VB string equality treats Nothing as equal to "", so a missing model or a
                    ' Nothing value also counts as empty here.
                    If Email = "" Then Return False
                    Return True
                Else
                    Return True
                End If
' Any hook result other than the three listed values hides the field.
Case Else
                Return False
        End Select
    End Get
End Property
 Public ReadOnly Property Email_ToolTip() As String
    Get
        Dim ToolTip as String
        ' Whatever UserDefinedToolTip returns for key "Email" is handed back unchanged, so an
        ' empty result gives an empty tooltip.
        ToolTip = UserDefinedToolTip("Email")
        If ToolTip = "" Then 
            ToolTip = "" 
        End If
        Return ToolTip
    End Get
End Property
''' <summary>
''' Same read, write-through and flagging pattern as Email, backed by ItemModel.ParentEmail with a
''' length of 100; the design-time placeholder is the same text as Email's.
''' </summary>
<VSEditor("tblCOntact", "ParentEmail", MaxLength:= 100)>
Public Property ParentEmail() As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(Email Value)"
        Else
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ParentEmail
        End If
    End Get
    Set(value As String)
        ' As with Email, a Nothing value is ignored and leaves every modified flag untouched.
        If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim OldValue As String = ItemModel.ParentEmail

        ' The notification and PropertyModified both use the name "ParentEmail", matching this
        ' property so bindings refresh it.
        Dim Changed As Boolean = ChangePropertyValue(Of String)(ItemModel.ParentEmail, value , "ParentEmail")

            If Changed Then
        RaisePropertyChanged("ParentEmail")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("ParentEmail", OldValue, True)

    End Set
    End Property
Public ReadOnly Property ParentEmail_Label() As String
    Get
        Dim LabelDsc As String = ""
        ' Override lookup key "ParentEmail"; the fallback default text is "Parent Email".
        If UserGetLabelDsc("ParentEmail", LabelDsc) = False Then
            LabelDsc = XperiosLanguage.GetLanguageString( "ParentEmail","Parent Email")
        End If
        Return LabelDsc
    End Get
End Property
Public ReadOnly Property ParentEmail_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("ParentEmail")
            Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfPopulated
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                    ' Emptiness test for ShowIfPopulated in list view, using this property's own
                    ' value.
                    If ParentEmail = "" Then Return False
                    Return True
                Else
                    Return True
                End If
Case Else
                Return False
        End Select
    End Get
End Property
 Public ReadOnly Property ParentEmail_ToolTip() As String
    Get
        Dim ToolTip as String
        ' The lookup key is "Email", so this field shows whatever tooltip is defined for the Email
        ' key.
        ToolTip = UserDefinedToolTip("Email")
        If ToolTip = "" Then 
            ToolTip = "" 
        End If
        Return ToolTip
    End Get
End Property
''' <summary>
''' Same pattern again, backed by ItemModel.ParentFirstName, with an editor length of 30.
''' </summary>
<VSEditor("tblCOntact", "ParentFirstName", MaxLength:= 30)>
Public Property ParentFirstName() As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(FirstName Value)"
        Else
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ParentFirstName
        End If
    End Get
    Set(value As String)
        ' A Nothing value returns early, so no notification is raised and the row is not marked
        ' modified.
        If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim OldValue As String = ItemModel.ParentFirstName

        Dim Changed As Boolean = ChangePropertyValue(Of String)(ItemModel.ParentFirstName, value , "ParentFirstName")

            If Changed Then
        RaisePropertyChanged("ParentFirstName")
        End If
        ItemModel.MarkAsModified()
        ' Flags the owning collection only when the row was attached at construction.
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("ParentFirstName", OldValue, True)

    End Set
    End Property
Public ReadOnly Property ParentFirstName_Label() As String
    Get
        Dim LabelDsc As String = ""
        ' Key "ParentFirstName"; default label "Parent First Name" when no user override exists.
        If UserGetLabelDsc("ParentFirstName", LabelDsc) = False Then
            LabelDsc = XperiosLanguage.GetLanguageString( "ParentFirstName","Parent First Name")
        End If
        Return LabelDsc
    End Get
End Property
Public ReadOnly Property ParentFirstName_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("ParentFirstName")
            Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfPopulated
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                    ' In list view an empty or Nothing first name hides the column cell for this
                    ' row under ShowIfPopulated.
                    If ParentFirstName = "" Then Return False
                    Return True
                Else
                    Return True
                End If
Case Else
                Return False
        End Select
    End Get
End Property
 Public ReadOnly Property ParentFirstName_ToolTip() As String
 Get
    Dim ToolTip as String
        ' Key "FirstName" is shared with the pupil and teacher first-name tooltips, so one
        ' user-defined text serves all three.
        ToolTip = UserDefinedToolTip("FirstName")
    If ToolTip = "" Then 
        ToolTip = "" 
    End If
    Return ToolTip
    End Get
End Property
''' <summary>
''' Backed by ItemModel.ParentLastName, editor length 30; the placeholder matches the other
''' last-name fields.
''' </summary>
<VSEditor("tblCOntact", "ParentLastName", MaxLength:= 30)>
Public Property ParentLastName() As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(LastName Value)"
        Else
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ParentLastName
        End If
    End Get
    Set(value As String)
        ' Nothing is ignored; "" is accepted and goes through the full change path.
        If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim OldValue As String = ItemModel.ParentLastName

        Dim Changed As Boolean = ChangePropertyValue(Of String)(ItemModel.ParentLastName, value , "ParentLastName")

            If Changed Then
        RaisePropertyChanged("ParentLastName")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("ParentLastName", OldValue, True)

    End Set
    End Property
Public ReadOnly Property ParentLastName_Label() As String
    Get
        Dim LabelDsc As String = ""
        If UserGetLabelDsc("ParentLastName", LabelDsc) = False Then
            ' Key "ParentLastName"; default label "Parent Last Name".
            LabelDsc = XperiosLanguage.GetLanguageString( "ParentLastName","Parent Last Name")
        End If
        Return LabelDsc
    End Get
End Property
Public ReadOnly Property ParentLastName_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("ParentLastName")
            Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfPopulated
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                    ' Empty test used only by ShowIfPopulated in list view.
                    If ParentLastName = "" Then Return False
                    Return True
                Else
                    Return True
                End If
Case Else
                Return False
        End Select
    End Get
End Property
 Public ReadOnly Property ParentLastName_ToolTip() As String
 Get
    Dim ToolTip as String
        ' Key "LastName" is shared with the pupil and teacher last-name tooltips.
        ToolTip = UserDefinedToolTip("LastName")
    If ToolTip = "" Then 
        ToolTip = "" 
    End If
    Return ToolTip
    End Get
End Property
''' <summary>
''' Backed by ItemModel.PupilFirstName, editor length 30.
''' </summary>
<VSEditor("tblCOntact", "PupilFirstName", MaxLength:= 30)>
Public Property PupilFirstName() As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(FirstName Value)"
        Else
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PupilFirstName
        End If
    End Get
    Set(value As String)
        ' Nothing is dropped before any model access.
        If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim OldValue As String = ItemModel.PupilFirstName

        Dim Changed As Boolean = ChangePropertyValue(Of String)(ItemModel.PupilFirstName, value , "PupilFirstName")

            If Changed Then
        RaisePropertyChanged("PupilFirstName")
        End If
        ItemModel.MarkAsModified()
        ' The collection is flagged only for attached rows.
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("PupilFirstName", OldValue, True)

    End Set
    End Property
Public ReadOnly Property PupilFirstName_Label() As String
    Get
        Dim LabelDsc As String = ""
        If UserGetLabelDsc("PupilFirstName", LabelDsc) = False Then
            ' Key "PupilFirstName"; default label "Pupil First Name".
            LabelDsc = XperiosLanguage.GetLanguageString( "PupilFirstName","Pupil First Name")
        End If
        Return LabelDsc
    End Get
End Property
Public ReadOnly Property PupilFirstName_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("PupilFirstName")
            Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfPopulated
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                    ' List-view emptiness check for ShowIfPopulated.
                    If PupilFirstName = "" Then Return False
                    Return True
                Else
                    Return True
                End If
Case Else
                Return False
        End Select
    End Get
End Property
 Public ReadOnly Property PupilFirstName_ToolTip() As String
    Get
        Dim ToolTip as String
        ' Unlike the other tooltips, an empty user-defined result falls back to the language
        ' table, so key "PupilFirstName_ToolTip" can supply text; with no entry the default ""
        ' gives an empty tooltip.
        ToolTip = UserDefinedToolTip("FirstName")
        If ToolTip = "" Then 
            ToolTip = XperiosLanguage.GetLanguageString( "PupilFirstName_ToolTip", "")
        End If
        Return ToolTip
    End Get
End Property
''' <summary>
''' Backed by ItemModel.PupilLastName, editor length 30.
''' </summary>
<VSEditor("tblCOntact", "PupilLastName", MaxLength:= 30)>
Public Property PupilLastName() As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(LastName Value)"
        Else
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PupilLastName
        End If
    End Get
    Set(value As String)
        ' Nothing is ignored, as in every string setter here.
        If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim OldValue As String = ItemModel.PupilLastName

        Dim Changed As Boolean = ChangePropertyValue(Of String)(ItemModel.PupilLastName, value , "PupilLastName")

            If Changed Then
        RaisePropertyChanged("PupilLastName")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("PupilLastName", OldValue, True)

    End Set
    End Property
Public ReadOnly Property PupilLastName_Label() As String
    Get
        Dim LabelDsc As String = ""
        If UserGetLabelDsc("PupilLastName", LabelDsc) = False Then
            ' Key "PupilLastName"; default label "Pupil Last Name".
            LabelDsc = XperiosLanguage.GetLanguageString( "PupilLastName","Pupil Last Name")
        End If
        Return LabelDsc
    End Get
End Property
Public ReadOnly Property PupilLastName_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("PupilLastName")
            Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfPopulated
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                    ' List-view emptiness check for ShowIfPopulated.
                    If PupilLastName = "" Then Return False
                    Return True
                Else
                    Return True
                End If
Case Else
                Return False
        End Select
    End Get
End Property
 Public ReadOnly Property PupilLastName_ToolTip() As String
 Get
    Dim ToolTip as String
        ' Shared "LastName" key first; if that yields "", the language key "PupilLastName_ToolTip"
        ' is tried with an empty default.
        ToolTip = UserDefinedToolTip("LastName")
      If ToolTip = "" Then 
            ToolTip = XperiosLanguage.GetLanguageString( "PupilLastName_ToolTip", "")
      End If
      Return ToolTip
 End Get
End Property
''' <summary>
''' This field's attribute names a different table from the others, with an editor length of 250;
''' the property pattern is otherwise identical.
''' </summary>
<VSEditor("tblDiary", "Subject", MaxLength:= 250)>
Public Property Subject() As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(Subject Value)"
        Else
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Subject
        End If
    End Get
    Set(value As String)
        ' Nothing is ignored; no flags change.
        If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim OldValue As String = ItemModel.Subject

        ' The notification name "Subject" must match the property name for bound controls to
        ' refresh.
        Dim Changed As Boolean = ChangePropertyValue(Of String)(ItemModel.Subject, value , "Subject")

            If Changed Then
        RaisePropertyChanged("Subject")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("Subject", OldValue, True)

    End Set
    End Property
Public ReadOnly Property Subject_Label() As String
    Get
        Dim LabelDsc As String = ""
        If UserGetLabelDsc("Subject", LabelDsc) = False Then
            ' Key "Subject"; default label "Subject".
            LabelDsc = XperiosLanguage.GetLanguageString( "Subject","Subject")
        End If
        Return LabelDsc
    End Get
End Property
Public ReadOnly Property Subject_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("Subject")
            Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfPopulated
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                    ' List-view emptiness check for ShowIfPopulated.
                    If Subject = "" Then Return False
                    Return True
                Else
                    Return True
                End If
Case Else
                Return False
        End Select
    End Get
End Property
 Public ReadOnly Property Subject_ToolTip() As String
    Get
        Dim ToolTip as String
        ' Key "Subject"; an empty result stays empty.
        ToolTip = UserDefinedToolTip("Subject")
        If ToolTip = "" Then 
            ToolTip = "" 
        End If
        Return ToolTip
    End Get
End Property
''' <summary>
''' Backed by ItemModel.TeacherFirstName, editor length 30.
''' </summary>
<VSEditor("tblCOntact", "TeacherFirstName", MaxLength:= 30)>
Public Property TeacherFirstName() As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(FirstName Value)"
        Else
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TeacherFirstName
        End If
    End Get
    Set(value As String)
        ' Nothing is ignored before any model access.
        If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim OldValue As String = ItemModel.TeacherFirstName

        Dim Changed As Boolean = ChangePropertyValue(Of String)(ItemModel.TeacherFirstName, value , "TeacherFirstName")

            If Changed Then
        RaisePropertyChanged("TeacherFirstName")
        End If
        ItemModel.MarkAsModified()
        ' The collection is flagged only for attached rows.
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("TeacherFirstName", OldValue, True)

    End Set
    End Property
Public ReadOnly Property TeacherFirstName_Label() As String
    Get
        Dim LabelDsc As String = ""
        If UserGetLabelDsc("TeacherFirstName", LabelDsc) = False Then
            ' Key "TeacherFirstName"; default label "Teacher First Name".
            LabelDsc = XperiosLanguage.GetLanguageString( "TeacherFirstName","Teacher First Name")
        End If
        Return LabelDsc
    End Get
End Property
Public ReadOnly Property TeacherFirstName_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherFirstName")
            Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfPopulated
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                    ' List-view emptiness check for ShowIfPopulated.
                    If TeacherFirstName = "" Then Return False
                    Return True
                Else
                    Return True
                End If
Case Else
                Return False
        End Select
    End Get
End Property
 Public ReadOnly Property TeacherFirstName_ToolTip() As String
 Get
    Dim ToolTip as String
        ' Uses the shared "FirstName" tooltip key.
        ToolTip = UserDefinedToolTip("FirstName")
    If ToolTip = "" Then 
        ToolTip = "" 
    End If
    Return ToolTip
    End Get
End Property
''' <summary>
''' A Guid field, so the attribute has no length, and the value setter below cannot receive Nothing
''' as a null reference.
''' </summary>
<VSEditor("tblCOntact", "TeacherID")>
Public Property TeacherID() As Guid
    Get
        If Bootstrapper.IsDesignMode Then
            ' Design mode returns a fixed parsed Guid instead of reading a model.
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            ' In a Guid property, Return Nothing yields the structure's default value rather than
            ' a null reference, so callers cannot tell a missing model from a model holding that
            ' value.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TeacherID
        End If
    End Get
    Set(value As Guid)
        ' With no null check on the value, every assignment goes through the full change and
        ' flagging path while a model is present.
        If ItemModel Is Nothing Then Return

        Dim OldValue As Guid = ItemModel.TeacherID

        ' Uses the Guid instantiation of the same change helper that the string fields use.
        Dim Changed As Boolean = ChangePropertyValue(Of Guid)(ItemModel.TeacherID, value, "TeacherID")

        If Changed Then
            RaisePropertyChanged("TeacherID")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' Old and new Guid values reach the base class the same way the string fields do.
        PropertyModified(Of Guid)("TeacherID", OldValue, True)
    End Set
End Property
Public ReadOnly Property TeacherID_Label() As String
    Get
        Dim LabelDsc As String = ""
        If UserGetLabelDsc("TeacherID", LabelDsc) = False Then
            ' Key "TeacherID"; default label "Teacher ID".
            LabelDsc = XperiosLanguage.GetLanguageString( "TeacherID","Teacher ID")
        End If
        Return LabelDsc
    End Get
End Property
Public ReadOnly Property TeacherID_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherID")
            Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfPopulated
                ' ShowIfPopulated shows this field in every view mode because no emptiness test is
                ' made, so only HideAlways or an unlisted hook result hides it.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                    Return True
                Else
                    Return True
                End If
Case Else
                Return False
        End Select
    End Get
End Property
 Public ReadOnly Property TeacherID_ToolTip() As String
    Get
        Dim ToolTip as String
        ' Tooltip lookup uses key "ContactID"; an empty result stays empty.
        ToolTip = UserDefinedToolTip("ContactID")
        If ToolTip = "" Then 
            ToolTip = "" 
        End If
        Return ToolTip
    End Get
End Property
''' <summary>
''' Backed by ItemModel.TeacherLastName, editor length 30.
''' </summary>
<VSEditor("tblCOntact", "TeacherLastName", MaxLength:= 30)>
Public Property TeacherLastName() As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(LastName Value)"
        Else
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.TeacherLastName
        End If
    End Get
    Set(value As String)
        ' Nothing is ignored; "" is accepted.
        If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim OldValue As String = ItemModel.TeacherLastName

        Dim Changed As Boolean = ChangePropertyValue(Of String)(ItemModel.TeacherLastName, value , "TeacherLastName")

            If Changed Then
        RaisePropertyChanged("TeacherLastName")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("TeacherLastName", OldValue, True)

    End Set
    End Property
Public ReadOnly Property TeacherLastName_Label() As String
    Get
        Dim LabelDsc As String = ""
        If UserGetLabelDsc("TeacherLastName", LabelDsc) = False Then
            ' Key "TeacherLastName"; default label "Teacher Last Name".
            LabelDsc = XperiosLanguage.GetLanguageString( "TeacherLastName","Teacher Last Name")
        End If
        Return LabelDsc
    End Get
End Property
Public ReadOnly Property TeacherLastName_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherLastName")
            Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfPopulated
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                    ' List-view emptiness check for ShowIfPopulated.
                    If TeacherLastName = "" Then Return False
                    Return True
                Else
                    Return True
                End If
Case Else
                Return False
        End Select
    End Get
End Property
 Public ReadOnly Property TeacherLastName_ToolTip() As String
 Get
    Dim ToolTip as String
        ' Uses the shared "LastName" tooltip key.
        ToolTip = UserDefinedToolTip("LastName")
    If ToolTip = "" Then 
        ToolTip = "" 
    End If
    Return ToolTip
    End Get
End Property
''' <summary>
''' Backed by ItemModel.WorkEmail, editor length 100, with its own design-time placeholder.
''' </summary>
<VSEditor("tblCOntact", "WorkEmail", MaxLength:= 100)>
Public Property WorkEmail() As String
    Get
        If Bootstrapper.IsDesignMode Then
            Return "(WorkEmail Value)"
        Else
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.WorkEmail
        End If
    End Get
    Set(value As String)
        ' Nothing is ignored before any model access.
        If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return

            Dim OldValue As String = ItemModel.WorkEmail

        Dim Changed As Boolean = ChangePropertyValue(Of String)(ItemModel.WorkEmail, value , "WorkEmail")

            If Changed Then
        RaisePropertyChanged("WorkEmail")
        End If
        ItemModel.MarkAsModified()
        ' The collection is flagged only for attached rows.
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("WorkEmail", OldValue, True)

    End Set
    End Property
Public ReadOnly Property WorkEmail_Label() As String
    Get
        Dim LabelDsc As String = ""
        If UserGetLabelDsc("WorkEmail", LabelDsc) = False Then
            ' Key "WorkEmail"; default label "Work Email".
            LabelDsc = XperiosLanguage.GetLanguageString( "WorkEmail","Work Email")
        End If
        Return LabelDsc
    End Get
End Property
Public ReadOnly Property WorkEmail_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("WorkEmail")
            Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfPopulated
                If ViewMode = TortenixCoreEnums.ViewModeEnum.ListView Then
                    ' List-view emptiness check for ShowIfPopulated.
                    If WorkEmail = "" Then Return False
                    Return True
                Else
                    Return True
                End If
Case Else
                Return False
        End Select
    End Get
End Property
 Public ReadOnly Property WorkEmail_ToolTip() As String
    Get
        Dim ToolTip as String
        ' Key "WorkEmail"; an empty result stays empty.
        ToolTip = UserDefinedToolTip("WorkEmail")
        If ToolTip = "" Then 
            ToolTip = "" 
        End If
        Return ToolTip
    End Get
End Property

''' <summary>
''' The null-conditional returns Nothing when there is no parent collection, for example after
''' design-mode construction, instead of throwing.
''' </summary>
Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
    Return ParentCollection?.ParentUpdateableViewModel
    End Get
End Property
    ''' <summary>
    ''' Forwarded from the parent collection with the same Nothing behaviour when no collection is
    ''' stored.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
    Return ParentCollection?.ParentContainerViewModel
    End Get
End Property

''' <summary>
''' Outside design mode the parent and attach state are stored first; ItemTypeDsc is set in every
''' mode, and InitialiseViewModel runs last, so whatever it reads of these values is already in
''' place.
''' </summary>
Public Sub New(ByVal ParentCollection As TuitionApplicant_SelectInForceTeachersByPupilViewModelCollection, ByVal Attach As Boolean)
    MyBase.New
    If Not Bootstrapper.IsDesignMode Then
        Me.ParentListCollection = ParentCollection
        Me.Attached = Attach
        ' Each attached construction appends a new entry to VmList; rows built with Attach False
        ' are not listed there, and their setters never flag the collection.
        If Attach = True Then
            Me.ParentCollection.VmList.Add(Me)		
        End If
    End If
        ' Set viewmodel item type
        Me.ItemTypeDsc = "TuitionApplicant_SelectInForceTeachersByPupils"
        InitialiseViewModel() 
End Sub

''' <summary>
''' Builds a throwaway row for designers from a fresh empty collection; when design mode is off, the
''' constructor does add the row to that new collection's VmList.
''' </summary>
Public Shared ReadOnly Property TuitionApplicant_SelectInForceTeachersByPupilViewModel_DesignMode() As TuitionApplicant_SelectInForceTeachersByPupilViewModel
    Get
        Dim VM As New TuitionApplicant_SelectInForceTeachersByPupilViewModel(New TuitionApplicant_SelectInForceTeachersByPupilViewModelCollection(), True)
        Dim NewTempModel As New TuitionApplicant_SelectInForceTeachersByPupilModel()
        ' The blank model is assigned through the base storage, so the field getters have a
        ' non-null model once design mode is off.
        VM.ItemModelBase = NewTempModel
        Return VM
    End Get
End Property


End Class
