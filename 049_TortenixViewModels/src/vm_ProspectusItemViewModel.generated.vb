' Binds one prospectus item record to the UI. Each column gets a value property plus label,
' visibility and tooltip properties, and sometimes formatted text. Values are read from ItemModel,
' or from the lookup view model when no model is loaded. Writes go into ItemModel and flag the
' item, and its parent collection when attached, as modified. Two form keys and a teacher key
' resolve to lookup entries from the collection's lists or the item's own, and the referenced
' record's fields are republished read-only. GetItem loads the record through ProspectusItemProxy;
' Save writes it back and then sends a sync update or delete.
Imports Tortenix.Models
Imports System.Collections.ObjectModel
Imports Tortenix.Core
imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ServerProxy
Imports Tortenix.DataProxy
Partial Public Class ProspectusItemViewModel

    ''' <summary>
    ''' Backing field of ParentCollection. Many members branch on it. With a collection, lookup
    ''' lists and record-card context come from the collection. Without one, the item uses its own
    ''' lists and loads them in GetItem.
    ''' </summary>
    Private m_ParentCollection As ProspectusItemViewModelCollection
    ''' <summary>
    ''' Caches for the lookup entries behind the two form keys and the teacher key. The matching
    ''' *_LK getters reuse an entry while its ID still equals the key and search again otherwise.
    ''' The setters store whatever they receive, Nothing included.
    ''' </summary>
    Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
    Private m_InstrumentInformationForm_TortenixFormLK As LKTortenixFormViewModel
    Private m_TeacherID_TeacherLK As LKTeacherViewModel

#Region "Parent"

    ''' <summary>
    ''' A new collection is also copied into the base class's ParentListCollection, but only when
    ''' ChangePropertyValue reports a change. Assigning the same collection again neither notifies
    ''' nor touches the base.
    ''' </summary>
    Public Property ParentCollection As ProspectusItemViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As ProspectusItemViewModelCollection)
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Typed access to the base class's ItemModelBase. DirectCast throws if the base holds a model
    ''' of another type and passes Nothing through, which is why most getters below test ItemModel
    ''' before reading it.
    ''' </summary>
    Public Property ItemModel As ProspectusItemModel
        Get
            Return DirectCast(ItemModelBase, ProspectusItemModel)
        End Get
        Set(value As ProspectusItemModel)
            ItemModelBase = value
        End Set
    End Property

#End Region

