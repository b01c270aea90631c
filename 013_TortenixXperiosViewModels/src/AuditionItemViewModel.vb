' Wraps one audition item record for data binding. Each field property reads from the loaded
' AuditionItemModel, falls back to the attached lookup view model when no model is loaded, and on
' write updates the model and sets the dirty flags on the item and, when attached, on its parent
' collection. Each field also has _Label, _Visible and _ToolTip companions that prefer
' user-configured text or visibility and otherwise use language strings with English defaults.
' Loading goes through GetItemAsync, which fetches by the current AuditionItem key through
' AuditionItemProxy. Saving goes through SaveDataAsync, which wraps the proxy update in before and
' after user-code hooks and then mirrors the record through UpdateLKDataAsync.
Imports Tortenix.Xperios.Client.Components
Imports Tortenix.Xperios.Client.ViewModel.Users.User
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Item view model for a single audition item held in an AuditionItemViewModelCollection. Base
''' members such as ItemModelBase, LKViewModel, ParentListCollection, Attached and Modified hold the
''' state that the typed properties below expose and update.
''' </summary>
Public Class AuditionItemViewModel
    Inherits ListModifyItemBaseViewModel
#Region "Common Properies"

#End Region


#Region "ParentCollection"
    ' <summary>
    ' Parent Collection Of the ViewModel Hosted as SubViewModels
    ' </summary>
    Public Shadows ReadOnly Property ParentCollection() As AuditionItemViewModelCollection
        Get
            ' Returns the base ParentListCollection typed as AuditionItemViewModelCollection.
            ' Because the property uses Shadows, a caller holding a base-class reference still
            ' reaches the base member, not this one.
            Return Me.ParentListCollection
        End Get
    End Property

#End Region

#Region "ItemModel"
    ''' <summary>
    ''' Itemodel Property
    ''' </summary>
    Public Shadows Property ItemModel() As AuditionItemModel
        Get
            ' Typed view over ItemModelBase. It stays Nothing until a model is passed to the
            ' constructor or GetItemAsync succeeds, and each field getter tests it right after the
            ' design-mode check.
            Return Me.ItemModelBase
        End Get
        Set(ByVal value As AuditionItemModel)
            ' GetItemAsync installs a freshly fetched model through this setter once the fetch has
            ' succeeded.
            Me.ItemModelBase = value
        End Set
    End Property
#End Region

