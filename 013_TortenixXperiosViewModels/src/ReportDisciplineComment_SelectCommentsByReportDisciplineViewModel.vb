' Wraps one row of comments selected for a report discipline as a bindable list item, inside a
' typed parent collection. Each data property reads from and writes to the typed ItemModel, which
' is stored in the base class's ItemModelBase. Each data property comes with a label, a visibility
' flag and a tooltip; all three defer first to user hooks in the base class and then fall back to
' defaults. A setter pushes the change into the model, raises notifications and flags modification
' on the model, the item and, when attached, the parent collection. In design mode the getters
' return placeholder values and the item never links to a parent.
Imports System
Imports Tortenix.Core
Imports Tortenix.Core.Database
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models

''' <summary>
''' Every property follows the same pattern, and the Guid-valued ones differ only in how Nothing
''' converts. Assigning Nothing to a Guid gives Guid.Empty, to an Integer gives 0, and to Guid?
''' gives no value. A maintainer adding a column should copy the full setter sequence so the
''' modified flags stay consistent.
''' </summary>
Public Class ReportDisciplineComment_SelectCommentsByReportDisciplineViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' The Parent ReportDisciplineComment_SelectCommentsByReportDisciplineCollection this item belongs to
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As ReportDisciplineComment_SelectCommentsByReportDisciplineViewModelCollection
        Get
            ' DirectCast passes a Nothing ParentListCollection through as Nothing, which is the
            ' case in design mode. It throws if the base holds a collection of some other type.
            Return DirectCast(Me.ParentListCollection, ReportDisciplineComment_SelectCommentsByReportDisciplineViewModelCollection)
        End Get
    End Property

