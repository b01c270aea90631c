' Exposes the editable fields of a prospectus item (teacher, six per-term session counts, a
' to-school-year value, VAT code and venue) as bindable properties for an editor screen. Every
' field getter reads from ItemModel when one is loaded, falls back to the lookup view model keyed
' by column name, and otherwise returns a type default. Setters write only through ItemModel,
' raise change notifications, then flag the model, the item and its parent collection as modified
' and report the change to PropertyModified. Companion _Label, _ToolTip and _Visible properties
' let user-level overrides win over language-string defaults and per-view-mode rules. The item
' also holds its language and subject child collections and forwards RootViewModel to its parent
' collection.
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

#Region "ViewModelProperties"


    ''' <summary>
    ''' The VSEditor attribute ties this property to the TeacherID column of tblProspectusItem; the
    ''' same column name is the key used for lookup reads, labels, tooltips and visibility overrides
    ''' below, so the strings must stay in step if the column is renamed.
    ''' </summary>
    <VSEditor("tblProspectusItem", "TeacherID")>
    Public Property TeacherID As Guid?
        Get
            ' Design mode is checked first so a designer can render the field without any model or
            ' lookup data loaded.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A loaded ItemModel always wins over the lookup view model, even when its
                ' TeacherID is null; the lookup is consulted only when ItemModel itself is
                ' Nothing.
                If ItemModel.TeacherID.HasValue Then
                    Return ItemModel.TeacherID
                Else
                    Return Nothing
                End If
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                ' Read-only fallback: the lookup view model is queried by column name, so the
                ' value shown can come from a lighter lookup row when the full model has not been
                ' loaded.
                Return LKProspectusItemViewModel.GetValue(Of Guid?)("TeacherID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Writes are dropped without notice when no ItemModel is loaded, so a lookup-only item
            ' cannot be edited through this setter.
            If ItemModel IsNot Nothing Then
                ' The prior value is captured before ChangePropertyValue replaces it, because
                ' PropertyModified at the end needs the old value, not the new one.
                Dim OldValue = ItemModel.TeacherID
                ' Notifications fire only when ChangePropertyValue reports an actual change, so
                ' assigning the same teacher again raises no PropertyChanged events.
                If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then
                    RaisePropertyChanged("TeacherID")
                    ' TeacherID_Visible depends on whether TeacherID has a value in View mode, and
                    ' the lookup wrapper depends on the ID, so both are refreshed together with
                    ' the raw value.
                    RaisePropertyChanged("TeacherID_Visible")
                    RaisePropertyChanged("TeacherID_TeacherIDLK")
                End If
                ' The modified flags below are set after every assignment, including one that
                ' leaves the value unchanged, so even a no-op write marks the item dirty.
                ItemModel.MarkAsModified()
                ' Only an attached item pushes its dirty state up to ParentCollection; a detached
                ' item updates just its own flag.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The final True argument is passed identically by every field setter in this
                ' class; PropertyModified receives the column name and the captured old value.
                PropertyModified("TeacherID", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The label comes from a user-defined description when UserGetLabelDsc finds one for the
    ''' column and returns True; otherwise the language string keyed by the column name is used,
    ''' with the English text as its default.
    ''' </summary>
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim ActLabel = ""
            If UserGetLabelDsc("TeacherID", ActLabel) = False Then
                ActLabel = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return ActLabel
        End Get
    End Property
    ''' <summary>
    ''' Drives a checkbox that decides whether the optional teacher reference is set at all; its
    ''' checked state is derived purely from TeacherID.HasValue rather than stored separately.
    ''' </summary>
    Public Property TeacherID_IsChecked As Boolean
        Get
            Return TeacherID.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state before the change is kept so PropertyModified can report the old
            ' Boolean.
            Dim CurVal = TeacherID.HasValue
            ' Unchecking clears TeacherID through its own setter, so the model update,
            ' notifications and dirty flags all happen there.
            If value = False Then
                TeacherID = Nothing
            Else
                ' Checking with an empty teacher list cannot pick a value, so the user gets a
                ' message built from the current label and TeacherID stays null, leaving the box
                ' unchecked on the next read.
                If AvailableTeacherLK.Count = 0 Then
                    DisplayMessage("Select " & TeacherID_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
                Else
                    ' With teachers available, the first entry is selected; for example with three
                    ' teachers listed, checking the box selects AvailableTeacherLK(0) through the
                    ' TeacherID_TeacherLK property.
                    TeacherID_TeacherLK = AvailableTeacherLK(0)
                    RaisePropertyChanged("TeacherID_TeacherLK")
                End If
            End If
            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            ' Reported on every set, whether or not the checked state actually changed.
            PropertyModified("TeacherID_IsChecked", CurVal, True)
        End Set
    End Property
    ''' <summary>
    ''' Visibility has three levels: an explicit Hide or Show from UserCodeCheckVisibility overrides
    ''' everything, and only when it is Notspecified does the view mode decide.
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty teacher is hidden, so read-only screens show only
                    ' fields that have a value; in any other mode the field stays visible so it
                    ' can be filled in.
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If Not TeacherID.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than the three
            ' handled cases, which hides the field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A user-defined tooltip wins; an empty result falls back to the language string keyed as
    ''' column name plus _ToolTip.
    ''' </summary>
    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim ActLabel = UserDefinedToolTip("TeacherID")
            ' In Visual Basic a string compared with = "" also matches Nothing, so a missing
            ' tooltip and an empty one both take the fallback.
            If ActLabel = "" Then
                ActLabel = XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
            End If
            Return ActLabel
        End Get
    End Property


    ''' <summary>
    ''' The number of sessions in term 1; the six TermNSessions properties share one pattern and
    ''' differ only in the column they use.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Term1Sessions")>
    Public Property Term1Sessions As Integer
        Get
            ' The design-mode constant lets the designer render a nonzero count, which keeps the
            ' field visible under the View-mode rule below.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Term1Sessions
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                ' Read from the lookup row by column name when no full model is loaded; with
                ' neither source present the getter returns 0.
                Return LKProspectusItemViewModel.GetValue(Of Integer)("Term1Sessions")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' As with TeacherID, writes require a loaded ItemModel and otherwise have no effect.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Term1Sessions
                ' Only Term1Sessions itself is announced; Term1Sessions_Visible is not raised here
                ' even though it reads this value in View mode.
                If ChangePropertyValue(ItemModel.Term1Sessions, value, "Term1Sessions") Then
                    RaisePropertyChanged("Term1Sessions")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Term1Sessions", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Term1Sessions_Label As String
        Get
            Dim ActLabel = ""
            If UserGetLabelDsc("Term1Sessions", ActLabel) = False Then
                ActLabel = XperiosLanguage.GetLanguageString("Term1Sessions", "Term 1 Sessions")
            End If
            Return ActLabel
        End Get
    End Property
    ''' <summary>
    ''' With visibility Notspecified and the screen in View mode, a count of 0 hides the field; for
    ''' example Term1Sessions = 0 returns False, while 4 returns True.
    ''' </summary>
    Public ReadOnly Property Term1Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If Me.Term1Sessions = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip text resolves the same way as for TeacherID, with Term1Sessions_ToolTip as the
    ''' language key.
    ''' </summary>
    Public ReadOnly Property Term1Sessions_ToolTip As String
        Get
            Dim ActLabel = UserDefinedToolTip("Term1Sessions")
            If ActLabel = "" Then
                ActLabel = XperiosLanguage.GetLanguageString("Term1Sessions_ToolTip", "Enter Term 1 Sessions")
            End If
            Return ActLabel
        End Get
    End Property


    ''' <summary>
    ''' Term 2 session count, bound to the Term2Sessions column with the same read fallback and
    ''' write rules as Term1Sessions.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Term2Sessions")>
    Public Property Term2Sessions As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Term2Sessions
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                Return LKProspectusItemViewModel.GetValue(Of Integer)("Term2Sessions")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Term2Sessions
                If ChangePropertyValue(ItemModel.Term2Sessions, value, "Term2Sessions") Then
                    RaisePropertyChanged("Term2Sessions")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Term2Sessions", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Term2Sessions_Label As String
        Get
            Dim ActLabel = ""
            If UserGetLabelDsc("Term2Sessions", ActLabel) = False Then
                ActLabel = XperiosLanguage.GetLanguageString("Term2Sessions", "Term 2 Sessions")
            End If
            Return ActLabel
        End Get
    End Property
    ''' <summary>
    ''' A zero count hides this field in View mode unless a user visibility override says otherwise.
    ''' </summary>
    Public ReadOnly Property Term2Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If Me.Term2Sessions = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term2Sessions_ToolTip As String
        Get
            Dim ActLabel = UserDefinedToolTip("Term2Sessions")
            If ActLabel = "" Then
                ActLabel = XperiosLanguage.GetLanguageString("Term2Sessions_ToolTip", "Enter Term 2 Sessions")
            End If
            Return ActLabel
        End Get
    End Property


    ''' <summary>
    ''' Term 3 session count; reads prefer ItemModel, then the lookup row, then 0.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Term3Sessions")>
    Public Property Term3Sessions As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Term3Sessions
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                Return LKProspectusItemViewModel.GetValue(Of Integer)("Term3Sessions")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Term3Sessions
                If ChangePropertyValue(ItemModel.Term3Sessions, value, "Term3Sessions") Then
                    RaisePropertyChanged("Term3Sessions")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Term3Sessions", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Term3Sessions_Label As String
        Get
            Dim ActLabel = ""
            If UserGetLabelDsc("Term3Sessions", ActLabel) = False Then
                ActLabel = XperiosLanguage.GetLanguageString("Term3Sessions", "Term 3 Sessions")
            End If
            Return ActLabel
        End Get
    End Property
    ''' <summary>
    ''' In View mode, Term3Sessions = 0 hides the field and any other count shows it, subject to the
    ''' user override checked first.
    ''' </summary>
    Public ReadOnly Property Term3Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If Me.Term3Sessions = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term3Sessions_ToolTip As String
        Get
            Dim ActLabel = UserDefinedToolTip("Term3Sessions")
            If ActLabel = "" Then
                ActLabel = XperiosLanguage.GetLanguageString("Term3Sessions_ToolTip", "Enter Term 3 Sessions")
            End If
            Return ActLabel
        End Get
    End Property


    ''' <summary>
    ''' Term 4 session count, kept on the same pattern so all six terms behave identically when
    ''' edited or displayed.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Term4Sessions")>
    Public Property Term4Sessions As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Term4Sessions
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                Return LKProspectusItemViewModel.GetValue(Of Integer)("Term4Sessions")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Term4Sessions
                If ChangePropertyValue(ItemModel.Term4Sessions, value, "Term4Sessions") Then
                    RaisePropertyChanged("Term4Sessions")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Term4Sessions", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Term4Sessions_Label As String
        Get
            Dim ActLabel = ""
            If UserGetLabelDsc("Term4Sessions", ActLabel) = False Then
                ActLabel = XperiosLanguage.GetLanguageString("Term4Sessions", "Term 4 Sessions")
            End If
            Return ActLabel
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode only when the term 4 count is zero and no explicit Show override
    ''' applies.
    ''' </summary>
    Public ReadOnly Property Term4Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If Me.Term4Sessions = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term4Sessions_ToolTip As String
        Get
            Dim ActLabel = UserDefinedToolTip("Term4Sessions")
            If ActLabel = "" Then
                ActLabel = XperiosLanguage.GetLanguageString("Term4Sessions_ToolTip", "Enter Term 4 Sessions")
            End If
            Return ActLabel
        End Get
    End Property


    ''' <summary>
    ''' Term 5 session count; the setter marks the item and an attached parent collection modified
    ''' on every assignment.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Term5Sessions")>
    Public Property Term5Sessions As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Term5Sessions
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                Return LKProspectusItemViewModel.GetValue(Of Integer)("Term5Sessions")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Term5Sessions
                If ChangePropertyValue(ItemModel.Term5Sessions, value, "Term5Sessions") Then
                    RaisePropertyChanged("Term5Sessions")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Term5Sessions", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Term5Sessions_Label As String
        Get
            Dim ActLabel = ""
            If UserGetLabelDsc("Term5Sessions", ActLabel) = False Then
                ActLabel = XperiosLanguage.GetLanguageString("Term5Sessions", "Term 5 Sessions")
            End If
            Return ActLabel
        End Get
    End Property
    ''' <summary>
    ''' Zero hides the field in View mode; Hide or Show from user code takes precedence over that
    ''' rule.
    ''' </summary>
    Public ReadOnly Property Term5Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If Me.Term5Sessions = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term5Sessions_ToolTip As String
        Get
            Dim ActLabel = UserDefinedToolTip("Term5Sessions")
            If ActLabel = "" Then
                ActLabel = XperiosLanguage.GetLanguageString("Term5Sessions_ToolTip", "Enter Term 5 Sessions")
            End If
            Return ActLabel
        End Get
    End Property


    ''' <summary>
    ''' Term 6 session count, the last of the six per-term counters.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Term6Sessions")>
    Public Property Term6Sessions As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Term6Sessions
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                Return LKProspectusItemViewModel.GetValue(Of Integer)("Term6Sessions")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Term6Sessions
                If ChangePropertyValue(ItemModel.Term6Sessions, value, "Term6Sessions") Then
                    RaisePropertyChanged("Term6Sessions")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Term6Sessions", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Term6Sessions_Label As String
        Get
            Dim ActLabel = ""
            If UserGetLabelDsc("Term6Sessions", ActLabel) = False Then
                ActLabel = XperiosLanguage.GetLanguageString("Term6Sessions", "Term 6 Sessions")
            End If
            Return ActLabel
        End Get
    End Property
    ''' <summary>
    ''' Same three-level visibility as the other counts: user override, then View-mode zero check,
    ''' then visible by default.
    ''' </summary>
    Public ReadOnly Property Term6Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If Me.Term6Sessions = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term6Sessions_ToolTip As String
        Get
            Dim ActLabel = UserDefinedToolTip("Term6Sessions")
            If ActLabel = "" Then
                ActLabel = XperiosLanguage.GetLanguageString("Term6Sessions_ToolTip", "Enter Term 6 Sessions")
            End If
            Return ActLabel
        End Get
    End Property


    ''' <summary>
    ''' Integer bound to the ToSchoolYear column; when neither a model nor a lookup row is present
    ''' the getter yields 0.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ToSchoolYear")>
    Public Property ToSchoolYear As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ToSchoolYear
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                Return LKProspectusItemViewModel.GetValue(Of Integer)("ToSchoolYear")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ToSchoolYear
                If ChangePropertyValue(ItemModel.ToSchoolYear, value, "ToSchoolYear") Then
                    RaisePropertyChanged("ToSchoolYear")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ToSchoolYear", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ToSchoolYear_Label As String
        Get
            Dim ActLabel = ""
            If UserGetLabelDsc("ToSchoolYear", ActLabel) = False Then
                ActLabel = XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
            End If
            Return ActLabel
        End Get
    End Property
    Public ReadOnly Property ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A value of 0 is treated as empty here, so in View mode a zero
                            ' ToSchoolYear hides the field.
                            If Me.ToSchoolYear = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ToSchoolYear_ToolTip As String
        Get
            Dim ActLabel = UserDefinedToolTip("ToSchoolYear")
            If ActLabel = "" Then
                ActLabel = XperiosLanguage.GetLanguageString("ToSchoolYear_ToolTip", "Enter To School Year")
            End If
            Return ActLabel
        End Get
    End Property


    ''' <summary>
    ''' Unlike TeacherID and VenueID this is a non-nullable Guid, so there is no IsChecked toggle
    ''' and the field is never cleared to null through this class.
    ''' </summary>
    <VSEditor("tblProspectusItem", "VATCode")>
    Public Property VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VATCode
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                Return LKProspectusItemViewModel.GetValue(Of Guid)("VATCode")
            Else
                ' Returning Nothing from a Guid property yields the default Guid value, since Guid
                ' is a value type.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.VATCode
                ' The lookup wrapper VATCode_VATCodeLK is refreshed with the code; VATCode_Visible
                ' is not, because its result does not depend on the value.
                If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then
                    RaisePropertyChanged("VATCode")
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("VATCode", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VATCode_Label As String
        Get
            Dim ActLabel = ""
            If UserGetLabelDsc("VATCode", ActLabel) = False Then
                ActLabel = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return ActLabel
        End Get
    End Property
    ''' <summary>
    ''' Only the user override can hide this field; with Notspecified it is shown in every view
    ''' mode, whether or not a code is set.
    ''' </summary>
    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    ' Notspecified reaches this return regardless of ViewMode, so the field also
                    ' stays visible on read-only screens.
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property VATCode_ToolTip As String
        Get
            Dim ActLabel = UserDefinedToolTip("VATCode")
            If ActLabel = "" Then
                ActLabel = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            End If
            Return ActLabel
        End Get
    End Property


    ''' <summary>
    ''' Optional venue reference; like TeacherID, a loaded ItemModel with a null VenueID returns
    ''' null rather than falling through to the lookup.
    ''' </summary>
    <VSEditor("tblProspectusItem", "VenueID")>
    Public Property VenueID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.VenueID.HasValue Then
                    Return ItemModel.VenueID
                Else
                    Return Nothing
                End If
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                ' Lookup rows supply the nullable value by column name when no model is loaded.
                Return LKProspectusItemViewModel.GetValue(Of Guid?)("VenueID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' The setter follows the same sequence as TeacherID: capture the old value, change and
            ' notify, then mark the model, parent collection and item modified.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.VenueID
                If ChangePropertyValue(ItemModel.VenueID, value, "VenueID") Then
                    RaisePropertyChanged("VenueID")
                    ' VenueID_Visible is raised because in View mode it depends on whether a venue
                    ' is set.
                    RaisePropertyChanged("VenueID_Visible")
                    RaisePropertyChanged("VenueID_VenueIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("VenueID", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VenueID_Label As String
        Get
            Dim ActLabel = ""
            If UserGetLabelDsc("VenueID", ActLabel) = False Then
                ActLabel = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If
            Return ActLabel
        End Get
    End Property
    ''' <summary>
    ''' Checkbox for the optional venue; the checked state is read back from VenueID.HasValue each
    ''' time.
    ''' </summary>
    Public Property VenueID_IsChecked As Boolean
        Get
            Return VenueID.HasValue
        End Get
        Set(value As Boolean)
            Dim CurVal = VenueID.HasValue
            ' Only unchecking changes data here, by clearing VenueID through its setter; checking
            ' leaves VenueID as it is, so the getter keeps reporting whether a venue is actually
            ' set.
            If value = False Then
                VenueID = Nothing
            End If
            ' Notifications and the PropertyModified call run whether the box was checked or
            ' unchecked, with CurVal as the old state.
            RaisePropertyChanged("VenueID_IsChecked")
            RaisePropertyChanged("VenueID_Visible")
            PropertyModified("VenueID_IsChecked", CurVal, True)
        End Set
    End Property
    ''' <summary>
    ''' In View mode a missing venue hides the field; other modes keep it visible unless user code
    ''' returns Hide.
    ''' </summary>
    Public ReadOnly Property VenueID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If Not VenueID.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Tooltip falls back to the VenueID_ToolTip language key when no user text is defined.
    ''' </summary>
    Public ReadOnly Property VenueID_ToolTip As String
        Get
            Dim ActLabel = UserDefinedToolTip("VenueID")
            If ActLabel = "" Then
                ActLabel = XperiosLanguage.GetLanguageString("VenueID_ToolTip", "Enter Venue ID")
            End If
            Return ActLabel
        End Get
    End Property


    ''' <summary>
    ''' Child collection of language entries for this item; the Current property below reads and
    ''' writes through it, so it must be assigned before that property is used.
    ''' </summary>
    Public Property ProspectusItemLanguageViewModelCollection As ProspectusItemLanguageViewModelCollection
    Public Property CurrentProspectusItemLanguageViewModel As ProspectusItemLanguageViewModel
        Get
            ' Reading while the collection is Nothing raises a NullReferenceException, since the
            ' getter dereferences it without a check.
            Return ProspectusItemLanguageViewModelCollection.CurrentListViewModel
        End Get
        Set(value As ProspectusItemLanguageViewModel)
            ' The selection is stored on the collection itself, so any other binding to the same
            ' collection sees it; the empty property name means ChangePropertyValue raises nothing
            ' itself and the named event is raised here instead.
            If ChangePropertyValue(ProspectusItemLanguageViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged("CurrentProspectusItemLanguageViewModel")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Child collection of subject entries; the current subject selection lives on this collection.
    ''' </summary>
    Public Property ProspectusItemSubjectViewModelCollection As ProspectusItemSubjectViewModelCollection
    Public Property CurrentProspectusItemSubjectViewModel As ProspectusItemSubjectViewModel
        Get
            ' Delegates to the collection, so the current subject is whatever the collection
            ' currently holds, including Nothing.
            Return ProspectusItemSubjectViewModelCollection.CurrentListViewModel
        End Get
        Set(value As ProspectusItemSubjectViewModel)
            ' PropertyChanged for the current subject fires only when the selection actually
            ' changes.
            If ChangePropertyValue(ProspectusItemSubjectViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged("CurrentProspectusItemSubjectViewModel")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Typed view of the inherited LKViewModel, used by every getter above as the read fallback
    ''' when no ItemModel is loaded.
    ''' </summary>
    Public ReadOnly Property LKProspectusItemViewModel As LKProspectusItemViewModel
        Get
            ' CType leaves Nothing as Nothing, which lets the getters' IsNot Nothing checks fall
            ' through to defaults, but throws InvalidCastException if LKViewModel holds an
            ' unrelated type.
            Return CType(LKViewModel, LKProspectusItemViewModel)
        End Get
    End Property
    ''' <summary>
    ''' The item has no root of its own; it defers to whatever root its parent collection reports.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' A detached item with no parent collection reports no root instead of failing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

#End Region

End Class
