' Wraps one Diary_SelectTeachersBySchoolModel, whose fields are tagged with the tblActivityPlan
' and tblContact tables, as a list item owned by a
' Diary_SelectTeachersBySchoolViewModelCollection. Every field follows one pattern: a value
' property reads through ItemModel and, on write, flags the model, the item and, when attached,
' the parent collection as modified. Beside it sit _Label, _Visible and _ToolTip properties that
' consult user overrides before falling back to defaults. Setters dereference ParentCollection
' whenever Attached is True, which is why the constructor sets both together. In design mode the
' value getters return fixed placeholders without reading ItemModel, and the parent link is never
' set.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class Diary_SelectTeachersBySchoolViewModel
    Inherits ListItemBaseViewModel

#Region " Collection Properties "
    ''' <summary>
    ''' DirectCast throws on a collection of another type. It returns Nothing in design mode,
    ''' because the constructor never assigns ParentListCollection there.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As Diary_SelectTeachersBySchoolViewModelCollection
        Get
            Return DirectCast(MyBase.ParentListCollection, Diary_SelectTeachersBySchoolViewModelCollection)
        End Get
    End Property

#End Region

#Region " Model Properties "
    '----------------------------------------------------------------
    '   Expose the Item as a Model
    '----------------------------------------------------------------
    Public Shadows Property ItemModel As Diary_SelectTeachersBySchoolModel
        Get
            ' The model is stored only in the base class's ItemModelBase, and this property just
            ' casts and forwards. Assigning either this property or ItemModelBase therefore
            ' replaces the same model.
            Return DirectCast(MyBase.ItemModelBase, Diary_SelectTeachersBySchoolModel)
        End Get
        Set(Value As Diary_SelectTeachersBySchoolModel)
            MyBase.ItemModelBase = Value
        End Set
    End Property

#End Region

#Region " Properties "
    '----------------------------------------------------------------
    '   ActivityPlan
    '----------------------------------------------------------------
    <VSEditor("tblActivityPlan", "ActivityPlan")>
    Public Property ActivityPlan As Guid
        Get
            ' Design mode is checked first, so designers get a fixed value without needing a
            ' model. Outside design mode the model's value is used when a model is present.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityPlan
            Else
                ' Nothing converted to Guid gives the type's default value, so a view model
                ' without a model reports that default instead of throwing.
                Return Nothing
            End If
        End Get
        Set(Value As Guid)
            ' Writes made while no model is present are dropped silently. Guid is a value type, so
            ' unlike the string setters there is no Nothing check on Value.
            If ItemModel IsNot Nothing Then
                ' The previous value is captured before ChangePropertyValue runs, so
                ' PropertyModified can be told what the field held before this write.
                Dim OldValue As Guid = ItemModel.ActivityPlan
                ' PropertyChanged is raised only when ChangePropertyValue returns True. The
                ' modified flags below are set on every call that reaches here, including one that
                ' writes back the same value.
                If ChangePropertyValue(Of Guid)(ItemModel.ActivityPlan, Value, "ActivityPlan") Then
                    RaisePropertyChanged("ActivityPlan")
                End If
                ItemModel.MarkAsModified()
                ' Only an item that its constructor appended to the collection's VmList marks that
                ' collection as modified.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified runs last, after the model, the collection and the item have
                ' all been flagged.
                PropertyModified(Of Guid)("ActivityPlan", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim LabelDsc As String = ""
            ' User-defined labels take precedence. When UserGetLabelDsc returns True, LabelDsc is
            ' returned as that call left it. Otherwise the language lookup gets the property name
            ' as its key and "Activity Plan" as its default text.
            If Not UserGetLabelDsc("ActivityPlan", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            ' Maps the user visibility setting to a Boolean. For this Guid field, Hidden gives
            ' False, Visible and Auto give True, and any other enum value gives False.
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_ToolTip As String
        Get
            Dim TipText As String = Me.UserDefinedToolTip("ActivityPlan")
            ' VB's string = treats Nothing as equal to "", so a missing user tooltip and an empty
            ' one both fall back to the generated text "Enter ActivityPlan".
            If TipText = "" Then
                TipText = "Enter ActivityPlan"
            End If
            Return TipText
        End Get
    End Property

    '----------------------------------------------------------------
    '   ActivityPlanDsc
    '----------------------------------------------------------------
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityPlanDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ActivityPlanDsc
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' Nothing is ignored, so this setter can never set the field to Nothing. Passing ""
            ' still goes through the full change-and-flag path.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ActivityPlanDsc
                If ChangePropertyValue(Of String)(ItemModel.ActivityPlanDsc, Value, "ActivityPlanDsc") Then
                    RaisePropertyChanged("ActivityPlanDsc")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)("ActivityPlanDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ActivityPlanDsc", LabelDsc) Then
                ' ActivityPlan and ActivityPlanDsc share the default text "Activity Plan" and
                ' differ only in their lookup key.
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Under Auto the field hides only when the view model is in View mode and has
                    ' no text. In any other view mode it stays visible. For example, an empty
                    ' ActivityPlanDsc gives False in View mode and True in any other mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Because VB's string = treats Nothing as "", a getter result of Nothing,
                        ' which happens when there is no model, also counts as empty here.
                        If ActivityPlanDsc = "" Then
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

    Public ReadOnly Property ActivityPlanDsc_ToolTip As String
        Get
            Dim TipText As String = Me.UserDefinedToolTip("ActivityPlanDsc")
            If TipText = "" Then
                TipText = "Enter ActivityPlanDsc"
            End If
            Return TipText
        End Get
    End Property

    '----------------------------------------------------------------
    '   ContactID
    '----------------------------------------------------------------
    <VSEditor("tblContact", "ContactID")>
    Public Property ContactID As Guid
        Get
            ' The design-mode branch returns a parsed constant and never reads ItemModel.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactID
            Else
                Return Nothing
            End If
        End Get
        Set(Value As Guid)
            ' Follows the same write path as ActivityPlan: the old ContactID is captured, a change
            ' notification is raised only when ChangePropertyValue returns True, and the model,
            ' the item and any attached collection are flagged either way.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.ContactID
                If ChangePropertyValue(Of Guid)(ItemModel.ContactID, Value, "ContactID") Then
                    RaisePropertyChanged("ContactID")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Guid)("ContactID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ContactID", LabelDsc) Then
                ' When no user label is defined, the key "ContactID" is looked up with "Contact
                ' ID" as its default text.
                LabelDsc = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Auto shows this identifier in every view mode, unlike the string fields, which
                ' hide themselves when empty in View mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim TipText As String = Me.UserDefinedToolTip("ContactID")
            ' For example, when UserDefinedToolTip returns "", the text becomes "Enter ContactID".
            If TipText = "" Then
                TipText = "Enter ContactID"
            End If
            Return TipText
        End Get
    End Property

    '----------------------------------------------------------------
    '   ContactName
    '----------------------------------------------------------------
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactName
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' Both guards must pass before anything is touched. A Nothing Value, or a missing
            ' model, leaves the value, the change notification and every modified flag unchanged.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ContactName
                If ChangePropertyValue(Of String)(ItemModel.ContactName, Value, "ContactName") Then
                    RaisePropertyChanged("ContactName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)("ContactName", OldValue, True)
            End If
        End Set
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
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' In View mode a non-empty ContactName is shown, while "" or Nothing hides it.
                    ' Outside View mode it is always shown, so it can still be seen while the item
                    ' is edited.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ContactName = "" Then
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

    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim TipText As String = Me.UserDefinedToolTip("ContactName")
            ' The generated fallback uses the raw property name, "Enter ContactName", and not the
            ' spaced label text.
            If TipText = "" Then
                TipText = "Enter ContactName"
            End If
            Return TipText
        End Get
    End Property

    '----------------------------------------------------------------
    '   Email
    '----------------------------------------------------------------
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public Property Email As String
        Get
            ' In design mode this returns a placeholder that names the field, so no model is
            ' needed.
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Email
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' A Nothing Value is ignored, which keeps ItemModel.Email from being set to Nothing
            ' through this property.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Email
                If ChangePropertyValue(Of String)(ItemModel.Email, Value, "Email") Then
                    RaisePropertyChanged("Email")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified receives the field name, the value read before the write, and
                ' True. It runs after the item's own Modified flag has been set.
                PropertyModified(Of String)("Email", OldValue, True)
            End If
        End Set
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
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Email hides in View mode only when it is empty or Nothing. Whether WorkEmail
                    ' is filled has no effect on this check.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Email = "" Then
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

    Public ReadOnly Property Email_ToolTip As String
        Get
            Dim TipText As String = Me.UserDefinedToolTip("Email")
            If TipText = "" Then
                ' When UserDefinedToolTip returns "" or Nothing, the fallback text is "Enter
                ' Email".
                TipText = "Enter Email"
            End If
            Return TipText
        End Get
    End Property

    '----------------------------------------------------------------
    '   FirstName
    '----------------------------------------------------------------
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.FirstName
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' FirstName follows the same guarded write path as the other string fields, so a
            ' Nothing Value or a missing model leaves everything unchanged.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.FirstName
                If ChangePropertyValue(Of String)(ItemModel.FirstName, Value, "FirstName") Then
                    RaisePropertyChanged("FirstName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)("FirstName", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("FirstName", LabelDsc) Then
                ' When UserGetLabelDsc returns False, the key "FirstName" is looked up with "First
                ' Name" as its default.
                LabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This reads the FirstName property and not ItemModel directly, so the
                        ' design-mode placeholder counts as non-empty. It is therefore visible
                        ' whenever design mode is active.
                        If FirstName = "" Then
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

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim TipText As String = Me.UserDefinedToolTip("FirstName")
            If TipText = "" Then
                TipText = "Enter FirstName"
            End If
            Return TipText
        End Get
    End Property

    '----------------------------------------------------------------
    '   LastName
    '----------------------------------------------------------------
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            ' As with the other fields, the design-mode check runs before the model check, so a
            ' model attached in design mode is never read here.
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LastName
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.LastName
                ' This only returns True when ChangePropertyValue does. The MarkAsModified call
                ' that follows does not depend on that result.
                If ChangePropertyValue(Of String)(ItemModel.LastName, Value, "LastName") Then
                    RaisePropertyChanged("LastName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)("LastName", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("LastName", LabelDsc) Then
                ' When no user label is defined, the key "LastName" falls back to the default text
                ' "Last Name".
                LabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For example, in View mode "" hides LastName, and any non-empty name
                        ' shows it.
                        If LastName = "" Then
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

    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim TipText As String = Me.UserDefinedToolTip("LastName")
            ' When the user supplies no tooltip, the fallback is "Enter LastName".
            If TipText = "" Then
                TipText = "Enter LastName"
            End If
            Return TipText
        End Get
    End Property

    '----------------------------------------------------------------
    '   WorkEmail
    '----------------------------------------------------------------
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public Property WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.WorkEmail
            Else
                Return Nothing
            End If
        End Get
        Set(Value As String)
            ' WorkEmail is written through the same guarded path as Email. The two values are
            ' stored and flagged independently.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.WorkEmail
                If ChangePropertyValue(Of String)(ItemModel.WorkEmail, Value, "WorkEmail") Then
                    RaisePropertyChanged("WorkEmail")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified is called even when the same WorkEmail was written again,
                ' because nothing above checks whether the value actually changed.
                PropertyModified(Of String)("WorkEmail", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property WorkEmail_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("WorkEmail", LabelDsc) Then
                ' The default label "Work Email" is used only when UserGetLabelDsc returns False.
                LabelDsc = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' In View mode WorkEmail hides when it is empty, even if Email has a value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If WorkEmail = "" Then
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

    Public ReadOnly Property WorkEmail_ToolTip As String
        Get
            Dim TipText As String = Me.UserDefinedToolTip("WorkEmail")
            ' When UserDefinedToolTip returns "" or Nothing, the text becomes "Enter WorkEmail".
            If TipText = "" Then
                TipText = "Enter WorkEmail"
            End If
            Return TipText
        End Get
    End Property

#End Region

#Region " Interface Properties "
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Delegates to the parent collection, which in turn asks its own parent. A missing
            ' link anywhere along the way gives Nothing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Nothing is returned for an unlinked item, such as one built in design mode, instead
            ' of failing on ParentCollection.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property


#End Region

#Region " Constructors "
    '----------------------------------------------------------------
    '   Constructor for Child View AND Child Edit ViewModels
    '----------------------------------------------------------------
    Public Sub New(ParentCollection As Diary_SelectTeachersBySchoolViewModelCollection, Attach As Boolean)

        ' In design mode the parent link and attachment are skipped, so ParentCollection stays
        ' Nothing for this item. Type setup, InitialiseViewModel and DefineMenuToolBar still run
        ' in both modes.
        If Bootstrapper.IsDesignMode Then
        Else
            ' This must be assigned before the Attach check, because Me.ParentCollection reads
            ' ParentListCollection when the item is added to VmList.
            Me.ParentListCollection = ParentCollection

            '-- Were we asked to attach ourselves to the parent's collection?
            Me.Attached = Attach
            ' Only attached items appear in the collection's VmList. This same Attached flag
            ' decides later whether the setters mark ParentCollection as modified.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        '-- Define the ITemTypeDsc
        Me.ItemTypeDsc = "Diary_SelectTeachersBySchools"

        '-- Defines the default properties and Model
        InitialiseViewModel()

        '-- Asks the base to setup the Toolbar.
        DefineMenuToolBar()

    End Sub

    Public Shared Shadows ReadOnly Property Diary_SelectTeachersBySchoolViewModel_DesignMode As Diary_SelectTeachersBySchoolViewModel
        Get
            Dim VM As Diary_SelectTeachersBySchoolViewModel
            Dim Model As Diary_SelectTeachersBySchoolModel

            ' The collection is created with its parameterless constructor, and the constructor
            ' runs with Attach True. Each read of this property builds a new item and a new
            ' collection.
            VM = New Diary_SelectTeachersBySchoolViewModel(New Diary_SelectTeachersBySchoolViewModelCollection, True)

            Model = New Diary_SelectTeachersBySchoolModel
            ' The fresh empty model is assigned after InitialiseViewModel has run, so it replaces
            ' whatever model that call set up.
            VM.ItemModelBase = Model

            Return VM
        End Get
    End Property
#End Region

End Class