#Region "Properties"
    ''' <summary>
    ''' Code to access ItemModel property with type safety
    ''' </summary>
    Public Shadows Property ItemModel As ReportDisciplineComment_SelectCommentsByReportDisciplineModel
        Get
            ' This typed view over ItemModelBase is what every getter and setter below goes
            ' through. If ItemModelBase holds another model type, CType fails here.
            Return CType(Me.ItemModelBase, ReportDisciplineComment_SelectCommentsByReportDisciplineModel)
        End Get
        Set(value As ReportDisciplineComment_SelectCommentsByReportDisciplineModel)
            Me.ItemModelBase = value
        End Set
    End Property
    ''' <summary>
    ''' Property for CategoryDsc. 
    ''' </summary>
    <VSEditor("tblReportCommentCategory", "CategoryDsc", MaxLength:=30)>
    Public Property CategoryDsc As String
        Get
            ' Design mode returns placeholder text, so a designer surface shows something without
            ' a model or a database.
            If Bootstrapper.IsDesignMode Then
                Return "(CategoryDsc Value)"
            End If
            ' With no model attached, the getter yields Nothing instead of throwing, and the
            ' visibility check below then treats the value as empty.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.CategoryDsc
        End Get
        Set(value As String)
            ' A Nothing string is dropped silently and the old value stays. Assigning an empty
            ' string is still accepted and stored.
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then
                Return  'Cannot continue with Nothing as a value
            End If
            ' The old value is captured before the change so PropertyModified can report what it
            ' was.
            Dim backingStoreOldValue = Me.ItemModel.CategoryDsc
            ' ChangePropertyValue gets the model's property by reference and returns True only
            ' when it actually changed the value. Only then is the change notification raised.
            If Me.ChangePropertyValue(Me.ItemModel.CategoryDsc, value, "CategoryDsc") Then
                RaisePropertyChanged("CategoryDsc")
            End If
            ' These flags are set even when the new value equals the old one, so assigning the
            ' same text still marks the item and, if attached, its collection as modified.
            Me.ItemModel.MarkAsModified()
            ' Only an item attached to its collection marks that collection as modified. A
            ' detached item changes just its own flag.
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' Here the property name, the value before the change and True are passed to the
            ' base-class hook. This runs last, after the model and all flags are already updated.
            PropertyModified("CategoryDsc", backingStoreOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Xperios Dictionary Property CategoryDsc_Label to access language string for the CaptionLabel
    ''' </summary>
    Public ReadOnly Property CategoryDsc_Label As String
        Get
            ' The label starts empty. If UserGetLabelDsc returns True, whatever captionLabel then
            ' holds is returned as is, so a user label can also be empty.
            Dim captionLabel = ""
            'UserGetLabelDsc must be before 
            If Me.UserGetLabelDsc("CategoryDsc", captionLabel) = False Then
                ' The language lookup is keyed by the property name, and a readable default
                ' caption is passed alongside it.
                captionLabel = XperiosLanguage.GetLanguageString("CategoryDsc", "Category")
            End If
            Return captionLabel
        End Get
    End Property
    ''' <summary>
    ''' Check visibility CategoryDsc
    ''' </summary>
    Public ReadOnly Property CategoryDsc_Visible As Boolean
        Get
            ' A user hook chooses the visibility mode. Any value other than the three handled ones
            ' hides the field.
            Select Case Me.UserCodeCheckVisibility("CategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisible
                    ' AutoVisible hides the field only on a read-only form when it has no text. In
                    ' VB, Nothing = "" is True, so a missing model hides it too. On editable forms
                    ' the field always shows.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyForm Then
                        If CategoryDsc = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Xperios Dictionary Property ToolTip CategoryDsc 
    ''' </summary>
    Public ReadOnly Property CategoryDsc_ToolTip As String
        Get
            ' VB compares Nothing equal to "", so both an empty and a missing user tooltip fall
            ' back to the default text.
            Dim toolTip = Me.UserDefinedToolTip("CategoryDsc")
            If toolTip = "" Then toolTip = "Enter CategoryDsc"
            Return toolTip
        End Get
    End Property
    ''' <summary>
    ''' Property for CommentText. 
    ''' </summary>
    <VSEditor("tblReportComment", "CommentText", MaxLength:=4000)>
    Public Property CommentText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CommentText Value)"
            End If
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.CommentText
        End Get
        Set(value As String)
            ' The same guard applies as for CategoryDsc: a Nothing comment text is ignored. The
            ' declared MaxLength of 4000 is not checked by this setter.
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then
                Return  'Cannot continue with Nothing as a value
            End If
            Dim backingStoreOldValue = Me.ItemModel.CommentText
            If Me.ChangePropertyValue(Me.ItemModel.CommentText, value, "CommentText") Then
                RaisePropertyChanged("CommentText")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("CommentText", backingStoreOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Xperios Dictionary Property CommentText_Label to access language string for the CaptionLabel
    ''' </summary>
    Public ReadOnly Property CommentText_Label As String
        Get
            Dim captionLabel = ""
            'UserGetLabelDsc must be before 
            If Me.UserGetLabelDsc("CommentText", captionLabel) = False Then
                captionLabel = XperiosLanguage.GetLanguageString("CommentText", "Comment Text")
            End If
            Return captionLabel
        End Get
    End Property
    ''' <summary>
    ''' Check visibility CommentText
    ''' </summary>
    Public ReadOnly Property CommentText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CommentText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisible
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyForm Then
                        ' Example: on a read-only form with CommentText "", AutoVisible returns
                        ' False. With "x" it returns True.
                        If CommentText = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Xperios Dictionary Property ToolTip CommentText 
    ''' </summary>
    Public ReadOnly Property CommentText_ToolTip As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("CommentText")
            If toolTip = "" Then toolTip = "Enter CommentText"
            Return toolTip
        End Get
    End Property
    ''' <summary>
    ''' Property for Position. 
    ''' </summary>
    <VSEditor("tblReportComment", "Position")>
    Public Property Position As Integer
        Get
            ' The design-mode placeholder is 1, which is non-zero, so Position_Visible stays True
            ' in design mode under AutoVisible.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Returning Nothing from an Integer property yields 0, so a missing model reads as
            ' position 0.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.Position
        End Get
        Set(value As Integer)
            ' An Integer can never be Nothing, so the only guard is the missing model. Every
            ' value, including 0 and negative numbers, is stored.
            If Me.ItemModel Is Nothing Then
                Return  'Cannot continue with Nothing as a value
            End If
            Dim backingStoreOldValue = Me.ItemModel.Position
            If Me.ChangePropertyValue(Me.ItemModel.Position, value, "Position") Then
                RaisePropertyChanged("Position")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("Position", backingStoreOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Xperios Dictionary Property Position_Label to access language string for the CaptionLabel
    ''' </summary>
    Public ReadOnly Property Position_Label As String
        Get
            Dim captionLabel = ""
            'UserGetLabelDsc must be before 
            If Me.UserGetLabelDsc("Position", captionLabel) = False Then
                captionLabel = XperiosLanguage.GetLanguageString("Position", "Position")
            End If
            Return captionLabel
        End Get
    End Property
    ''' <summary>
    ''' Check visibility Position
    ''' </summary>
    Public ReadOnly Property Position_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisible
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyForm Then
                        ' Position = Nothing compares against 0. Example: on a read-only form,
                        ' Position 0 (or a missing model) hides the field, and Position 3 shows
                        ' it.
                        If Position = Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Xperios Dictionary Property ToolTip Position 
    ''' </summary>
    Public ReadOnly Property Position_ToolTip As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("Position")
            If toolTip = "" Then toolTip = "Enter Position"
            Return toolTip
        End Get
    End Property
    ''' <summary>
    ''' Property for ReportComment. 
    ''' </summary>
    <VSEditor("tblReportDisciplineComment", "ReportComment")>
    Public Property ReportComment As Guid?
        Get
            ' The design-mode value is an actual Guid, so HasValue is True and the checkbox shows
            ' as ticked in the designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' This is the only nullable key. A missing model and a model with no ReportComment
            ' both read as no value, which is what ReportComment_IsChecked and the visibility rule
            ' test.
            If Me.ItemModel Is Nothing Then Return Nothing
            If Me.ItemModel.ReportComment.HasValue = False Then
                Return Nothing
            Else
                Return Me.ItemModel.ReportComment
            End If
        End Get
        Set(value As Guid?)
            ' Unlike the string setters, Nothing passes this guard, because clearing the link is a
            ' valid assignment for a Guid?.
            If Me.ItemModel Is Nothing Then
                Return  'Cannot continue with Nothing as a value
            End If
            Dim backingStoreOldValue = Me.ItemModel.ReportComment
            ' The explicit Of Guid? keeps the comparison and the assignment in nullable form, so
            ' changing between a value and no value is detected.
            If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.ReportComment, value, "ReportComment") Then
                RaisePropertyChanged("ReportComment")
                ' Visibility depends on HasValue under AutoVisible, so it is refreshed together
                ' with the value.
                RaisePropertyChanged("ReportComment_Visible")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ReportComment", backingStoreOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Xperios Dictionary Property ReportComment_Label to access language string for the CaptionLabel
    ''' </summary>
    Public ReadOnly Property ReportComment_Label As String
        Get
            Dim captionLabel = ""
            'UserGetLabelDsc must be before 
            If Me.UserGetLabelDsc("ReportComment", captionLabel) = False Then
                captionLabel = XperiosLanguage.GetLanguageString("ReportComment", "Report Comment")
            End If
            Return captionLabel
        End Get
    End Property
    ''' <summary>
    ''' Property for ReportComment_IsChecked, ReturnType is Boolean, Key tblReportDisciplineComment.ReportComment is Child
    ''' </summary>
    Public Property ReportComment_IsChecked As Boolean
        Get
            ' This is a checked state derived from the nullable key, with no field of its own. It
            ' is ticked exactly when ReportComment has a value.
            Return ReportComment.HasValue
        End Get
        Set(value As Boolean)
            ' The state before the change is recorded as a Boolean and passed to PropertyModified,
            ' not the Guid.
            Dim backingStoreValueHasValue = ReportComment.HasValue
            ' Unticking clears ReportComment through its own setter. That setter raises its own
            ' notifications and flags the model, item and collection as modified.
            If value = False Then
                ReportComment = Nothing
            Else
                ' Ticking keeps the chosen comment; only an empty box stays empty.
                If Not ReportComment.HasValue Then ReportComment = Nothing
            End If
            ' Both notifications are raised on every assignment, including when the value did not
            ' change.
            RaisePropertyChanged("ReportComment_IsChecked")
            RaisePropertyChanged("ReportComment_Visible")
            ' The old checked state goes to PropertyModified. Unlike the data setters, this setter
            ' does not itself set Modified or call MarkAsModified.
            PropertyModified("ReportComment_IsChecked", backingStoreValueHasValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Check visibility ReportComment
    ''' </summary>
    Public ReadOnly Property ReportComment_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportComment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisible
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyForm Then
                        ' On a read-only form under AutoVisible, an unlinked comment is hidden. On
                        ' editable forms it shows, so a checkbox is still available to set.
                        If ReportComment.HasValue = False Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Xperios Dictionary Property ToolTip ReportComment 
    ''' </summary>
    Public ReadOnly Property ReportComment_ToolTip As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("ReportComment")
            If toolTip = "" Then toolTip = "Enter ReportComment"
            Return toolTip
        End Get
    End Property
    ''' <summary>
    ''' Property for ReportCommentCategory. 
    ''' </summary>
    <VSEditor("tblReportComment", "ReportCommentCategory")>
    Public Property ReportCommentCategory As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A missing model reads as Guid.Empty, because Nothing converts to the default Guid.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.ReportCommentCategory
        End Get
        Set(value As Guid)
            If Me.ItemModel Is Nothing Then
                Return  'Cannot continue with Nothing as a value
            End If
            Dim backingStoreOldValue = Me.ItemModel.ReportCommentCategory
            If Me.ChangePropertyValue(Me.ItemModel.ReportCommentCategory, value, "ReportCommentCategory") Then
                RaisePropertyChanged("ReportCommentCategory")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ReportCommentCategory", backingStoreOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Xperios Dictionary Property ReportCommentCategory_Label to access language string for the CaptionLabel
    ''' </summary>
    Public ReadOnly Property ReportCommentCategory_Label As String
        Get
            Dim captionLabel = ""
            'UserGetLabelDsc must be before 
            If Me.UserGetLabelDsc("ReportCommentCategory", captionLabel) = False Then
                captionLabel = XperiosLanguage.GetLanguageString("ReportCommentCategory", "Report Comment Category")
            End If
            Return captionLabel
        End Get
    End Property
    ''' <summary>
    ''' Check visibility ReportCommentCategory
    ''' </summary>
    Public ReadOnly Property ReportCommentCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportCommentCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisible
                    ' For this key, AutoVisible shows the field in every view mode; the read-only
                    ' branch adds no extra condition.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyForm Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Xperios Dictionary Property ToolTip ReportCommentCategory 
    ''' </summary>
    Public ReadOnly Property ReportCommentCategory_ToolTip As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("ReportCommentCategory")
            If toolTip = "" Then toolTip = "Enter ReportCommentCategory"
            Return toolTip
        End Get
    End Property
    ''' <summary>
    ''' Property for ReportDiscipline. 
    ''' </summary>
    <VSEditor("tblReportDisciplineComment", "ReportDiscipline")>
    Public Property ReportDiscipline As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A missing model reads as Guid.Empty. The setter below accepts any Guid, including
            ' Guid.Empty.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.ReportDiscipline
        End Get
        Set(value As Guid)
            If Me.ItemModel Is Nothing Then
                Return  'Cannot continue with Nothing as a value
            End If
            Dim backingStoreOldValue = Me.ItemModel.ReportDiscipline
            If Me.ChangePropertyValue(Me.ItemModel.ReportDiscipline, value, "ReportDiscipline") Then
                RaisePropertyChanged("ReportDiscipline")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ReportDiscipline", backingStoreOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Xperios Dictionary Property ReportDiscipline_Label to access language string for the CaptionLabel
    ''' </summary>
    Public ReadOnly Property ReportDiscipline_Label As String
        Get
            Dim captionLabel = ""
            'UserGetLabelDsc must be before 
            If Me.UserGetLabelDsc("ReportDiscipline", captionLabel) = False Then
                captionLabel = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            End If
            Return captionLabel
        End Get
    End Property
    ''' <summary>
    ''' Check visibility ReportDiscipline
    ''' </summary>
    Public ReadOnly Property ReportDiscipline_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportDiscipline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisible
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyForm Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Xperios Dictionary Property ToolTip ReportDiscipline 
    ''' </summary>
    Public ReadOnly Property ReportDiscipline_ToolTip As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("ReportDiscipline")
            If toolTip = "" Then toolTip = "Enter ReportDiscipline"
            Return toolTip
        End Get
    End Property
    ''' <summary>
    ''' Property for ReportDisciplineComment. 
    ''' </summary>
    <VSEditor("tblReportDisciplineComment", "ReportDisciplineComment")>
    Public Property ReportDisciplineComment As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' As with the other non-nullable keys, a missing model gives Guid.Empty instead of
            ' Nothing.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.ReportDisciplineComment
        End Get
        Set(value As Guid)
            If Me.ItemModel Is Nothing Then
                Return  'Cannot continue with Nothing as a value
            End If
            Dim backingStoreOldValue = Me.ItemModel.ReportDisciplineComment
            If Me.ChangePropertyValue(Me.ItemModel.ReportDisciplineComment, value, "ReportDisciplineComment") Then
                RaisePropertyChanged("ReportDisciplineComment")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ReportDisciplineComment", backingStoreOldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Xperios Dictionary Property ReportDisciplineComment_Label to access language string for the CaptionLabel
    ''' </summary>
    Public ReadOnly Property ReportDisciplineComment_Label As String
        Get
            Dim captionLabel = ""
            'UserGetLabelDsc must be before 
            If Me.UserGetLabelDsc("ReportDisciplineComment", captionLabel) = False Then
                captionLabel = XperiosLanguage.GetLanguageString("ReportDisciplineComment", "Report Discipline Comment")
            End If
            Return captionLabel
        End Get
    End Property
    ''' <summary>
    ''' Check visibility ReportDisciplineComment
    ''' </summary>
    Public ReadOnly Property ReportDisciplineComment_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportDisciplineComment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoVisible
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyForm Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Xperios Dictionary Property ToolTip ReportDisciplineComment 
    ''' </summary>
    Public ReadOnly Property ReportDisciplineComment_ToolTip As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("ReportDisciplineComment")
            If toolTip = "" Then toolTip = "Enter ReportDisciplineComment"
            Return toolTip
        End Get
    End Property

#End Region
#Region "Partent ViewModels"

    ''' <summary>
    ''' This reaches outward through the parent collection. It is Nothing for an item built in
    ''' design mode, because such an item never gets a parent.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' This is resolved the same way as ParentUpdateableViewModel: through ParentCollection, or
    ''' Nothing when there is none.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property


#End Region

#Region "Constructors"

    ''' <summary>
    ''' The parent is assigned first and Attached set next, before the item is added to the list.
    ''' The add goes through ParentCollection, so it needs ParentListCollection already set.
    ''' </summary>
    Public Sub New(ParentCollection As ReportDisciplineComment_SelectCommentsByReportDisciplineViewModelCollection, Attach As Boolean)
        ' In design mode there is no parent link and no list entry, so ParentCollection stays
        ' Nothing and the setters never touch a collection.
        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Only attached items enter the parent's VmList. A detached item knows its parent but
            ' is not listed in it.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' The type description is set before InitialiseViewModel and DefineMenuToolBar run, so
        ' both of them see it.
        Me.ItemTypeDsc = "ReportDisciplineComment_SelectCommentsByReportDisciplines"
        ' These two calls run in both modes and after the parent fields are set, so outside design
        ' mode they can already reach the parent collection.
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' This builds a complete item for designers: a new collection, an item attached to it, and an
    ''' empty model. In design mode the constructor skips the attachment, so ParentCollection stays
    ''' Nothing.
    ''' </summary>
    Public Shared ReadOnly Property ReportDisciplineComment_SelectCommentsByReportDisciplineViewModel_DesignMode As ReportDisciplineComment_SelectCommentsByReportDisciplineViewModel
        Get
            Dim vmCollection = New ReportDisciplineComment_SelectCommentsByReportDisciplineViewModelCollection()
            Dim itemViewModel = New ReportDisciplineComment_SelectCommentsByReportDisciplineViewModel(vmCollection, True)
            Dim itemModel = New ReportDisciplineComment_SelectCommentsByReportDisciplineModel()
            ' The model is assigned after construction. During the constructor's own calls,
            ' ItemModel is still whatever the base class holds.
            itemViewModel.ItemModelBase = itemModel

            Return itemViewModel
        End Get
    End Property

#End Region

#Region "Functions and Methods"


#End Region

End Class