#Region "Local Properties"
#Region "Archive"
    ''' <summary>
    ''' Archive Property
    ''' </summary>
    <VSEditor("tblAuditionItem", "Archive")>
    Public Property Archive() As Boolean
        Get
            ' Resolution order shared by every field getter: design mode gets a fixed placeholder,
            ' a loaded ItemModel wins, otherwise the lookup row is read by column name, and with
            ' neither the type's default comes back. For example, an item built with only a lookup
            ' reports the lookup's Archive column.
            If IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.Archive
            End If
            If LKAuditionItemViewModel IsNot Nothing Then
                Return LKAuditionItemViewModel.GetValue(Of Boolean)("Archive")
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' Writes go only to ItemModel. On an item that has just a lookup the assignment is
            ' dropped until EnsureItemLoadedAsync or GetItemAsync installs a model.
            If ItemModel IsNot Nothing Then

                ' The old value is taken before ChangePropertyValue runs so that PropertyModified
                ' can report what the field held before this write.
                Dim OldValue = ItemModel.Archive
                ' PropertyChanged is raised only when ChangePropertyValue reports a change, but
                ' the flags below are set even when the same value is assigned again.
                If ChangePropertyValue(ItemModel.Archive, value, "Archive") Then RaisePropertyChanged("Archive")

                ' UpdateLKDataAsync later branches on ItemModel.WasAddedOrModified, which decides
                ' whether this item is mirrored after a save.
                ItemModel.MarkAsModified()
                ' Only attached items mark the parent collection, so edits on a detached item
                ' leave the collection's Modified flag alone.
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' Hands the field name, the captured old value and True to the base
                ' PropertyModified hook after the item is marked modified.
                Me.PropertyModified(Of Boolean)("Archive", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A label from UserGetLabelDsc wins when that call returns True. Otherwise the language string
    ''' keyed by the field name is used, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("Archive", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility is three-way. An explicit Hide or Show from UserCodeCheckVisibility decides
    ''' outright, Notspecified defers to ViewMode, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only a Case Else exists here, so with nothing specified Archive shows in
                    ' every view mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins. Otherwise the language string keyed Archive_ToolTip is used,
    ''' defaulting to Enter Archive.
    ''' </summary>
    Public ReadOnly Property Archive_ToolTip() As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("Archive")
            ' With the = operator Visual Basic treats Nothing as equal to an empty string, so a
            ' missing user tooltip also falls back to the language string.
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
            End If

            Return toolTip
        End Get
    End Property

#End Region
#Region "Audition"
    ''' <summary>
    ''' Audition Property
    ''' </summary>
    <VSEditor("tblAuditionItem", "Audition")>
    Public Property Audition() As Guid
        Get
            ' Same order as Archive. A lookup-only item reads the lookup's Audition column.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.Audition
            End If
            If LKAuditionItemViewModel IsNot Nothing Then
                Return LKAuditionItemViewModel.GetValue(Of Guid)("Audition")
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then

                Dim OldValue = ItemModel.Audition
                ' A real change raises a second notification under the name Audition_AuditionLK,
                ' so bindings to that name refresh together with Audition.
                If ChangePropertyValue(ItemModel.Audition, value, "Audition") Then
                    RaisePropertyChanged("Audition")
                    RaisePropertyChanged("Audition_AuditionLK")
                End If

                ' As with the other setters, the model, the collection and this item are marked
                ' modified whether or not ChangePropertyValue saw a change.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid)("Audition", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Falls back to the language string keyed Audition with Audition as its English default.
    ''' </summary>
    Public ReadOnly Property Audition_Label() As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("Audition", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Same three-way rule as Archive. When nothing is specified the field shows in every view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property Audition_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property Audition_ToolTip() As String
        Get
            ' Empty or Nothing from UserDefinedToolTip means no user tooltip, so the
            ' Audition_ToolTip language entry is used.
            Dim toolTip = Me.UserDefinedToolTip("Audition")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("Audition_ToolTip", "Enter Audition")
            End If

            Return toolTip
        End Get
    End Property

#End Region
#Region "AuditionItem"
    ''' <summary>
    ''' AuditionItem Property
    ''' </summary>
    <VSEditor("tblAuditionItem", "AuditionItem")>
    Public Property AuditionItem() As Guid
        Get
            ' AuditionItem is the key that GetItemAsync() loads by. With no ItemModel it comes
            ' from the lookup's ID column rather than a column named AuditionItem, which is how
            ' EnsureItemLoadedAsync can load a lookup-only item.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.AuditionItem
            End If
            If LKAuditionItemViewModel IsNot Nothing Then
                Return LKAuditionItemViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As Guid)
            ' Changing the key on a loaded model marks it modified. SaveDataAsync then passes that
            ' model, with its new key, to UpdateAuditionItemModelAsync.
            If ItemModel IsNot Nothing Then

                Dim OldValue = ItemModel.AuditionItem
                If ChangePropertyValue(ItemModel.AuditionItem, value, "AuditionItem") Then RaisePropertyChanged("AuditionItem")

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid)("AuditionItem", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AuditionItem_Label() As String
        Get
            Dim labelDsc As String = ""
            ' The default label text is Audition Item, the same default the AuditionItemDsc label
            ' uses.
            If Me.UserGetLabelDsc("AuditionItem", labelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("AuditionItem", "Audition Item")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionItem_Visible() As Boolean
        Get
            ' Same three-way rule as Archive, with no extra condition for any view mode.
            Select Case Me.UserCodeCheckVisibility("AuditionItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property AuditionItem_ToolTip() As String
        Get
            ' Falls back to the AuditionItem_ToolTip language entry when no user tooltip is set.
            Dim toolTip = Me.UserDefinedToolTip("AuditionItem")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("AuditionItem_ToolTip", "Enter Audition Item")
            End If

            Return toolTip
        End Get
    End Property

#End Region
#Region "AuditionItemDsc"
    ''' <summary>
    ''' AuditionItemDsc Property
    ''' </summary>
    <VSEditor("tblAuditionItem", "AuditionItemDsc", MaxLength:=50)>
    Public Property AuditionItemDsc() As String
        Get
            ' Design mode returns a fixed placeholder string instead of touching the model or the
            ' lookup.
            If IsDesignMode Then Return "(AuditionItemDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.AuditionItemDsc
            End If
            If LKAuditionItemViewModel IsNot Nothing Then
                ' A lookup-only item reads the AuditionItemDsc column. The VSEditor attribute
                ' above carries a MaxLength of 50 for this field.
                Return LKAuditionItemViewModel.GetValue(Of String)("AuditionItemDsc")
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As String)
            ' String setters also ignore Nothing, so a null write leaves the stored description
            ' unchanged, while an empty string is still stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then

                Dim OldValue = ItemModel.AuditionItemDsc
                If ChangePropertyValue(ItemModel.AuditionItemDsc, value, "AuditionItemDsc") Then RaisePropertyChanged("AuditionItemDsc")

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' Reports the change under the name AuditionItemDsc, passing the old text captured
                ' before the write.
                Me.PropertyModified(Of String)("AuditionItemDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AuditionItemDsc_Label() As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("AuditionItemDsc", labelDsc) = False Then
                ' Defaults to the text Audition Item, so without language entries this label reads
                ' the same as the AuditionItem label.
                Return XperiosLanguage.GetLanguageString("AuditionItemDsc", "Audition Item")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionItemDsc_Visible() As Boolean
        Get
            ' Like the other fields, except that when nothing is specified the description's value
            ' can also hide it in view mode.
            Select Case Me.UserCodeCheckVisibility("AuditionItemDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ItemViewMode.ViewModeView
                            ' In ViewModeView an empty description hides the field. Because =
                            ' treats Nothing as an empty string, a description of Nothing is
                            ' hidden too, while every other mode keeps the field visible.
                            If Me.AuditionItemDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property AuditionItemDsc_ToolTip() As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("AuditionItemDsc")
            If toolTip = "" Then
                ' Falls back to the AuditionItemDsc_ToolTip language entry, defaulting to Enter
                ' Audition Item.
                toolTip = XperiosLanguage.GetLanguageString("AuditionItemDsc_ToolTip", "Enter Audition Item")
            End If

            Return toolTip
        End Get
    End Property

#End Region
#Region "AuditionItemInstructions"
    ''' <summary>
    ''' AuditionItemInstructions Property
    ''' </summary>
    <VSEditor("tblAuditionItem", "AuditionItemInstructions", MaxLength:=512)>
    Public Property AuditionItemInstructions() As String
        Get
            ' The design-mode placeholder keeps the field non-empty, so the view-mode emptiness
            ' rule below does not hide it.
            If IsDesignMode Then Return "(AuditionItemInstructions Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.AuditionItemInstructions
            End If
            If LKAuditionItemViewModel IsNot Nothing Then
                ' A lookup-only item reads the AuditionItemInstructions column. The VSEditor
                ' attribute allows up to 512 characters here.
                Return LKAuditionItemViewModel.GetValue(Of String)("AuditionItemInstructions")
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored just as for AuditionItemDsc, so the stored instructions
            ' can be cleared only by assigning an empty string.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then

                Dim OldValue = ItemModel.AuditionItemInstructions
                If ChangePropertyValue(ItemModel.AuditionItemInstructions, value, "AuditionItemInstructions") Then RaisePropertyChanged("AuditionItemInstructions")

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' Reports the change under the name AuditionItemInstructions with the old text
                ' captured before the write.
                Me.PropertyModified(Of String)("AuditionItemInstructions", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AuditionItemInstructions_Label() As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("AuditionItemInstructions", labelDsc) = False Then
                ' Defaults to the English text Audition Item Instructions when no user label is
                ' defined.
                Return XperiosLanguage.GetLanguageString("AuditionItemInstructions", "Audition Item Instructions")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionItemInstructions_Visible() As Boolean
        Get
            ' Same three-way rule, with the extra view-mode check on the instructions text.
            Select Case Me.UserCodeCheckVisibility("AuditionItemInstructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ItemViewMode.ViewModeView
                            ' Example: in ViewModeView, instructions that are empty or Nothing
                            ' hide the field and any non-empty text shows it. In other modes it
                            ' always shows.
                            If Me.AuditionItemInstructions = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property AuditionItemInstructions_ToolTip() As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("AuditionItemInstructions")
            If toolTip = "" Then
                ' Falls back to the AuditionItemInstructions_ToolTip entry, defaulting to Enter
                ' Audition Item Instructions.
                toolTip = XperiosLanguage.GetLanguageString("AuditionItemInstructions_ToolTip", "Enter Audition Item Instructions")
            End If

            Return toolTip
        End Get
    End Property

#End Region
#Region "Mandatory"
    ''' <summary>
    ''' Mandatory Property
    ''' </summary>
    <VSEditor("tblAuditionItem", "Mandatory")>
    Public Property Mandatory() As Boolean
        Get
            ' Boolean fields return False both in design mode and when neither a model nor a
            ' lookup is present.
            If IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.Mandatory
            End If
            If LKAuditionItemViewModel IsNot Nothing Then
                Return LKAuditionItemViewModel.GetValue(Of Boolean)("Mandatory")
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' A write without a loaded model is dropped, and SaveDataAsync cannot send a model
            ' that was never loaded.
            If ItemModel IsNot Nothing Then

                Dim OldValue = ItemModel.Mandatory
                If ChangePropertyValue(ItemModel.Mandatory, value, "Mandatory") Then RaisePropertyChanged("Mandatory")

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("Mandatory", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Mandatory_Label() As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("Mandatory", labelDsc) = False Then
                ' Uses the Mandatory language key with Mandatory as its English fallback.
                Return XperiosLanguage.GetLanguageString("Mandatory", "Mandatory")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Mandatory_Visible() As Boolean
        Get
            ' Same three-way rule. When nothing is specified the flag shows in every view mode,
            ' whatever its value.
            Select Case Me.UserCodeCheckVisibility("Mandatory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property Mandatory_ToolTip() As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("Mandatory")
            If toolTip = "" Then
                ' Falls back to the Mandatory_ToolTip entry, defaulting to Enter Mandatory.
                toolTip = XperiosLanguage.GetLanguageString("Mandatory_ToolTip", "Enter Mandatory")
            End If

            Return toolTip
        End Get
    End Property

#End Region
#Region "Position"
    ''' <summary>
    ''' Position Property
    ''' </summary>
    <VSEditor("tblAuditionItem", "Position")>
    Public Property Position() As Integer
        Get
            ' Design mode returns 1 rather than 0, so the view-mode zero check below does not hide
            ' the position.
            If IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.Position
            End If
            If LKAuditionItemViewModel IsNot Nothing Then
                Return LKAuditionItemViewModel.GetValue(Of Integer)("Position")
            Else
                ' 0 is returned when neither a model nor a lookup exists, and Position_Visible
                ' treats 0 as no position in view mode.
                Return 0
            End If

        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then

                Dim OldValue = ItemModel.Position
                ' Integers are compared by ChangePropertyValue, so rewriting the same number
                ' raises no PropertyChanged but still marks the item modified below.
                If ChangePropertyValue(ItemModel.Position, value, "Position") Then RaisePropertyChanged("Position")

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Integer)("Position", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Position_Label() As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("Position", labelDsc) = False Then
                ' Uses the Position language key, falling back to Position.
                Return XperiosLanguage.GetLanguageString("Position", "Position")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Position_Visible() As Boolean
        Get
            ' Same three-way rule, with a value check for view mode only.
            Select Case Me.UserCodeCheckVisibility("Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ItemViewMode.ViewModeView
                            ' Example: in ViewModeView a Position of 0 hides the field, while 3 or
                            ' any negative number keeps it visible. Every other mode shows it.
                            If Me.Position = 0 Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property Position_ToolTip() As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("Position")
            If toolTip = "" Then
                ' Falls back to the Position_ToolTip entry, defaulting to Enter Position.
                toolTip = XperiosLanguage.GetLanguageString("Position_ToolTip", "Enter Position")
            End If

            Return toolTip
        End Get
    End Property

#End Region
#Region "RequestExam"
    ''' <summary>
    ''' RequestExam Property
    ''' </summary>
    <VSEditor("tblAuditionItem", "RequestExam")>
    Public Property RequestExam() As Boolean
        Get
            ' Same order as the other Boolean fields. A lookup-only item reads the RequestExam
            ' column.
            If IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestExam
            End If
            If LKAuditionItemViewModel IsNot Nothing Then
                Return LKAuditionItemViewModel.GetValue(Of Boolean)("RequestExam")
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' Writes only reach a loaded model, and each write marks the item modified whether or
            ' not the flag flipped.
            If ItemModel IsNot Nothing Then

                Dim OldValue = ItemModel.RequestExam
                If ChangePropertyValue(ItemModel.RequestExam, value, "RequestExam") Then RaisePropertyChanged("RequestExam")

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("RequestExam", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestExam_Label() As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("RequestExam", labelDsc) = False Then
                ' Uses the RequestExam language key with Request Exam as its default.
                Return XperiosLanguage.GetLanguageString("RequestExam", "Request Exam")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property RequestExam_Visible() As Boolean
        Get
            ' Same three-way rule as Archive. The field shows in every view mode when nothing is
            ' specified.
            Select Case Me.UserCodeCheckVisibility("RequestExam")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property RequestExam_ToolTip() As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("RequestExam")
            If toolTip = "" Then
                ' Falls back to the RequestExam_ToolTip entry, defaulting to Enter Request Exam.
                toolTip = XperiosLanguage.GetLanguageString("RequestExam_ToolTip", "Enter Request Exam")
            End If

            Return toolTip
        End Get
    End Property

#End Region
#Region "RequestGenre"
    ''' <summary>
    ''' RequestGenre Property
    ''' </summary>
    <VSEditor("tblAuditionItem", "RequestGenre")>
    Public Property RequestGenre() As Boolean
        Get
            ' A lookup-only item reads the RequestGenre column, and with no model and no lookup
            ' the value is False.
            If IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestGenre
            End If
            If LKAuditionItemViewModel IsNot Nothing Then
                Return LKAuditionItemViewModel.GetValue(Of Boolean)("RequestGenre")
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' Sets the model value and the modified flags as the other Boolean setters do,
            ' reporting the change under the name RequestGenre.
            If ItemModel IsNot Nothing Then

                Dim OldValue = ItemModel.RequestGenre
                If ChangePropertyValue(ItemModel.RequestGenre, value, "RequestGenre") Then RaisePropertyChanged("RequestGenre")

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("RequestGenre", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestGenre_Label() As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("RequestGenre", labelDsc) = False Then
                ' Uses the RequestGenre language key with Request Genre as its default.
                Return XperiosLanguage.GetLanguageString("RequestGenre", "Request Genre")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property RequestGenre_Visible() As Boolean
        Get
            ' Same three-way rule. Only Hide, or an enum value other than the three handled, hides
            ' it.
            Select Case Me.UserCodeCheckVisibility("RequestGenre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property RequestGenre_ToolTip() As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("RequestGenre")
            If toolTip = "" Then
                ' Falls back to the RequestGenre_ToolTip entry, defaulting to Enter Request Genre.
                toolTip = XperiosLanguage.GetLanguageString("RequestGenre_ToolTip", "Enter Request Genre")
            End If

            Return toolTip
        End Get
    End Property

#End Region
#Region "RequestLearningAt"
    ''' <summary>
    ''' RequestLearningAt Property
    ''' </summary>
    <VSEditor("tblAuditionItem", "RequestLearningAt")>
    Public Property RequestLearningAt() As Boolean
        Get
            ' Lookup fallback reads the RequestLearningAt column. RequestLearningAtMandatory below
            ' is a separate column read the same way.
            If IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestLearningAt
            End If
            If LKAuditionItemViewModel IsNot Nothing Then
                Return LKAuditionItemViewModel.GetValue(Of Boolean)("RequestLearningAt")
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' The two learning-at flags are stored independently, so setting one never changes the
            ' other.
            If ItemModel IsNot Nothing Then

                Dim OldValue = ItemModel.RequestLearningAt
                If ChangePropertyValue(ItemModel.RequestLearningAt, value, "RequestLearningAt") Then RaisePropertyChanged("RequestLearningAt")

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("RequestLearningAt", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestLearningAt_Label() As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("RequestLearningAt", labelDsc) = False Then
                ' Uses the RequestLearningAt language key with Request Learning At as its default.
                Return XperiosLanguage.GetLanguageString("RequestLearningAt", "Request Learning At")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property RequestLearningAt_Visible() As Boolean
        Get
            ' Same three-way rule, with no dependence on the flag's value.
            Select Case Me.UserCodeCheckVisibility("RequestLearningAt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property RequestLearningAt_ToolTip() As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("RequestLearningAt")
            If toolTip = "" Then
                ' Falls back to the RequestLearningAt_ToolTip entry, defaulting to Enter Request
                ' Learning At.
                toolTip = XperiosLanguage.GetLanguageString("RequestLearningAt_ToolTip", "Enter Request Learning At")
            End If

            Return toolTip
        End Get
    End Property

#End Region
#Region "RequestLearningAtMandatory"
    ''' <summary>
    ''' RequestLearningAtMandatory Property
    ''' </summary>
    <VSEditor("tblAuditionItem", "RequestLearningAtMandatory")>
    Public Property RequestLearningAtMandatory() As Boolean
        Get
            ' Lookup fallback reads the RequestLearningAtMandatory column, with False in design
            ' mode or without a source.
            If IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestLearningAtMandatory
            End If
            If LKAuditionItemViewModel IsNot Nothing Then
                Return LKAuditionItemViewModel.GetValue(Of Boolean)("RequestLearningAtMandatory")
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' Reports the change under the name RequestLearningAtMandatory with the old value
            ' captured before the write.
            If ItemModel IsNot Nothing Then

                Dim OldValue = ItemModel.RequestLearningAtMandatory
                If ChangePropertyValue(ItemModel.RequestLearningAtMandatory, value, "RequestLearningAtMandatory") Then RaisePropertyChanged("RequestLearningAtMandatory")

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("RequestLearningAtMandatory", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestLearningAtMandatory_Label() As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("RequestLearningAtMandatory", labelDsc) = False Then
                ' Uses the RequestLearningAtMandatory key with Request Learning At Mandatory as
                ' its default.
                Return XperiosLanguage.GetLanguageString("RequestLearningAtMandatory", "Request Learning At Mandatory")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property RequestLearningAtMandatory_Visible() As Boolean
        Get
            ' Visibility does not depend on RequestLearningAt, so this flag shows even when
            ' RequestLearningAt is False.
            Select Case Me.UserCodeCheckVisibility("RequestLearningAtMandatory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property RequestLearningAtMandatory_ToolTip() As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("RequestLearningAtMandatory")
            If toolTip = "" Then
                ' Falls back to the RequestLearningAtMandatory_ToolTip entry with an Enter prefix
                ' in the default.
                toolTip = XperiosLanguage.GetLanguageString("RequestLearningAtMandatory_ToolTip", "Enter Request Learning At Mandatory")
            End If

            Return toolTip
        End Get
    End Property

#End Region
#Region "RequestSubject"
    ''' <summary>
    ''' RequestSubject Property
    ''' </summary>
    <VSEditor("tblAuditionItem", "RequestSubject")>
    Public Property RequestSubject() As Boolean
        Get
            ' A lookup-only item reads the RequestSubject column.
            If IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestSubject
            End If
            If LKAuditionItemViewModel IsNot Nothing Then
                Return LKAuditionItemViewModel.GetValue(Of Boolean)("RequestSubject")
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' Sets the model value and the modified flags as the other Boolean setters do.
            If ItemModel IsNot Nothing Then

                Dim OldValue = ItemModel.RequestSubject
                If ChangePropertyValue(ItemModel.RequestSubject, value, "RequestSubject") Then RaisePropertyChanged("RequestSubject")

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("RequestSubject", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestSubject_Label() As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("RequestSubject", labelDsc) = False Then
                ' Uses the RequestSubject language key with Request Subject as its default.
                Return XperiosLanguage.GetLanguageString("RequestSubject", "Request Subject")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property RequestSubject_Visible() As Boolean
        Get
            ' Same three-way rule as Archive.
            Select Case Me.UserCodeCheckVisibility("RequestSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property RequestSubject_ToolTip() As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("RequestSubject")
            If toolTip = "" Then
                ' Falls back to the RequestSubject_ToolTip entry, defaulting to Enter Request
                ' Subject.
                toolTip = XperiosLanguage.GetLanguageString("RequestSubject_ToolTip", "Enter Request Subject")
            End If

            Return toolTip
        End Get
    End Property

#End Region
#Region "RequestSubjectLearningDuration"
    ''' <summary>
    ''' RequestSubjectLearningDuration Property
    ''' </summary>
    <VSEditor("tblAuditionItem", "RequestSubjectLearningDuration")>
    Public Property RequestSubjectLearningDuration() As Boolean
        Get
            ' Despite the name this field is a Boolean, read from the
            ' RequestSubjectLearningDuration lookup column.
            If IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestSubjectLearningDuration
            End If
            If LKAuditionItemViewModel IsNot Nothing Then
                Return LKAuditionItemViewModel.GetValue(Of Boolean)("RequestSubjectLearningDuration")
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' Reports the change under the name RequestSubjectLearningDuration with the captured
            ' old value.
            If ItemModel IsNot Nothing Then

                Dim OldValue = ItemModel.RequestSubjectLearningDuration
                If ChangePropertyValue(ItemModel.RequestSubjectLearningDuration, value, "RequestSubjectLearningDuration") Then RaisePropertyChanged("RequestSubjectLearningDuration")

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("RequestSubjectLearningDuration", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestSubjectLearningDuration_Label() As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("RequestSubjectLearningDuration", labelDsc) = False Then
                ' Uses the RequestSubjectLearningDuration key with Request Subject Learning
                ' Duration as its default.
                Return XperiosLanguage.GetLanguageString("RequestSubjectLearningDuration", "Request Subject Learning Duration")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property RequestSubjectLearningDuration_Visible() As Boolean
        Get
            ' Same three-way rule, and it does not depend on RequestSubject.
            Select Case Me.UserCodeCheckVisibility("RequestSubjectLearningDuration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property RequestSubjectLearningDuration_ToolTip() As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("RequestSubjectLearningDuration")
            If toolTip = "" Then
                ' Falls back to the RequestSubjectLearningDuration_ToolTip entry.
                toolTip = XperiosLanguage.GetLanguageString("RequestSubjectLearningDuration_ToolTip", "Enter Request Subject Learning Duration")
            End If

            Return toolTip
        End Get
    End Property

#End Region
#Region "RequestTeacherName"
    ''' <summary>
    ''' RequestTeacherName Property
    ''' </summary>
    <VSEditor("tblAuditionItem", "RequestTeacherName")>
    Public Property RequestTeacherName() As Boolean
        Get
            ' A lookup-only item reads the RequestTeacherName column, which is a Boolean here.
            If IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestTeacherName
            End If
            If LKAuditionItemViewModel IsNot Nothing Then
                Return LKAuditionItemViewModel.GetValue(Of Boolean)("RequestTeacherName")
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' Sets the model value and the modified flags as the other Boolean setters do.
            If ItemModel IsNot Nothing Then

                Dim OldValue = ItemModel.RequestTeacherName
                If ChangePropertyValue(ItemModel.RequestTeacherName, value, "RequestTeacherName") Then RaisePropertyChanged("RequestTeacherName")

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("RequestTeacherName", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestTeacherName_Label() As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("RequestTeacherName", labelDsc) = False Then
                ' Uses the RequestTeacherName key with Request Teacher Name as its default.
                Return XperiosLanguage.GetLanguageString("RequestTeacherName", "Request Teacher Name")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property RequestTeacherName_Visible() As Boolean
        Get
            ' Same three-way rule as Archive.
            Select Case Me.UserCodeCheckVisibility("RequestTeacherName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property RequestTeacherName_ToolTip() As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("RequestTeacherName")
            If toolTip = "" Then
                ' Falls back to the RequestTeacherName_ToolTip entry, defaulting to Enter Request
                ' Teacher Name.
                toolTip = XperiosLanguage.GetLanguageString("RequestTeacherName_ToolTip", "Enter Request Teacher Name")
            End If

            Return toolTip
        End Get
    End Property

#End Region
#Region "RequestTeacherNameMandatory"
    ''' <summary>
    ''' RequestTeacherNameMandatory Property
    ''' </summary>
    <VSEditor("tblAuditionItem", "RequestTeacherNameMandatory")>
    Public Property RequestTeacherNameMandatory() As Boolean
        Get
            ' Lookup fallback reads the RequestTeacherNameMandatory column.
            If IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestTeacherNameMandatory
            End If
            If LKAuditionItemViewModel IsNot Nothing Then
                Return LKAuditionItemViewModel.GetValue(Of Boolean)("RequestTeacherNameMandatory")
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' Stored independently of RequestTeacherName, and neither setter adjusts the other.
            If ItemModel IsNot Nothing Then

                Dim OldValue = ItemModel.RequestTeacherNameMandatory
                If ChangePropertyValue(ItemModel.RequestTeacherNameMandatory, value, "RequestTeacherNameMandatory") Then RaisePropertyChanged("RequestTeacherNameMandatory")

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("RequestTeacherNameMandatory", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestTeacherNameMandatory_Label() As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("RequestTeacherNameMandatory", labelDsc) = False Then
                ' Uses the RequestTeacherNameMandatory key with Request Teacher Name Mandatory as
                ' its default.
                Return XperiosLanguage.GetLanguageString("RequestTeacherNameMandatory", "Request Teacher Name Mandatory")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property RequestTeacherNameMandatory_Visible() As Boolean
        Get
            ' Same three-way rule, and it does not depend on RequestTeacherName.
            Select Case Me.UserCodeCheckVisibility("RequestTeacherNameMandatory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property RequestTeacherNameMandatory_ToolTip() As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("RequestTeacherNameMandatory")
            If toolTip = "" Then
                ' Falls back to the RequestTeacherNameMandatory_ToolTip entry.
                toolTip = XperiosLanguage.GetLanguageString("RequestTeacherNameMandatory_ToolTip", "Enter Request Teacher Name Mandatory")
            End If

            Return toolTip
        End Get
    End Property

#End Region
#Region "RequestTimeSlot"
    ''' <summary>
    ''' RequestTimeSlot Property
    ''' </summary>
    <VSEditor("tblAuditionItem", "RequestTimeSlot")>
    Public Property RequestTimeSlot() As Boolean
        Get
            ' A lookup-only item reads the RequestTimeSlot column.
            If IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestTimeSlot
            End If
            If LKAuditionItemViewModel IsNot Nothing Then
                Return LKAuditionItemViewModel.GetValue(Of Boolean)("RequestTimeSlot")
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' Reports the change under the name RequestTimeSlot with the old value captured before
            ' the write.
            If ItemModel IsNot Nothing Then

                Dim OldValue = ItemModel.RequestTimeSlot
                If ChangePropertyValue(ItemModel.RequestTimeSlot, value, "RequestTimeSlot") Then RaisePropertyChanged("RequestTimeSlot")

                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("RequestTimeSlot", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestTimeSlot_Label() As String
        Get
            Dim labelDsc As String = ""
            If Me.UserGetLabelDsc("RequestTimeSlot", labelDsc) = False Then
                ' Uses the RequestTimeSlot key with Request Time Slot as its default.
                Return XperiosLanguage.GetLanguageString("RequestTimeSlot", "Request Time Slot")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property RequestTimeSlot_Visible() As Boolean
        Get
            ' Same three-way rule as Archive.
            Select Case Me.UserCodeCheckVisibility("RequestTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select


        End Get
    End Property

    Public ReadOnly Property RequestTimeSlot_ToolTip() As String
        Get
            Dim toolTip = Me.UserDefinedToolTip("RequestTimeSlot")
            If toolTip = "" Then
                ' Falls back to the RequestTimeSlot_ToolTip entry, defaulting to Enter Request
                ' Time Slot.
                toolTip = XperiosLanguage.GetLanguageString("RequestTimeSlot_ToolTip", "Enter Request Time Slot")
            End If

            Return toolTip
        End Get
    End Property

#End Region
#End Region

#Region "Audition"
    ''' <summary>
    ''' Reference property to access methods, properties and propertychanged of lookup viewmodel for the Audition Item Lookup
    ''' </summary>
    Public ReadOnly Property LKAuditionItemViewModel As LKAuditionItemViewModel
        Get
            ' Exposes the base LKViewModel as the lookup type. Every field getter uses it as the
            ' fallback source when ItemModel is Nothing, and InitLookupViewModel stores an
            ' LKAuditionItemViewModel there.
            Return Me.LKViewModel
        End Get
    End Property

#End Region

#Region "RootViewModel"
    ''' <summary>
    ''' Returns the Root View Model
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' A detached item built without a collection has no root. Otherwise the root is
            ' whatever the parent collection reports.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

#End Region

#Region "Initializer"
    ''' <summary>
    ''' The collection may be Nothing for a standalone item, in which case GetItemAsync loads
    ''' lookups itself.
    ''' </summary>
    Sub New(ParentCollection As AuditionItemViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        ' All base state is assigned before InitialiseViewModel at the end, so initialisation sees
        ' the parent, model, lookup and attach flag already in place.
        Me.ParentListCollection = ParentCollection
        ' The null-conditional leaves ParentViewModel as Nothing when no collection is passed.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching registers this item in the collection's VmList. Attach True needs a
        ' non-Nothing collection, because ParentCollection is dereferenced here without a check.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "AuditionItems"
        InitialiseViewModel()
    End Sub

    Protected Overrides Sub InitLookupViewModel()
        ' Replaces any lookup view model with a new one wrapping a new LKAuditionItemModel.
        ' Afterwards LKAuditionItemViewModel is not Nothing, and field getters read that new
        ' lookup whenever ItemModel is absent.
        Dim _LKAuditionItemViewModel = New LKAuditionItemViewModel With {.LKAuditionItemModel = New LKAuditionItemModel}
        Me.LKViewModel = _LKAuditionItemViewModel
    End Sub

    ''' <summary>
    ''' Ensures that the ItemModel is loaded, for lookup view models would populate the model from the lookup model
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Loads only when no model is present. The key comes from AuditionItem, which for a
        ' lookup-only item is the lookup's ID, and with a model already loaded a new reply is
        ' returned without calling the proxy.
        If Me.ItemModel Is Nothing Then
            Return Await GetItemAsync()
        End If
        Return New ServerReplyContext
    End Function

#End Region


#Region "Model Functions"
    ''' <summary>
    ''' Loads The Model from the Data Source
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Reloads by the current key, so a model or a lookup must be present to supply
        ' AuditionItem.
        Return Await Me.GetItemAsync(Me.AuditionItem, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Loads a Model for the given parameters from the database and initialises the view model
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is kept on the instance before the update check, so it is stored even when no
        ' fetch follows.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports that no update is needed, a new reply is returned
        ' without fetching and ItemModel stays as it was.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext

        'Initialize ParentCollection and Lookups (if required)
        If ParentCollection Is Nothing Then If LookupsLoaded = False Then LookupsLoaded = Await Me.LoadLookupsAsync()

        ' Lookups are loaded beforehand only for an item with no parent collection, and only while
        ' LookupsLoaded is False. BeforeGetItem then runs ahead of the fetch.
        Me.BeforeGetItem()
        ' The proxy takes UseMaster, so loading here and saving in SaveDataAsync follow the same
        ' source choice.
        Dim rp As ServerModelReplyContext(Of AuditionItemModel) = Await (New AuditionItemProxy(UseMaster)).GetAuditionItemModelAsync(ID)

        ' A successful call with no model means the ID was not found, so the reply is turned into
        ' a failure with an error context that names the requested ID.
        If rp.Success Then
            If rp.Model Is Nothing Then
                rp.ResultInformation = ""
                rp.Success = False
                rp.ErrorContext = New ErrorContext($"AuditionItem with ID {ID} not found")
                Return rp.ToServerReplyContext()
            End If

            ' The model is installed before linked tables and AfterGetItemAsync run, so both steps
            ' see the fetched fields.
            Me.ItemModel = rp.Model

            'Load Dependants
            Dim rp1 As ServerReplyContext = Await Me.LoadLinkedTablesAsync()
            ' The replies of LoadLinkedTablesAsync and AfterGetItemAsync are only held in locals,
            ' and the method returns the fetch's reply.
            Dim rp2 As ServerReplyContext = Await Me.AfterGetItemAsync

            ' Clearing Modified after the load steps leaves a freshly loaded item clean, even if
            ' those steps assigned field properties.
            Me.Modified = False
        End If
        ' When the fetch fails, ItemModel keeps its previous value and the failing reply is passed
        ' back unchanged.
        Return rp.ToServerReplyContext()
    End Function

    ''' <summary>
    ''' Loads Dependant and Linked tables of the model
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Returns a new reply at once and loads nothing.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Loads Dependant and Linked tables of the model
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' GetItemAsync calls this right after installing the model. It loads nothing and returns a
        ' new reply.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function


#End Region

#Region "User Code"

    ''' <summary>
    ''' Save / Update the Model to the Datasource
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim rp As ServerReplyContext

        ' Steps run in a fixed order: pre-update hook, proxy update, post-update hook. The first
        ' failing reply is returned at once with Modified still set, so the item can be saved
        ' again.
        rp = Await BeforeUpdateUserCodeAsync()
        If rp.Success = False Then Return rp


        ' One proxy, built with the same UseMaster choice as loading, serves both the update and
        ' the later mirror call.
        Dim Proxy As New AuditionItemProxy(UseMaster)
        rp = Await Proxy.UpdateAuditionItemModelAsync(Me.ItemModel)
        If rp.Success = False Then Return rp

        rp = Await AfterUpdateUserCodeAsync()
        If rp.Success = False Then Return rp

        'All good
        Me.Modified = False
        ' Modified is cleared only after all three steps succeed. The mirror call then runs, and
        ' its outcome does not change the returned reply, which is the post-update hook's.
        Await UpdateLKDataAsync(Proxy)
        Return rp
    End Function

    ''' <summary>
    ''' Mirrors the saved item through the proxy's sync calls. An added or modified model is sent as
    ''' a copy built from the field properties, a deleted one is sent by its AuditionItem key, and a
    ''' model in neither state sends nothing. ItemModel is read here without a Nothing check.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(AuditionItemProxy As AuditionItemProxy) As Task

        'Update the Lk Table
        If Me.ItemModel.WasAddedOrModified() Then

            ' The copy is built from the sixteen field properties rather than passing ItemModel
            ' itself. With a model loaded each property returns the model's value, and any other
            ' members of the new model keep their defaults.
            Dim m As New AuditionItemModel With {
                .AuditionItem = AuditionItem,
                .AuditionItemDsc = AuditionItemDsc,
                .Audition = Audition,
                .Position = Position,
                .AuditionItemInstructions = AuditionItemInstructions,
                .Mandatory = Mandatory,
                .RequestGenre = RequestGenre,
                .RequestSubject = RequestSubject,
                .RequestSubjectLearningDuration = RequestSubjectLearningDuration,
                .RequestExam = RequestExam,
                .RequestLearningAt = RequestLearningAt,
                .RequestLearningAtMandatory = RequestLearningAtMandatory,
                .RequestTeacherName = RequestTeacherName,
                .RequestTeacherNameMandatory = RequestTeacherNameMandatory,
                .RequestTimeSlot = RequestTimeSlot,
                .Archive = Archive}
            ' The add-or-modify branch is tested before the deleted branch, so at most one sync
            ' call runs per save.
            Await AuditionItemProxy.UpdateAuditionItemToSyncAsync(True, m)

        ElseIf Me.ItemModel.WasDeleted() Then
            'Delete
            Await AuditionItemProxy.DeleteAuditionItemToSyncAsync(True, Me.AuditionItem)
        End If


    End Function


#End Region

#Region "Load Lookups"
    ''' <summary>
    ''' Sets LookupsLoaded and reports True without loading anything, so later GetItemAsync calls
    ''' skip it while the flag stays True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