#Region "ViewModel Properties"

    ''' <summary>
    ''' Record key. Like every column getter here, it reads from the first source available: a fixed
    ''' placeholder in design mode, then the loaded ItemModel, then the lookup view model. In the
    ''' lookup view model this key is read from the ID column, not a column named ProspectusItem.
    ''' With no source, Nothing yields the default Guid value.
    ''' </summary>
    <VSEditor("tblProspectusItem", "ProspectusItem")>
    Public Property ProspectusItem As Guid
        Get
            Dim c As Guid
            If Bootstrapper.isDesignMode Then
                c = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                c = ItemModel.ProspectusItem
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                c = LKProspectusItemViewModel.GetValue(Of Guid)("ID")
            Else
                c = Nothing
            End If
            Return c
        End Get
        Set(value As Guid)
            ' Setters need a loaded ItemModel. The old value is captured before the write so
            ' PropertyModified can receive it. Only the change notification depends on
            ' ChangePropertyValue's result. Marking the model, flagging an attached collection and
            ' setting Modified run on every call, even when the same value is written again.
            Dim c As Guid = ItemModel.ProspectusItem
            If ChangePropertyValue(ItemModel.ProspectusItem, value, "ProspectusItem") Then RaisePropertyChanged("ProspectusItem")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ProspectusItem", c, True)
        End Set
    End Property

    ''' <summary>
    ''' A caption from the UserGetLabelDsc hook wins when the hook returns True and fills c.
    ''' Otherwise GetTextString on EnsembleViewModel is asked for the column key, with the English
    ''' text as its fallback.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("ProspectusItem", c) Then c = EnsembleViewModel.GetTextString("ProspectusItem", "Prospectus Item")
            Return c
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_Visible As Boolean
        Get
            ' The visibility hook decides first: Hidden returns False and Visible returns True.
            ' Under UseDefault both branches return True, so the field shows in every view mode,
            ' view-only included. Any other answer hides it.
            Select Case UserCodeCheckVisibility("ProspectusItem")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ToolTip As String
        Get
            ' A tooltip from the hook wins. VB's = on strings treats Nothing as equal to "", so a
            ' hook that returns Nothing also gets the default text.
            Dim c As String = UserDefinedToolTip("ProspectusItem")
            If c = "" Then c = "Enter ProspectusItem"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Key of the owning prospectus. It is read and written like ProspectusItem, except that the
    ''' lookup view model keeps it under the column name Prospectus.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Prospectus")>
    Public Property Prospectus As Guid
        Get
            Dim c As Guid
            If Bootstrapper.isDesignMode Then
                c = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                c = ItemModel.Prospectus
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                c = LKProspectusItemViewModel.GetValue(Of Guid)("Prospectus")
            Else
                c = Nothing
            End If
            Return c
        End Get
        Set(value As Guid)
            Dim c As Guid = ItemModel.Prospectus
            If ChangePropertyValue(ItemModel.Prospectus, value, "Prospectus") Then RaisePropertyChanged("Prospectus")
            ItemModel.MarkAsModified()
            ' Only attached items push the modified flag up to the collection; a detached item
            ' records the change on itself alone.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Prospectus", c, True)
        End Set
    End Property

    Public ReadOnly Property Prospectus_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Prospectus", c) Then c = EnsembleViewModel.GetTextString("Prospectus", "Prospectus")
            Return c
        End Get
    End Property

    Public ReadOnly Property Prospectus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Prospectus")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' Both UseDefault branches return True, so the prospectus key stays visible in
                    ' view-only mode. The optional keys further down instead hide when empty.
                    If ViewMode = ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Prospectus_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("Prospectus")
            If c = "" Then c = "Enter Prospectus"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Text for the start option. A hook may format it. Otherwise the Select maps codes 1, 2 and 4
    ''' to fixed English phrases. Code 3, any other code and Nothing all fall to Case Else and give
    ''' an empty string. For example, StartDateOption = 2 gives "Start Next Half Term".
    ''' </summary>
    Public ReadOnly Property StartDateOption_Formatted As String
        Get
            Dim c As String = ""
            If Not UserGetFormattedValue("StartDateOption", c) Then
                Select Case StartDateOption
                    Case 1
                        c = "Start anytime"
                    Case 2
                        c = "Start Next Half Term"
                    Case 4
                        c = "Start Next Term"
                    Case Else
                        c = ""
                End Select
            End If
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Nullable byte code; only the codes listed in StartDateOption_Formatted have text. Design
    ''' mode returns 1, which formats as "Start anytime".
    ''' </summary>
    <VSEditor("tblProspectusItem", "StartDateOption")>
    Public Property StartDateOption As Byte?
        Get
            Dim c As Byte?
            If Bootstrapper.isDesignMode Then
                c = CByte(1)
            ElseIf ItemModel IsNot Nothing Then
                c = ItemModel.StartDateOption
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                c = LKProspectusItemViewModel.GetValue(Of Byte?)("StartDateOption")
            Else
                c = Nothing
            End If
            Return c
        End Get
        Set(value As Byte?)
            ' Writing Nothing is ignored entirely: no write, no notification and no modified
            ' flags, so the code cannot be cleared through this property. A real change also
            ' notifies StartDateOption_Formatted, which is derived from the code.
            If value.HasValue Then
                Dim c As Byte? = ItemModel.StartDateOption
                If ChangePropertyValue(ItemModel.StartDateOption, value.Value, "StartDateOption") Then
                    RaisePropertyChanged("StartDateOption")
                    RaisePropertyChanged("StartDateOption_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("StartDateOption", c, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDateOption_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("StartDateOption", c) Then c = EnsembleViewModel.GetTextString("StartDateOption", "Start Date Option")
            Return c
        End Get
    End Property

    Public ReadOnly Property StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateOption")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StartDateOption_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("StartDateOption")
            If c = "" Then c = "Define when students can start"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' The Select has only a Case Else, so without a hook the formatted text is empty whatever the
    ''' flag holds.
    ''' </summary>
    Public ReadOnly Property HireAvailable_Formatted As String
        Get
            Dim c As String = ""
            If Not UserGetFormattedValue("HireAvailable", c) Then
                Select Case HireAvailable
                    Case Else
                        c = ""
                End Select
            End If
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Nullable flag read through the same three sources as the other columns; design mode shows
    ''' False.
    ''' </summary>
    <VSEditor("tblProspectusItem", "HireAvailable")>
    Public Property HireAvailable As Boolean?
        Get
            Dim c As Boolean?
            If Bootstrapper.isDesignMode Then
                c = False
            ElseIf ItemModel IsNot Nothing Then
                c = ItemModel.HireAvailable
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                c = LKProspectusItemViewModel.GetValue(Of Boolean?)("HireAvailable")
            Else
                c = Nothing
            End If
            Return c
        End Get
        Set(value As Boolean?)
            ' As with StartDateOption, Nothing is ignored, so the flag can be switched between
            ' True and False but not cleared here. A change also refreshes
            ' HireAvailable_Formatted.
            If value.HasValue Then
                Dim c As Boolean? = ItemModel.HireAvailable
                If ChangePropertyValue(ItemModel.HireAvailable, value.Value, "HireAvailable") Then
                    RaisePropertyChanged("HireAvailable")
                    RaisePropertyChanged("HireAvailable_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("HireAvailable", c, True)
            End If
        End Set
    End Property

    Public ReadOnly Property HireAvailable_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("HireAvailable", c) Then c = EnsembleViewModel.GetTextString("HireAvailable", "Hire Available")
            Return c
        End Get
    End Property

    Public ReadOnly Property HireAvailable_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireAvailable")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HireAvailable_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("HireAvailable")
            If c = "" Then c = "Offer Hire option on booking"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Optional key of a linked form. The ItemModel branch copies the key only when it has a value,
    ''' so an empty key reads as Nothing.
    ''' </summary>
    <VSEditor("tblProspectusItem", "AdditionalInformationForm")>
    Public Property AdditionalInformationForm As Guid?
        Get
            Dim c As Guid?
            If Bootstrapper.isDesignMode Then
                c = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.AdditionalInformationForm.HasValue Then
                    c = ItemModel.AdditionalInformationForm
                Else
                    c = Nothing
                End If
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                c = LKProspectusItemViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
            Else
                c = Nothing
            End If
            Return c
        End Get
        Set(value As Guid?)
            ' Unlike the Byte and Boolean setters, this one accepts Nothing and so clears the
            ' link. AdditionalInformationForm_IsChecked relies on that when it is unticked.
            Dim c As Guid? = ItemModel.AdditionalInformationForm
            If ChangePropertyValue(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then RaisePropertyChanged("AdditionalInformationForm")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("AdditionalInformationForm", c, True)
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm", c) Then c = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Checkbox bound to whether a form is linked. It is True exactly when
    ''' AdditionalInformationForm has a value, so it follows every change of the key.
    ''' </summary>
    Public Property AdditionalInformationForm_IsChecked As Boolean
        Get
            Return AdditionalInformationForm.HasValue
        End Get
        Set(value As Boolean)
            Dim c As Boolean = AdditionalInformationForm.HasValue
            ' Unticking clears the key. Ticking assigns the first form in AvailableTortenixFormLK
            ' to the lookup property, whose setter writes that form's ID into the key. With no
            ' available forms a message is shown and the key stays empty, so the getter still
            ' reports False. The notification below then lets a bound checkbox fall back to
            ' unticked.
            If Not value Then
                AdditionalInformationForm = Nothing
            Else
                If AvailableTortenixFormLK.Count = 0 Then
                    DisplayMessage("Select " & AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                Else
                    AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
                    RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
            End If
            ' Visible is notified as well because its view-only rule depends on whether a form is
            ' linked. PropertyModified receives the checked state from before the change.
            RaisePropertyChanged("AdditionalInformationForm_IsChecked")
            RaisePropertyChanged("AdditionalInformationForm_Visible")
            PropertyModified("AdditionalInformationForm_IsChecked", c, True)
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' In view-only mode the field hides when no form is linked; outside view-only
                    ' mode UseDefault always shows it.
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If Not AdditionalInformationForm.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("AdditionalInformationForm")
            If c = "" Then c = "Enter AdditionalInformationForm"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Second optional form key. It is stored, checked and resolved exactly like
    ''' AdditionalInformationForm and uses the same form list, but keeps its own cached entry.
    ''' </summary>
    <VSEditor("tblProspectusItem", "InstrumentInformationForm")>
    Public Property InstrumentInformationForm As Guid?
        Get
            Dim c As Guid?
            If Bootstrapper.isDesignMode Then
                c = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.InstrumentInformationForm.HasValue Then
                    c = ItemModel.InstrumentInformationForm
                Else
                    c = Nothing
                End If
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                c = LKProspectusItemViewModel.GetValue(Of Guid?)("InstrumentInformationForm")
            Else
                c = Nothing
            End If
            Return c
        End Get
        Set(value As Guid?)
            Dim c As Guid? = ItemModel.InstrumentInformationForm
            If ChangePropertyValue(ItemModel.InstrumentInformationForm, value, "InstrumentInformationForm") Then RaisePropertyChanged("InstrumentInformationForm")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("InstrumentInformationForm", c, True)
        End Set
    End Property

    Public ReadOnly Property InstrumentInformationForm_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("InstrumentInformationForm", c) Then c = EnsembleViewModel.GetTextString("InstrumentInformationForm", "Instrument Information Form")
            Return c
        End Get
    End Property

    Public Property InstrumentInformationForm_IsChecked As Boolean
        Get
            Return InstrumentInformationForm.HasValue
        End Get
        Set(value As Boolean)
            Dim c As Boolean = InstrumentInformationForm.HasValue
            If Not value Then
                InstrumentInformationForm = Nothing
            Else
                ' Ticking takes entry 0 of the same filtered list that
                ' AdditionalInformationForm_IsChecked uses. So when both boxes are ticked from
                ' empty, both keys start out linked to the same form.
                If AvailableTortenixFormLK.Count = 0 Then
                    DisplayMessage("Select " & InstrumentInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                Else
                    InstrumentInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
                    RaisePropertyChanged("InstrumentInformationForm_TortenixFormLK")
                End If
            End If
            RaisePropertyChanged("InstrumentInformationForm_IsChecked")
            RaisePropertyChanged("InstrumentInformationForm_Visible")
            PropertyModified("InstrumentInformationForm_IsChecked", c, True)
        End Set
    End Property

    Public ReadOnly Property InstrumentInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InstrumentInformationForm")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If Not InstrumentInformationForm.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InstrumentInformationForm_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("InstrumentInformationForm")
            If c = "" Then c = "Enter InstrumentInformationForm"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Only a Case Else exists, so without a hook this text is always empty.
    ''' </summary>
    Public ReadOnly Property RequestCurrentLevel_Formatted As String
        Get
            Dim c As String = ""
            If Not UserGetFormattedValue("RequestCurrentLevel", c) Then
                Select Case RequestCurrentLevel
                    Case Else
                        c = ""
                End Select
            End If
            Return c
        End Get
    End Property

    <VSEditor("tblProspectusItem", "RequestCurrentLevel")>
    Public Property RequestCurrentLevel As Boolean?
        Get
            Dim c As Boolean?
            If Bootstrapper.isDesignMode Then
                c = False
            ElseIf ItemModel IsNot Nothing Then
                c = ItemModel.RequestCurrentLevel
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                c = LKProspectusItemViewModel.GetValue(Of Boolean?)("RequestCurrentLevel")
            Else
                c = Nothing
            End If
            Return c
        End Get
        Set(value As Boolean?)
            ' Nothing is ignored here too; the flag can only be switched between True and False
            ' through this setter.
            If value.HasValue Then
                Dim c As Boolean? = ItemModel.RequestCurrentLevel
                If ChangePropertyValue(ItemModel.RequestCurrentLevel, value.Value, "RequestCurrentLevel") Then
                    RaisePropertyChanged("RequestCurrentLevel")
                    RaisePropertyChanged("RequestCurrentLevel_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("RequestCurrentLevel", c, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestCurrentLevel_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("RequestCurrentLevel", c) Then c = EnsembleViewModel.GetTextString("RequestCurrentLevel", "Request Current Level")
            Return c
        End Get
    End Property

    Public ReadOnly Property RequestCurrentLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestCurrentLevel")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestCurrentLevel_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("RequestCurrentLevel")
            If c = "" Then c = "Request current ability level"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Optional key of the teacher for this item. It is read, cleared and checked like the form
    ''' keys and resolved through TeacherID_TeacherLK.
    ''' </summary>
    <VSEditor("tblProspectusItem", "TeacherID")>
    Public Property TeacherID As Guid?
        Get
            Dim c As Guid?
            If Bootstrapper.isDesignMode Then
                c = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.TeacherID.HasValue Then
                    c = ItemModel.TeacherID
                Else
                    c = Nothing
                End If
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                c = LKProspectusItemViewModel.GetValue(Of Guid?)("TeacherID")
            Else
                c = Nothing
            End If
            Return c
        End Get
        Set(value As Guid?)
            Dim c As Guid? = ItemModel.TeacherID
            If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then RaisePropertyChanged("TeacherID")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TeacherID", c, True)
        End Set
    End Property

    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID", c) Then c = EnsembleViewModel.GetTextString("TeacherID", "Teacher ID")
            Return c
        End Get
    End Property

    Public Property TeacherID_IsChecked As Boolean
        Get
            Return TeacherID.HasValue
        End Get
        Set(value As Boolean)
            Dim c As Boolean = TeacherID.HasValue
            If Not value Then
                TeacherID = Nothing
            Else
                ' Ticking links the first non-archived teacher from AvailableTeacherLK. With none
                ' available a message is shown and the key stays empty, so the checkbox reads
                ' False again once the notification below is handled.
                If AvailableTeacherLK.Count = 0 Then
                    DisplayMessage("Select " & TeacherID_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
                Else
                    TeacherID_TeacherLK = AvailableTeacherLK(0)
                    RaisePropertyChanged("TeacherID_TeacherLK")
                End If
            End If
            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            PropertyModified("TeacherID_IsChecked", c, True)
        End Set
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' View-only mode hides the teacher key when no teacher is linked.
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If Not TeacherID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("TeacherID")
            If c = "" Then c = "Enter TeacherID"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable flag: with no source the getter returns False rather than Nothing. The setter,
    ''' like the others, needs a loaded ItemModel.
    ''' </summary>
    <VSEditor("tblProspectusItem", "Archive")>
    Public Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Archive
            ElseIf LKProspectusItemViewModel IsNot Nothing Then
                Return LKProspectusItemViewModel.GetValue(Of Boolean)("Archive")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            Dim c As Boolean = ItemModel.Archive
            If ChangePropertyValue(ItemModel.Archive, value, "Archive") Then RaisePropertyChanged("Archive")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Archive", c, True)
        End Set
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Archive", c) Then c = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return c
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Archive_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("Archive")
            If c = "" Then c = "Enter Archive"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' The width hook wins when it returns a positive number; zero or a negative value falls back
    ''' to 800. On the winning path the hook is called twice, so it has to return the same value
    ''' both times. For example, 0 gives 800 and 950 gives 950.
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
    ''' Same rule as FormWidth: a positive hook value wins, otherwise 470.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 470
            End If
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKProspectusItemViewModel)

    ''' <summary>
    ''' Typed view of the base LKViewModel, which InitLookupViewModel fills. The column getters use
    ''' it only when ItemModel is Nothing, and DirectCast throws if another lookup type was stored.
    ''' </summary>
    Public ReadOnly Property LKProspectusItemViewModel As LKProspectusItemViewModel
        Get
            Return DirectCast(LKViewModel, LKProspectusItemViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Both context properties pass through from the parent collection and are Nothing for an item
    ''' without one. The *_LK getters test the record card's exact type to detect that the item is
    ''' shown under a form or teacher record.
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

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

#End Region

#Region "LinkedTables"
    ''' <summary>
    ''' No linked tables are loaded for this record. GetItem still calls this after assigning a
    ''' fetched model and before AfterGetItem.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub

#End Region

    ''' <summary>
    ''' Installs an empty lookup view model around a new lookup model. The column getters read it by
    ''' column name through GetValue whenever ItemModel is Nothing.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim c As New LKProspectusItemViewModel
        c.LKProspectusItemModel = New LKProspectusItemModel
        LKViewModel = c
    End Sub

#Region "Code Generated Properties"

    Private m_ProspectusLK As List(Of LKProspectusViewModel)
    Public Property ProspectusLK() As List(Of LKProspectusViewModel)
        Get
            ' Only a standalone item holds a prospectus list. With a parent collection this getter
            ' throws, whereas TortenixFormLK and TeacherLK forward to the collection's lists.
            ' Assigning a different list raises a notification for Prospectus.
            If ParentCollection IsNot Nothing Then Throw New Exception("You cannot refer to ProspectusLK When using this model with a parent collection")
            Return m_ProspectusLK
        End Get
        Set(value As List(Of LKProspectusViewModel))
            If Me.ChangePropertyValue(m_ProspectusLK, value, "") Then
                RaisePropertyChanged(NameOf(Prospectus))
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableProspectusLK As List(Of LKProspectusViewModel)
        Get
            ' A list from GetAvailableLK takes precedence. Otherwise the item's own list, minus
            ' archived entries, is copied into a new List, and Nothing is returned when neither
            ' exists. For an item with a parent collection, that fallback goes through the
            ' ProspectusLK getter, which throws.
            Dim c = GetAvailableLK(Of LKProspectusViewModel)()
            If c IsNot Nothing Then
                Return c.ToList
            ElseIf ProspectusLK IsNot Nothing Then
                Return ProspectusLK.Where(Function(x) Not x.Archive).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
    ''' <summary>
    ''' Items in a collection share the collection's form list; the private field is returned only
    ''' for a standalone item. The setter always writes the private field, so assigning it on a
    ''' parented item does not change what the getter returns. A change raises a notification named
    ''' TortenixForm.
    ''' </summary>
    Public Property TortenixFormLK() As List(Of LKTortenixFormViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.TortenixFormLK
            Else
                Return m_TortenixFormLK
            End If
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            If Me.ChangePropertyValue(m_TortenixFormLK, value, "") Then
                RaisePropertyChanged("TortenixForm")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            ' Same precedence as AvailableProspectusLK, but the fallback reads the collection's
            ' list for parented items. The _IsChecked setters count this list and take its entry
            ' 0, so its order decides which form is picked.
            Dim c = GetAvailableLK(Of LKTortenixFormViewModel)()
            If c IsNot Nothing Then
                Return c.ToList
            ElseIf TortenixFormLK IsNot Nothing Then
                Return TortenixFormLK.Where(Function(x) Not x.Archive).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private m_TeacherLK As List(Of LKTeacherViewModel)
    Public Property TeacherLK() As List(Of LKTeacherViewModel)
        Get
            ' Teacher list, shared with the parent collection in the same way as TortenixFormLK.
            ' Writes always go to the private field, and a change raises a notification named
            ' Teacher.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.TeacherLK
            Else
                Return m_TeacherLK
            End If
        End Get
        Set(value As List(Of LKTeacherViewModel))
            If Me.ChangePropertyValue(m_TeacherLK, value, "") Then
                RaisePropertyChanged("Teacher")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            ' Filtered teacher list with the same precedence as the form list. TeacherID_IsChecked
            ' picks its entry 0.
            Dim c = GetAvailableLK(Of LKTeacherViewModel)()
            If c IsNot Nothing Then
                Return c.ToList
            ElseIf TeacherLK IsNot Nothing Then
                Return TeacherLK.Where(Function(x) Not x.Archive).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "AdditionalInformationForm Lookup"

    ''' <summary>
    ''' Resolves the linked form's lookup entry and returns Nothing while no form key is set. Under
    ''' a form record card the card's own entry is returned. Otherwise it is Nothing when the
    ''' relevant list is missing: the collection's list for a parented item, the item's own list for
    ''' a standalone one. In every other case the cached entry or a list search supplies it.
    ''' </summary>
    Public Property AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            If AdditionalInformationForm.HasValue Then
                ' GetType Is GetType compares exact runtime types, so only a record card of
                ' exactly TortenixFormViewModel matches. Its own lookup entry is returned without
                ' comparing its ID to the key.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(TortenixFormViewModel) Then
                    Return DirectCast(ParentCollection.ParentRecordCardViewModel, TortenixFormViewModel).LKTortenixFormViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso TortenixFormLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cache is reused while its ID equals the key, so the many reads by the
                    ' flattened properties below skip the search. After the key changes, the loop
                    ' scans the list in order and caches the first entry with that ID. For
                    ' example, a cache with ID A and key A returns at once; changing the key to B
                    ' starts a scan for B.
                    If m_AdditionalInformationForm_TortenixFormLK Is Nothing OrElse m_AdditionalInformationForm_TortenixFormLK.ID <> AdditionalInformationForm Then
                        If ParentCollection IsNot Nothing Then
                            For Each item As LKTortenixFormViewModel In ParentCollection.TortenixFormLK
                                If item.ID = AdditionalInformationForm Then
                                    m_AdditionalInformationForm_TortenixFormLK = item
                                    Exit For
                                End If
                            Next
                        Else
                            For Each item As LKTortenixFormViewModel In TortenixFormLK
                                If item.ID = AdditionalInformationForm Then
                                    m_AdditionalInformationForm_TortenixFormLK = item
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_AdditionalInformationForm_TortenixFormLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKTortenixFormViewModel)
            ' The entry is cached before anything else. The key is written only when the entry is
            ' non-null and differs from the current key. Comparing an empty key with <> gives
            ' Nothing, so the Is Nothing clause is what lets the first selection write the key.
            ' Assigning Nothing only clears the cache and leaves the key unchanged.
            m_AdditionalInformationForm_TortenixFormLK = value
            If m_AdditionalInformationForm_TortenixFormLK IsNot Nothing AndAlso (AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID Or AdditionalInformationForm Is Nothing) Then
                AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
                ' The key's setter has already flagged the model, the item and an attached
                ' collection. This adds the collection flag when attached, or the item's own flag
                ' otherwise.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Design mode shows a placeholder; otherwise ?. yields Nothing when no form resolves.
    ''' LoadLookups raises a notification for this name after loading the form list.
    ''' </summary>
    Public ReadOnly Property AdditionalInformationForm_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return AdditionalInformationForm_TortenixFormLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read-only copy of the linked form's description; Nothing when no form resolves.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(TortenixFormDsc Value)"
            Else
                Return AdditionalInformationForm_TortenixFormLK?.TortenixFormDsc
            End If
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
        Get
            Dim c As String = ""
            ' The hook is asked with the prefixed name, but the text lookup uses the bare column
            ' key. Both form lookups therefore show the same caption unless a hook tells them
            ' apart.
            If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", c) Then c = EnsembleViewModel.GetTextString("TortenixFormDsc", "Tortenix Form")
            Return c
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        ' Because VB compares Nothing equal to "", view-only mode hides the
                        ' description both when it is empty and when no form resolves.
                        If AdditionalInformationForm_TortenixFormDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Style text of the linked form, copied the same way as the description; Nothing when no form
    ''' resolves.
    ''' </summary>
    <VSEditor("tblTortenixForm", "TortenixFormCSS", MaxLength:=10000)>
    Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(TortenixFormCSS Value)"
            Else
                Return AdditionalInformationForm_TortenixFormLK?.TortenixFormCSS
            End If
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormCSS", c) Then c = EnsembleViewModel.GetTextString("TortenixFormCSS", "Tortenix Form CSS")
            Return c
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormCSS")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        ' View-only hides the style text when it is empty or no form resolves, by
                        ' the same Nothing-equals-empty rule.
                        If AdditionalInformationForm_TortenixFormCSS = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTortenixForm", "Archive")>
    Public ReadOnly Property AdditionalInformationForm_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' If(…, False) turns an unresolved form into False, so a missing form reads as not
                ' archived.
                Return If(AdditionalInformationForm_TortenixFormLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("AdditionalInformationForm_Archive", c) Then c = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return c
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdditionalInformationForm_Archive")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' Unlike the description and style fields, the archive flag stays visible in
                    ' view-only mode even when no form is linked.
                    If ViewMode = ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "InstrumentInformationForm Lookup"

    ''' <summary>
    ''' Same resolution as AdditionalInformationForm_TortenixFormLK, but keyed on
    ''' InstrumentInformationForm with its own cache. Under a form record card both form keys
    ''' resolve to that card's entry, whatever their values.
    ''' </summary>
    Public Property InstrumentInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            If InstrumentInformationForm.HasValue Then
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(TortenixFormViewModel) Then
                    Return DirectCast(ParentCollection.ParentRecordCardViewModel, TortenixFormViewModel).LKTortenixFormViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso TortenixFormLK Is Nothing Then
                    Return Nothing
                Else
                    ' Reuses the cached entry while its ID matches; otherwise it searches the
                    ' collection's list or the item's own list and caches the first match.
                    If m_InstrumentInformationForm_TortenixFormLK Is Nothing OrElse m_InstrumentInformationForm_TortenixFormLK.ID <> InstrumentInformationForm Then
                        If ParentCollection IsNot Nothing Then
                            For Each item As LKTortenixFormViewModel In ParentCollection.TortenixFormLK
                                If item.ID = InstrumentInformationForm Then
                                    m_InstrumentInformationForm_TortenixFormLK = item
                                    Exit For
                                End If
                            Next
                        Else
                            For Each item As LKTortenixFormViewModel In TortenixFormLK
                                If item.ID = InstrumentInformationForm Then
                                    m_InstrumentInformationForm_TortenixFormLK = item
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_InstrumentInformationForm_TortenixFormLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKTortenixFormViewModel)
            m_InstrumentInformationForm_TortenixFormLK = value
            ' As in the other lookup setters, the Is Nothing clause is needed because comparing an
            ' empty key with <> gives Nothing rather than True.
            If m_InstrumentInformationForm_TortenixFormLK IsNot Nothing AndAlso (InstrumentInformationForm <> m_InstrumentInformationForm_TortenixFormLK.ID Or InstrumentInformationForm Is Nothing) Then
                InstrumentInformationForm = m_InstrumentInformationForm_TortenixFormLK.ID
                ' An attached item flags its collection, and a detached one flags itself, in
                ' addition to what the key's setter already did.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property InstrumentInformationForm_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' LoadLookups notifies this name once the form list is loaded, so the display name
                ' refreshes after lookups arrive.
                Return InstrumentInformationForm_TortenixFormLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
    Public ReadOnly Property InstrumentInformationForm_TortenixFormDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(TortenixFormDsc Value)"
            Else
                Return InstrumentInformationForm_TortenixFormLK?.TortenixFormDsc
            End If
        End Get
    End Property

    Public ReadOnly Property InstrumentInformationForm_TortenixFormDsc_Label As String
        Get
            Dim c As String = ""
            ' Same caption key as the other form's description; only the hook name differs.
            If Not UserGetLabelDsc("InstrumentInformationForm_TortenixFormDsc", c) Then c = EnsembleViewModel.GetTextString("TortenixFormDsc", "Tortenix Form")
            Return c
        End Get
    End Property

    Public ReadOnly Property InstrumentInformationForm_TortenixFormDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InstrumentInformationForm_TortenixFormDsc")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        ' View-only hides an empty or unresolved description, with Nothing
                        ' counting as "".
                        If InstrumentInformationForm_TortenixFormDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTortenixForm", "TortenixFormCSS", MaxLength:=10000)>
    Public ReadOnly Property InstrumentInformationForm_TortenixFormCSS As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(TortenixFormCSS Value)"
            Else
                Return InstrumentInformationForm_TortenixFormLK?.TortenixFormCSS
            End If
        End Get
    End Property

    Public ReadOnly Property InstrumentInformationForm_TortenixFormCSS_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("InstrumentInformationForm_TortenixFormCSS", c) Then c = EnsembleViewModel.GetTextString("TortenixFormCSS", "Tortenix Form CSS")
            Return c
        End Get
    End Property

    Public ReadOnly Property InstrumentInformationForm_TortenixFormCSS_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InstrumentInformationForm_TortenixFormCSS")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        ' Empty or unresolved style text is hidden in view-only mode.
                        If InstrumentInformationForm_TortenixFormCSS = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTortenixForm", "Archive")>
    Public ReadOnly Property InstrumentInformationForm_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' An unresolved form reads as not archived.
                Return If(InstrumentInformationForm_TortenixFormLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property InstrumentInformationForm_Archive_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("InstrumentInformationForm_Archive", c) Then c = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return c
        End Get
    End Property

    Public ReadOnly Property InstrumentInformationForm_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InstrumentInformationForm_Archive")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' The archive flag stays visible in view-only mode whether or not a form is
                    ' linked.
                    If ViewMode = ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "TeacherID Lookup"

    ''' <summary>
    ''' Resolves the linked teacher's lookup entry with the same steps as the form lookups: Nothing
    ''' without a key, the record card's own entry under a teacher card, Nothing when the relevant
    ''' list is missing, and otherwise the cached entry or a list search.
    ''' </summary>
    Public Property TeacherID_TeacherLK As LKTeacherViewModel
        Get
            If TeacherID.HasValue Then
                ' Only a record card of exactly TeacherViewModel short-circuits; a subclass fails
                ' the GetType Is GetType test and goes through the list search instead.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(TeacherViewModel) Then
                    Return DirectCast(ParentCollection.ParentRecordCardViewModel, TeacherViewModel).LKTeacherViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.TeacherLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cache is reused while its ID equals TeacherID. After the key changes,
                    ' the first teacher with the new ID is cached.
                    If m_TeacherID_TeacherLK Is Nothing OrElse m_TeacherID_TeacherLK.ID <> TeacherID Then
                        If ParentCollection IsNot Nothing Then
                            For Each item As LKTeacherViewModel In ParentCollection.TeacherLK
                                If item.ID = TeacherID Then
                                    m_TeacherID_TeacherLK = item
                                    Exit For
                                End If
                            Next
                        Else
                            For Each item As LKTeacherViewModel In TeacherLK
                                If item.ID = TeacherID Then
                                    m_TeacherID_TeacherLK = item
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_TeacherID_TeacherLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKTeacherViewModel)
            m_TeacherID_TeacherLK = value
            ' The Is Nothing clause lets the first selection write the key even though comparing
            ' an empty key with <> gives Nothing. Assigning Nothing clears only the cache.
            If m_TeacherID_TeacherLK IsNot Nothing AndAlso (TeacherID <> m_TeacherID_TeacherLK.ID Or TeacherID Is Nothing) Then
                TeacherID = m_TeacherID_TeacherLK.ID
                ' An attached item flags its collection; a detached one flags itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' LoadLookups notifies this name after the teacher list loads. Without a resolved teacher the
    ''' value is Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return TeacherID_TeacherLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' First of the read-only teacher fields. Each one resolves TeacherID_TeacherLK again, which is
    ''' a direct return while the cached entry still matches the key, and each is Nothing when no
    ''' teacher resolves. The attribute names tblContact for name and contact fields and tblTeacher
    ''' for employment fields.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                Return TeacherID_TeacherLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_LastName_Label As String
        Get
            Dim c As String = ""
            ' The hook gets the prefixed name while the text lookup uses the bare column key.
            If Not UserGetLabelDsc("TeacherID_LastName", c) Then c = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LastName")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        ' Nothing counts as "", so view-only hides the last name both when it is
                        ' blank and when no teacher resolves.
                        If TeacherID_LastName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date copied from the teacher entry; design mode returns a fixed placeholder date.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property TeacherID_DateStarted As Date?
        Get
            Dim c As Date?
            If Bootstrapper.isDesignMode Then
                c = CDate("01-Jan-2000")
            Else
                c = TeacherID_TeacherLK?.DateStarted
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DateStarted_Formatted As String
        Get
            Dim c As String = ""
            If Not UserGetFormattedValue("TeacherID_DateStarted", c) Then
                ' Without a hook, a date is written with the dd-MMM-yy pattern under the current
                ' UI culture: two-digit day, that culture's abbreviated month name and two-digit
                ' year, joined by hyphens. No date gives an empty string.
                If TeacherID_DateStarted.HasValue Then c = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateStarted)
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DateStarted_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_DateStarted", c) Then c = EnsembleViewModel.GetTextString("DateStarted", "Date Started")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DateStarted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DateStarted")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        ' View-only hides the field when no date is present, including when no
                        ' teacher resolves.
                        If Not TeacherID_DateStarted.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Finish date, with the same sources, placeholder and formatting as DateStarted.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property TeacherID_DateFinished As Date?
        Get
            Dim c As Date?
            If Bootstrapper.isDesignMode Then
                c = CDate("01-Jan-2000")
            Else
                c = TeacherID_TeacherLK?.DateFinished
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DateFinished_Formatted As String
        Get
            Dim c As String = ""
            If Not UserGetFormattedValue("TeacherID_DateFinished", c) Then
                ' Same dd-MMM-yy, UI-culture formatting as DateStarted_Formatted; empty when there
                ' is no date.
                If TeacherID_DateFinished.HasValue Then c = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateFinished)
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DateFinished_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_DateFinished", c) Then c = EnsembleViewModel.GetTextString("DateFinished", "Date Finished")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DateFinished_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DateFinished")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If Not TeacherID_DateFinished.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Payroll reference string; Nothing without a teacher and hidden in view-only mode when empty.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property TeacherID_PayReference As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PayReference Value)"
            Else
                Return TeacherID_TeacherLK?.PayReference
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_PayReference_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_PayReference", c) Then c = EnsembleViewModel.GetTextString("PayReference", "Pay Reference")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_PayReference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PayReference")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_PayReference = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "ContractBasis")>
    Public ReadOnly Property TeacherID_ContractBasis As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 0
            Else
                ' An unresolved teacher reads as 0, the same value as a teacher whose basis is 0.
                Return If(TeacherID_TeacherLK?.ContractBasis, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_ContractBasis_Formatted As String
        Get
            Dim c As String = ""
            If Not UserGetFormattedValue("TeacherID_ContractBasis", c) Then
                ' Codes 0, 1 and 2 map to fixed phrases; anything else is empty. For example, 2
                ' gives "Sub Contract". Because an unresolved teacher reads as 0, it formats as
                ' "Claims" unless a hook answers.
                Select Case TeacherID_ContractBasis
                    Case 0
                        c = "Claims"
                    Case 1
                        c = "Contract"
                    Case 2
                        c = "Sub Contract"
                    Case Else
                        c = ""
                End Select
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_ContractBasis_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_ContractBasis", c) Then c = EnsembleViewModel.GetTextString("ContractBasis", "Contract Basis")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_ContractBasis_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_ContractBasis")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        ' View-only hides the field when the basis is 0, which covers both a
                        ' missing teacher and a teacher on basis 0 ("Claims").
                        If TeacherID_ContractBasis = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property TeacherID_QualifiedTeacher As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing teacher reads as False.
                Return If(TeacherID_TeacherLK?.QualifiedTeacher, False)
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_QualifiedTeacher_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_QualifiedTeacher", c) Then c = EnsembleViewModel.GetTextString("QualifiedTeacher", "Qualified Teacher")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_QualifiedTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_QualifiedTeacher")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' Boolean fields have no empty state to test, so they stay visible in
                    ' view-only mode.
                    If ViewMode = ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property TeacherID_DfEENo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DfEENo Value)"
            Else
                ' Copied string; Nothing without a teacher.
                Return TeacherID_TeacherLK?.DfEENo
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DfEENo_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_DfEENo", c) Then c = EnsembleViewModel.GetTextString("DfEENo", "Df EENo")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DfEENo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DfEENo")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        ' View-only hides this string when it is empty or no teacher resolves.
                        If TeacherID_DfEENo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' TravelBase and the four pay codes below follow the same string pattern: copied from the
    ''' entry, Nothing when unresolved, hidden in view-only mode when empty.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property TeacherID_TravelBase As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(TravelBase Value)"
            Else
                Return TeacherID_TeacherLK?.TravelBase
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_TravelBase_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_TravelBase", c) Then c = EnsembleViewModel.GetTextString("TravelBase", "Travel Base")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_TravelBase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_TravelBase")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_TravelBase = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "StdPayCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_StdPayCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(StdPayCode Value)"
            Else
                ' Standard pay code, copied from the teacher entry.
                Return TeacherID_TeacherLK?.StdPayCode
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_StdPayCode_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_StdPayCode", c) Then c = EnsembleViewModel.GetTextString("StdPayCode", "Std Pay Code")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_StdPayCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_StdPayCode")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_StdPayCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "BackPayCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_BackPayCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(BackPayCode Value)"
            Else
                ' Back pay code, copied from the teacher entry.
                Return TeacherID_TeacherLK?.BackPayCode
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_BackPayCode_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_BackPayCode", c) Then c = EnsembleViewModel.GetTextString("BackPayCode", "Back Pay Code")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_BackPayCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_BackPayCode")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_BackPayCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "SickPayCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_SickPayCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SickPayCode Value)"
            Else
                ' Sick pay code, copied from the teacher entry.
                Return TeacherID_TeacherLK?.SickPayCode
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_SickPayCode_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_SickPayCode", c) Then c = EnsembleViewModel.GetTextString("SickPayCode", "Sick Pay Code")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_SickPayCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_SickPayCode")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_SickPayCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "ExpensesCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_ExpensesCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ExpensesCode Value)"
            Else
                ' Expenses code, copied from the teacher entry.
                Return TeacherID_TeacherLK?.ExpensesCode
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_ExpensesCode_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_ExpensesCode", c) Then c = EnsembleViewModel.GetTextString("ExpensesCode", "Expenses Code")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_ExpensesCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_ExpensesCode")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_ExpensesCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Area and the other Guid? fields below are keys of further records, copied raw from the
    ''' teacher entry; nothing here resolves them to names. View-only hides them when they are
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property TeacherID_Area As Guid?
        Get
            Dim c As Guid?
            If Bootstrapper.isDesignMode Then
                c = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                c = TeacherID_TeacherLK?.Area
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_Area_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_Area", c) Then c = EnsembleViewModel.GetTextString("Area", "Area")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Area")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If Not TeacherID_Area.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property TeacherID_Faculty As Guid?
        Get
            Dim c As Guid?
            If Bootstrapper.isDesignMode Then
                c = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Faculty key, copied raw; Nothing without a teacher.
                c = TeacherID_TeacherLK?.Faculty
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_Faculty_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_Faculty", c) Then c = EnsembleViewModel.GetTextString("Faculty", "Faculty")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_Faculty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Faculty")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If Not TeacherID_Faculty.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "TeacherContract")>
    Public ReadOnly Property TeacherID_TeacherContract As Guid?
        Get
            Dim c As Guid?
            If Bootstrapper.isDesignMode Then
                c = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Contract key, copied raw; Nothing without a teacher.
                c = TeacherID_TeacherLK?.TeacherContract
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_TeacherContract_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_TeacherContract", c) Then c = EnsembleViewModel.GetTextString("TeacherContract", "Teacher Contract")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_TeacherContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_TeacherContract")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If Not TeacherID_TeacherContract.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property TeacherID_LineManager As Guid?
        Get
            Dim c As Guid?
            If Bootstrapper.isDesignMode Then
                c = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Line manager key, copied raw; Nothing without a teacher.
                c = TeacherID_TeacherLK?.LineManager
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_LineManager_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_LineManager", c) Then c = EnsembleViewModel.GetTextString("LineManager", "Line Manager")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_LineManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LineManager")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If Not TeacherID_LineManager.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VisionModerator, VisionAdministrator and the licence flags further down read False for an
    ''' unresolved teacher and stay visible under UseDefault.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property TeacherID_VisionModerator As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(TeacherID_TeacherLK?.VisionModerator, False)
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionModerator_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_VisionModerator", c) Then c = EnsembleViewModel.GetTextString("VisionModerator", "Vision Moderator")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionModerator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_VisionModerator")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property TeacherID_VisionAdministrator As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing teacher reads as False.
                Return If(TeacherID_TeacherLK?.VisionAdministrator, False)
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionAdministrator_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_VisionAdministrator", c) Then c = EnsembleViewModel.GetTextString("VisionAdministrator", "Vision Administrator")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionAdministrator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_VisionAdministrator")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The DBS dates share DateStarted's design-mode placeholder, its dd-MMM-yy UI-culture
    ''' formatting and its view-only hiding when absent.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property TeacherID_DBSCheck As Date?
        Get
            Dim c As Date?
            If Bootstrapper.isDesignMode Then
                c = CDate("01-Jan-2000")
            Else
                c = TeacherID_TeacherLK?.DBSCheck
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheck_Formatted As String
        Get
            Dim c As String = ""
            If Not UserGetFormattedValue("TeacherID_DBSCheck", c) Then
                ' Formatted only when a date exists; otherwise the text stays empty.
                If TeacherID_DBSCheck.HasValue Then c = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheck)
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheck_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSCheck", c) Then c = EnsembleViewModel.GetTextString("DBSCheck", "DBSCheck")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheck_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheck")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If Not TeacherID_DBSCheck.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property TeacherID_DBSCheckSubmit As Date?
        Get
            Dim c As Date?
            If Bootstrapper.isDesignMode Then
                c = CDate("01-Jan-2000")
            Else
                ' Submission date, copied from the teacher entry.
                c = TeacherID_TeacherLK?.DBSCheckSubmit
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted As String
        Get
            Dim c As String = ""
            If Not UserGetFormattedValue("TeacherID_DBSCheckSubmit", c) Then
                If TeacherID_DBSCheckSubmit.HasValue Then c = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheckSubmit)
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSCheckSubmit", c) Then c = EnsembleViewModel.GetTextString("DBSCheckSubmit", "DBSCheck Submit")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckSubmit")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If Not TeacherID_DBSCheckSubmit.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reference string, hidden in view-only mode when empty or unresolved.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property TeacherID_DBSCheckRef As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DBSCheckRef Value)"
            Else
                Return TeacherID_TeacherLK?.DBSCheckRef
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckRef_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSCheckRef", c) Then c = EnsembleViewModel.GetTextString("DBSCheckRef", "DBSCheck Ref")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckRef")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_DBSCheckRef = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate As Date?
        Get
            Dim c As Date?
            If Bootstrapper.isDesignMode Then
                c = CDate("01-Jan-2000")
            Else
                ' Date copied from the teacher entry; Nothing without a teacher.
                c = TeacherID_TeacherLK?.DBSFormSentToContactDate
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted As String
        Get
            Dim c As String = ""
            If Not UserGetFormattedValue("TeacherID_DBSFormSentToContactDate", c) Then
                If TeacherID_DBSFormSentToContactDate.HasValue Then c = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormSentToContactDate)
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSFormSentToContactDate", c) Then c = EnsembleViewModel.GetTextString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSFormSentToContactDate")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If Not TeacherID_DBSFormSentToContactDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As Date?
        Get
            Dim c As Date?
            If Bootstrapper.isDesignMode Then
                c = CDate("01-Jan-2000")
            Else
                ' Date copied from the teacher entry; Nothing without a teacher.
                c = TeacherID_TeacherLK?.DBSFormReturnedFromContactDate
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim c As String = ""
            If Not UserGetFormattedValue("TeacherID_DBSFormReturnedFromContactDate", c) Then
                If TeacherID_DBSFormReturnedFromContactDate.HasValue Then c = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormReturnedFromContactDate)
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSFormReturnedFromContactDate", c) Then c = EnsembleViewModel.GetTextString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSFormReturnedFromContactDate")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If Not TeacherID_DBSFormReturnedFromContactDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Notes string copied from the teacher entry; hidden in view-only mode when empty.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_DBSCheckNotes As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DBSCheckNotes Value)"
            Else
                Return TeacherID_TeacherLK?.DBSCheckNotes
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckNotes_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSCheckNotes", c) Then c = EnsembleViewModel.GetTextString("DBSCheckNotes", "DBSCheck Notes")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckNotes")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_DBSCheckNotes = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Expiry date with the shared date handling and dd-MMM-yy formatting.
    ''' </summary>
    <VSEditor("tblTeacher", "BOPAExpires")>
    Public ReadOnly Property TeacherID_BOPAExpires As Date?
        Get
            Dim c As Date?
            If Bootstrapper.isDesignMode Then
                c = CDate("01-Jan-2000")
            Else
                c = TeacherID_TeacherLK?.BOPAExpires
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_BOPAExpires_Formatted As String
        Get
            Dim c As String = ""
            If Not UserGetFormattedValue("TeacherID_BOPAExpires", c) Then
                If TeacherID_BOPAExpires.HasValue Then c = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_BOPAExpires)
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_BOPAExpires_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_BOPAExpires", c) Then c = EnsembleViewModel.GetTextString("BOPAExpires", "BOPAExpires")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_BOPAExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_BOPAExpires")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If Not TeacherID_BOPAExpires.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Key of a further record, copied raw; view-only hides it when Nothing.
    ''' </summary>
    <VSEditor("tblTeacher", "BOPALocalAuthority")>
    Public ReadOnly Property TeacherID_BOPALocalAuthority As Guid?
        Get
            Dim c As Guid?
            If Bootstrapper.isDesignMode Then
                c = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                c = TeacherID_TeacherLK?.BOPALocalAuthority
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_BOPALocalAuthority_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_BOPALocalAuthority", c) Then c = EnsembleViewModel.GetTextString("BOPALocalAuthority", "BOPALocal Authority")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_BOPALocalAuthority_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_BOPALocalAuthority")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If Not TeacherID_BOPALocalAuthority.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Copied string, hidden in view-only mode when empty or unresolved.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property TeacherID_NINumber As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(NINumber Value)"
            Else
                Return TeacherID_TeacherLK?.NINumber
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_NINumber_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_NINumber", c) Then c = EnsembleViewModel.GetTextString("NINumber", "NINumber")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_NINumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_NINumber")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_NINumber = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Job role key, copied raw; view-only hides it when Nothing.
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property TeacherID_JobRole As Guid?
        Get
            Dim c As Guid?
            If Bootstrapper.isDesignMode Then
                c = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                c = TeacherID_TeacherLK?.JobRole
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_JobRole_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_JobRole", c) Then c = EnsembleViewModel.GetTextString("JobRole", "Job Role")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_JobRole")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If Not TeacherID_JobRole.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Title string from the contact columns; Nothing without a teacher.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property TeacherID_Title As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            Else
                Return TeacherID_TeacherLK?.Title
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Title_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_Title", c) Then c = EnsembleViewModel.GetTextString("Title", "Title")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Title")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_Title = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                Return TeacherID_TeacherLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_FirstName_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_FirstName", c) Then c = EnsembleViewModel.GetTextString("FirstName", "First Name")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_FirstName")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_FirstName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email string from the contact columns; hidden in view-only mode when empty.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property TeacherID_Email As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            Else
                Return TeacherID_TeacherLK?.Email
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Email_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_Email", c) Then c = EnsembleViewModel.GetTextString("Email", "Email")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Email")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_Email = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Work email string from the contact columns.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_WorkEmail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(WorkEmail Value)"
            Else
                Return TeacherID_TeacherLK?.WorkEmail
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_WorkEmail_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_WorkEmail", c) Then c = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_WorkEmail")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_WorkEmail = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mobile number string from the contact columns; hidden in view-only mode when empty.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property TeacherID_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return TeacherID_TeacherLK?.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Mobile1_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_Mobile1", c) Then c = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Mobile1")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_Mobile1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Address fields from the contact columns, each hidden in view-only mode when empty.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                Return TeacherID_TeacherLK?.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine1_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_AddressLine1", c) Then c = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AddressLine1")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_AddressLine1 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                Return TeacherID_TeacherLK?.AddressLine2
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine2_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_AddressLine2", c) Then c = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AddressLine2")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_AddressLine2 = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property TeacherID_Town As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Town Value)"
            Else
                ' Town string from the contact columns.
                Return TeacherID_TeacherLK?.Town
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Town_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_Town", c) Then c = EnsembleViewModel.GetTextString("Town", "Town")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Town")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_Town = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property TeacherID_County As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(County Value)"
            Else
                ' County string from the contact columns.
                Return TeacherID_TeacherLK?.County
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_County_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_County", c) Then c = EnsembleViewModel.GetTextString("County", "County")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_County")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_County = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PostCode Value)"
            Else
                ' Post code string from the contact columns.
                Return TeacherID_TeacherLK?.PostCode
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_PostCode_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_PostCode", c) Then c = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PostCode")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If TeacherID_PostCode = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Key copied raw from the teacher entry; view-only hides it when Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property TeacherID_ZendevioContactID As Guid?
        Get
            Dim c As Guid?
            If Bootstrapper.isDesignMode Then
                c = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                c = TeacherID_TeacherLK?.ZendevioContactID
            End If
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_ZendevioContactID_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_ZendevioContactID", c) Then c = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_ZendevioContactID")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If Not TeacherID_ZendevioContactID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag from the contact columns; reads False without a teacher and stays visible under
    ''' UseDefault.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TeacherID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(TeacherID_TeacherLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_BlockAllCommunication_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_BlockAllCommunication", c) Then c = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_BlockAllCommunication")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Licence flag; False without a teacher.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionLicenceAllocated")>
    Public ReadOnly Property TeacherID_VisionLicenceAllocated As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(TeacherID_TeacherLK?.VisionLicenceAllocated, False)
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionLicenceAllocated_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_VisionLicenceAllocated", c) Then c = EnsembleViewModel.GetTextString("VisionLicenceAllocated", "Vision Licence Allocated")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionLicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_VisionLicenceAllocated")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "AppraiseLicenceAllocated")>
    Public ReadOnly Property TeacherID_AppraiseLicenceAllocated As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Licence flag; False without a teacher.
                Return If(TeacherID_TeacherLK?.AppraiseLicenceAllocated, False)
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_AppraiseLicenceAllocated_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_AppraiseLicenceAllocated", c) Then c = EnsembleViewModel.GetTextString("AppraiseLicenceAllocated", "Appraise Licence Allocated")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_AppraiseLicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AppraiseLicenceAllocated")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the linked teacher's archive flag, not this item's own Archive.
    ''' </summary>
    <VSEditor("tblTeacher", "Archive")>
    Public ReadOnly Property TeacherID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(TeacherID_TeacherLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Archive_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("TeacherID_Archive", c) Then c = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return c
        End Get
    End Property

    Public ReadOnly Property TeacherID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Archive")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If ViewMode = ViewModeEnum.ViewOnly Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Design Mode"

    ''' <summary>
    ''' Builds a fresh instance for designers. It is attached to a new collection, so the
    ''' constructor adds it to that collection's vmList, and it gets an empty ProspectusItemModel so
    ''' ItemModel is not Nothing.
    ''' </summary>
    Public Shared ReadOnly Property ProspectusItemViewModel_DesignMode As ProspectusItemViewModel
        Get
            Dim c As New ProspectusItemViewModel(New ProspectusItemViewModelCollection, True)
            Dim e As New ProspectusItemModel
            c.ItemModelBase = e
            Return c
        End Get
    End Property

#End Region

#Region "Get and Save"

    ''' <summary>
    ''' Stores the key in Me.ID and delegates, so the other overload fetches the record for that ID.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired reports nothing to do, a new empty ServerReplyContext is returned
        ' and the model is left untouched.
        If Not UpdateRequired() Then Return New ServerReplyContext
        ' Only a standalone item loads lookups itself; a parented item reads its form and teacher
        ' lists from the collection.
        If ParentCollection Is Nothing Then LookupsLoaded = Await LoadLookups()
        BeforeGetItem()
        Dim proxy As New ProspectusItemProxy
        Dim msg As ServerModelReplyContext(Of ProspectusItemModel) = Await proxy.GetProspectusItemAsync(ID, False)
        If msg.Success Then
            ' A successful reply without a model is turned into a failure carrying a not-found
            ' message with the requested ID.
            If msg.Model Is Nothing Then
                msg.ResultInformation = ""
                msg.Success = False
                msg.ErrorContext = New ErrorContext(String.Format("ProspectusItem with ID {0} not found", ID), "", "")
                Return msg.ToServerReplyContext
            End If
            ' The model is assigned before LoadLinkedTables and AfterGetItem so both see the
            ' fetched record.
            ItemModel = msg.Model
            LoadLinkedTables()
            AfterGetItem()
            ' An empty property name tells bindings that every property may have changed, so all
            ' fields refresh at once.
            RaisePropertyChanged("")
            ' Cleared last, so the freshly loaded record starts out unmodified.
            Modified = False
        End If
        Return msg.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Runs OKToSave, the before-update hook, the server update and the after-update hook in that
    ''' order, returning the first failed reply. Modified is cleared only after all four succeed,
    ''' and the sync data is sent after that.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim msg As ServerReplyContext = OKToSave()
        If Not msg.Success Then Return msg
        msg = Await BeforeUpdateUserCode()
        If Not msg.Success Then Return msg
        Dim proxy As New ProspectusItemProxy
        msg = Await proxy.UpdateProspectusItemAsync(ItemModel, False)
        If Not msg.Success Then Return msg
        msg = Await AfterUpdateUserCode()
        If Not msg.Success Then Return msg
        Modified = False
        ' The sync call's own outcome does not change the reply returned by Save.
        Await UpdateLKData(proxy)
        Return msg
    End Function

    ''' <summary>
    ''' Mirrors the saved record to the sync side: added or modified records send their current
    ''' values, deleted records send their key, and any other state sends nothing.
    ''' </summary>
    Public Async Function UpdateLKData(ProspectusItemProxy As Tortenix.DataProxy.ProspectusItemProxy) As Task
        If ItemModel.WasAddedOrModified() Then
            ' StartDateOption, HireAvailable and RequestCurrentLevel are read with .Value, so all
            ' three must have values here; a Nothing in any of them throws
            ' InvalidOperationException.
            Dim syncModel As New syncProspectusItemModel With {
                .ProspectusItem = ProspectusItem,
                .Prospectus = Prospectus,
                .StartDateOption = StartDateOption.Value,
                .HireAvailable = HireAvailable.Value,
                .AdditionalInformationForm = AdditionalInformationForm,
                .InstrumentInformationForm = InstrumentInformationForm,
                .RequestCurrentLevel = RequestCurrentLevel.Value,
                .TeacherID = TeacherID,
                .Archive = Archive
            }
            ' The reply of this call is not examined.
            Await ProspectusItemProxy.UpdateProspectusItemToSyncAsync(True, syncModel, False)
        ElseIf ItemModel.WasDeleted() Then
            ' Only the record key is sent for a deletion.
            Await ProspectusItemProxy.DeleteProspectusItemToSyncAsync(True, ProspectusItem, False)
        End If
    End Function

#End Region

End Class
