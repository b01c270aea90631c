' Wraps one evidence record for a list editor. Each field of the EventEvidenceModel held in
' ItemModel is exposed with a caption, a visibility rule and a tooltip, and the setters write
' edits into the model and raise a modified flag on either this item or its parent collection. A
' second, read-only group of EventDelegate_ properties reads a cached booking lookup.
' EnsureEventDelegate_EventDelegateLKLoaded fetches that lookup in the background whenever the
' EventDelegate key and the cache disagree. GetItem loads the model through EventEvidenceProxy,
' runs the LoadLinkedTables and AfterGetItem hooks, then clears Modified. Save runs OKToSave,
' BeforeUpdateUserCode, UpdateEventEvidenceAsync and AfterUpdateUserCode in turn. A model has to
' be loaded before any field setter is used, because the setters dereference ItemModel without a
' check.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class EventEvidenceViewModel
    Inherits ListModifyItemBaseViewModel
    ''' <summary>
    ''' Backing store for ParentCollection. It stays Nothing for a standalone item. That makes
    ''' GetItem load lookups itself and makes ParentRecordCardViewModel and ParentContainerViewModel
    ''' return Nothing.
    ''' </summary>
    Private m_ParentCollection As EventEvidenceViewModelCollection
    ''' <summary>
    ''' The collection this item reports to. It must not be Nothing while Attached is True, because
    ''' every field setter then writes ParentCollection.Modified instead of this item's own flag.
    ''' </summary>
    Public Property ParentCollection As EventEvidenceViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As EventEvidenceViewModelCollection)
            ' Only a real change raises the notice and copies the collection into
            ' ParentListCollection. Assigning the same collection again does nothing.
            If ChangePropertyValue(m_ParentCollection, value) Then
                ' The change notice is raised before ParentListCollection is updated. A listener
                ' reacting to it sees the new ParentCollection while ParentListCollection still
                ' holds the previous reference.
                RaisePropertyChanged()
                ' Keeps the base type's parent reference in step with the typed one, so code that
                ' reaches the parent through the base sees the same collection as code in this
                ' class.
                ParentListCollection = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Typed view over ItemModelBase. The getter expects the base to hold an EventEvidenceModel.
    ''' </summary>
    Public Shadows Property ItemModel As EventEvidenceModel
        Get
            ' Converts ItemModelBase to EventEvidenceModel on each read. When the base holds
            ' Nothing this is Nothing, which is the case every field getter below tests before
            ' reading the model.
            Return MyBase.ItemModelBase
        End Get
        Set(value As EventEvidenceModel)
            ' GetItem stores the loaded model through this setter, and that store happens before
            ' LoadLinkedTables and AfterGetItem run. The design-mode instance bypasses it and
            ' writes ItemModelBase directly.
            MyBase.ItemModelBase = value
        End Set
    End Property

#Region "Properties"


    ''' <summary>
    ''' Key of this evidence record. With no model loaded the getter returns the default Guid. The
    ''' setter reads ItemModel directly, so a model must be loaded before any value is assigned.
    ''' </summary>
    <VSEditor("tblEventEvidence", "EventEvidence")>
    Public Property EventEvidence() As Guid
        Get
            ' Design mode returns fixed placeholder values so designers can render the view
            ' without a loaded model.
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Me.ItemModel Is Nothing, Nothing, Me.ItemModel.EventEvidence)
            End If
        End Get
        Set(value As Guid)
            ' oldValue is captured before the change so PropertyModified receives the prior value.
            Dim oldValue As Guid = Me.ItemModel.EventEvidence
            ' ChangePropertyValue is handed the model property, the new value and the property
            ' name. Only its result decides whether the EventEvidence notice is raised, while the
            ' bookkeeping lines after it run in both cases.
            If Me.ChangePropertyValue(Me.ItemModel.EventEvidence, value, "EventEvidence") Then RaisePropertyChanged("EventEvidence")
            ' MarkAsModified and the modified flag are set even when the value is unchanged,
            ' because only the change notice sits inside the If. Assigning the same value again
            ' still marks the record modified.
            Me.ItemModel.MarkAsModified()
            ' An attached item reports changes through ParentCollection.Modified, and a detached
            ' one through its own Modified. This rule is the same in every setter in this type.
            If Me.Attached Then Me.ParentCollection.Modified = True Else Modified = True
            ' PropertyModified receives the key as it was before the assignment. If the key moves
            ' from A to B, this call gets "EventEvidence" and A, while the model already holds B.
            MyBase.PropertyModified("EventEvidence", oldValue)
        End Set
    End Property
    Public ReadOnly Property EventEvidence_Label As String
        Get
            ' strLabel starts empty and is handed to UserGetLabelDsc, which can fill it. If that
            ' call returns False, anything it wrote is overwritten by the text resource, so a
            ' partial label from a failed lookup never reaches the view.
            Dim strLabel As String = ""
            ' A label from UserGetLabelDsc wins. Otherwise the text resource for the key is used,
            ' with the given English text as the fallback.
            If Not UserGetLabelDsc("EventEvidence", strLabel) Then strLabel = EnsembleViewModel.GetTextString("EventEvidence", "Event Evidence")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventEvidence_Visible As Boolean
        Get
            ' UserCodeCheckVisibility can force a field on or off. SystemLogic applies the
            ' built-in rule, and any other result hides the field. For this field both branches of
            ' the view-mode test return True, so under SystemLogic it is always shown.
            Select Case Me.UserCodeCheckVisibility("EventEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EventEvidence_ToolTip As String
        Get
            ' UserDefinedToolTip is asked with the bare property name. The built-in tooltip is the
            ' word Enter followed by that raw name, for example "Enter EventEvidence", and not the
            ' translated caption from EventEvidence_Label.
            Dim strTooltip As String = UserDefinedToolTip("EventEvidence")
            ' The = "" test also catches a Nothing returned by UserDefinedToolTip.
            If strTooltip = "" Then strTooltip = "Enter EventEvidence"
            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' Key of the booking this evidence belongs to. Changing it makes the cached booking lookup
    ''' stale, and the next read of EventDelegate_EventDelegateLK starts a reload.
    ''' </summary>
    <VSEditor("tblEventEvidence", "EventDelegate")>
    Public Property EventDelegate() As Guid
        Get
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Me.ItemModel Is Nothing, Nothing, Me.ItemModel.EventDelegate)
            End If
        End Get
        Set(value As Guid)
            ' Captured for PropertyModified. The cached booking lookup is not cleared here. The ID
            ' comparison in the EventDelegate_EventDelegateLK getter is what notices that the key
            ' and the cache now differ, so the reload starts on the next read of any
            ' EventDelegate_ property.
            Dim oldValue As Guid = Me.ItemModel.EventDelegate
            If Me.ChangePropertyValue(Me.ItemModel.EventDelegate, value, "EventDelegate") Then RaisePropertyChanged("EventDelegate")
            Me.ItemModel.MarkAsModified()
            ' When the lookup setter rewrites this key, these steps run inside that call. The
            ' lookup setter then sets the same modified flag once more, so the outcome is still a
            ' single flag set to True.
            If Me.Attached Then Me.ParentCollection.Modified = True Else Modified = True
            MyBase.PropertyModified("EventDelegate", oldValue)
        End Set
    End Property
    Public ReadOnly Property EventDelegate_Label As String
        Get
            Dim strLabel As String = ""
            ' The caption falls back to "Event Delegate" under the resource key EventDelegate.
            ' Unlike the EventDelegate_ lookup fields further down, the user key and the resource
            ' key here are the same name.
            If Not UserGetLabelDsc("EventDelegate", strLabel) Then strLabel = EnsembleViewModel.GetTextString("EventDelegate", "Event Delegate")
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Under SystemLogic the key is shown in every view mode, even when it holds the default Guid.
    ''' The lookup-backed fields below, by contrast, are hidden in Full view when their value is
    ''' empty.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("EventDelegate")
            If strTooltip = "" Then strTooltip = "Enter EventDelegate"
            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' The attribute records the table, the column and a length of 255 for the editor. The setter
    ''' below applies no length limit of its own, so a longer string reaches the model unchanged.
    ''' </summary>
    <VSEditor("tblEventEvidence", "EventEvidenceDsc", MaxLength:=255)>
    Public Property EventEvidenceDsc() As String
        Get
            If isDesignMode Then
                Return "(EventEvidenceDsc Value)"
            Else
                ' String-typed If, so a missing model gives Nothing rather than an empty string.
                ' The Visible test below treats both the same way.
                Return If(Me.ItemModel Is Nothing, Nothing, Me.ItemModel.EventEvidenceDsc)
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored: the model keeps its value and nothing is marked
            ' modified. An empty string is stored and counts as a change.
            If value IsNot Nothing Then
                ' oldValue may be Nothing when the model had no description yet. In that case
                ' PropertyModified receives Nothing as the prior value on the first assignment.
                Dim oldValue As String = Me.ItemModel.EventEvidenceDsc
                If Me.ChangePropertyValue(Me.ItemModel.EventEvidenceDsc, value, "EventEvidenceDsc") Then RaisePropertyChanged("EventEvidenceDsc")
                Me.ItemModel.MarkAsModified
                If Me.Attached then Me.ParentCollection.Modified = True Else Modified = True
                ' Runs only inside the Nothing check. A binding that pushes Nothing therefore
                ' leaves the model, both modified flags and PropertyModified untouched, while
                ' pushing "" goes through all four.
                MyBase.PropertyModified("EventEvidenceDsc", oldValue)
            End If
        End Set
    End Property
    Public ReadOnly Property EventEvidenceDsc_Label As String
        Get
            Dim strLabel As String = ""
            ' The fallback text is the same as the EventEvidence label, so both fields show the
            ' same caption unless a label is set for one of them.
            If Not UserGetLabelDsc("EventEvidenceDsc", strLabel) Then strLabel = EnsembleViewModel.GetTextString("EventEvidenceDsc", "Event Evidence")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventEvidenceDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventEvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        ' In Full view an empty description hides the field. The Visual Basic
                        ' string = treats Nothing as "", so a Nothing value or a missing model
                        ' hides it too. Other view modes always show it.
                        If EventEvidenceDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EventEvidenceDsc_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("EventEvidenceDsc")
            ' The built-in tooltip uses the raw property name, for example "Enter
            ' EventEvidenceDsc", so the user-facing text differs from the "Event Evidence" caption
            ' unless UserDefinedToolTip supplies one.
            If strTooltip = "" Then strTooltip = "Enter EventEvidenceDsc"
            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' Same attribute shape as the description: a table, a column and a length of 255 that the
    ''' setter does not enforce itself.
    ''' </summary>
    <VSEditor("tblEventEvidence", "MediaType", MaxLength:=255)>
    Public Property MediaType() As String
        Get
            If isDesignMode Then
                Return "(MediaType Value)"
            Else
                Return If(Me.ItemModel Is Nothing, Nothing, Me.ItemModel.MediaType)
            End If
        End Get
        Set(value As String)
            ' Same rule as EventEvidenceDsc: Nothing is ignored, and an empty string is stored.
            If value IsNot Nothing Then
                Dim oldValue As String = Me.ItemModel.MediaType
                ' As an example, replacing "pdf" with "" stores the empty string, raises the
                ' MediaType notice and marks the record modified. Afterwards MediaType_Visible
                ' returns False in Full view under SystemLogic.
                If Me.ChangePropertyValue(Me.ItemModel.MediaType, value, "MediaType") Then RaisePropertyChanged("MediaType")
                Me.ItemModel.MarkAsModified
                If Me.Attached then Me.ParentCollection.Modified = True Else Modified = True
                MyBase.PropertyModified("MediaType", oldValue)
            End If
        End Set
    End Property
    Public ReadOnly Property MediaType_Label As String
        Get
            Dim strLabel As String = ""
            ' The caption falls back to "Media Type". A label supplied through UserGetLabelDsc
            ' replaces it for every view mode.
            If Not UserGetLabelDsc("MediaType", strLabel) Then strLabel = EnsembleViewModel.GetTextString("MediaType", "Media Type")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property MediaType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MediaType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        ' Same rule as the description: in Full view a Nothing or empty media type
                        ' hides the field.
                        If MediaType = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property MediaType_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("MediaType")
            If strTooltip = "" Then strTooltip = "Enter MediaType"
            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' The attribute gives a length of 10. The setter does not trim or reject longer input, so an
    ''' 11-character value is stored as given and any limit comes from the editor or the data layer.
    ''' </summary>
    <VSEditor("tblEventEvidence", "FileExtension", MaxLength:=10)>
    Public Property FileExtension() As String
        Get
            If isDesignMode Then
                Return "(FileExtension Value)"
            Else
                Return If(Me.ItemModel Is Nothing, Nothing, Me.ItemModel.FileExtension)
            End If
        End Get
        Set(value As String)
            ' Same rule as EventEvidenceDsc: Nothing is ignored, and an empty string is stored.
            If value IsNot Nothing Then
                Dim oldValue As String = Me.ItemModel.FileExtension
                ' Assigning the current extension again, for example "doc" over "doc", raises no
                ' notice, but the record is still marked modified and PropertyModified still runs
                ' with "doc" as the old value.
                If Me.ChangePropertyValue(Me.ItemModel.FileExtension, value, "FileExtension") Then RaisePropertyChanged("FileExtension")
                Me.ItemModel.MarkAsModified
                If Me.Attached then Me.ParentCollection.Modified = True Else Modified = True
                MyBase.PropertyModified("FileExtension", oldValue)
            End If
        End Set
    End Property
    Public ReadOnly Property FileExtension_Label As String
        Get
            Dim strLabel As String = ""
            ' The caption falls back to "File Extension" under the resource key FileExtension.
            If Not UserGetLabelDsc("FileExtension", strLabel) Then strLabel = EnsembleViewModel.GetTextString("FileExtension", "File Extension")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property FileExtension_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FileExtension")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        ' In Full view a Nothing or empty extension hides the field.
                        If FileExtension = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FileExtension_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("FileExtension")
            If strTooltip = "" Then strTooltip = "Enter FileExtension"
            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' The attribute gives a length of 255. As with the other strings, the setter ignores Nothing
    ''' and stores any other value unchecked.
    ''' </summary>
    <VSEditor("tblEventEvidence", "LinkURL", MaxLength:=255)>
    Public Property LinkURL() As String
        Get
            If isDesignMode Then
                Return "(LinkURL Value)"
            Else
                Return If(Me.ItemModel Is Nothing, Nothing, Me.ItemModel.LinkURL)
            End If
        End Get
        Set(value As String)
            ' Same rule as EventEvidenceDsc: Nothing is ignored, and an empty string is stored.
            If value IsNot Nothing Then
                Dim oldValue As String = Me.ItemModel.LinkURL
                ' The link is stored exactly as given. No trimming or format check happens in this
                ' setter, so " " with a space is stored and also keeps LinkURL_Visible True in
                ' Full view, since only an empty string hides it.
                If Me.ChangePropertyValue(Me.ItemModel.LinkURL, value, "LinkURL") Then RaisePropertyChanged("LinkURL")
                Me.ItemModel.MarkAsModified
                If Me.Attached then Me.ParentCollection.Modified = True Else Modified = True
                MyBase.PropertyModified("LinkURL", oldValue)
            End If
        End Set
    End Property
    Public ReadOnly Property LinkURL_Label As String
        Get
            Dim strLabel As String = ""
            ' The caption falls back to "Link URL" under the resource key LinkURL.
            If Not UserGetLabelDsc("LinkURL", strLabel) Then strLabel = EnsembleViewModel.GetTextString("LinkURL", "Link URL")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property LinkURL_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LinkURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        ' In Full view a Nothing or empty link hides the field.
                        If LinkURL = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LinkURL_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("LinkURL")
            If strTooltip = "" Then strTooltip = "Enter LinkURL"
            Return strTooltip
        End Get
    End Property

    ''' <summary>
    ''' A user-defined format wins. Otherwise the date is shown as a two-digit day, the UI culture's
    ''' abbreviated month name and a two-digit year. Unlike the nullable dates, this has no empty
    ''' case: with no model it formats the default DateTime.
    ''' </summary>
    Public ReadOnly Property DateEvidenceProvided_Formatted As String
        Get
            Dim strOutput As String = ""
            ' UserGetFormattedValue is asked first with the property name. Only when it returns
            ' False is the date formatted, and the format uses CurrentUICulture, so the month
            ' abbreviation follows the display language rather than the regional settings.
            If Not UserGetFormattedValue("DateEvidenceProvided", strOutput) Then strOutput = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateEvidenceProvided)
            Return strOutput
        End Get
    End Property
    <VSEditor("tblEventEvidence", "DateEvidenceProvided")>
    Public Property DateEvidenceProvided() As DateTime
        Get
            If isDesignMode Then
                ' The design value is a string that Visual Basic converts to DateTime on return,
                ' so the designer shows a real date without a model.
                Return "01-Jan-2000"
            Else
                ' DateTime-typed If, so a missing model gives the default DateTime.
                ' DateEvidenceProvided_Formatted then shows that default as text, while
                ' DateEvidenceProvided_Visible hides the field in Full view.
                Return If(Me.ItemModel Is Nothing, Nothing, Me.ItemModel.DateEvidenceProvided)
            End If
        End Get
        Set(value As DateTime)
            ' Captured before the change for PropertyModified, which receives the date as it was
            ' before this assignment.
            Dim oldValue As DateTime = Me.ItemModel.DateEvidenceProvided
            ' The _Formatted notice is raised alongside the value so bound date text refreshes. It
            ' is only raised on a real change.
            If Me.ChangePropertyValue(Me.ItemModel.DateEvidenceProvided, value, "DateEvidenceProvided") Then
                RaisePropertyChanged("DateEvidenceProvided")
                RaisePropertyChanged("DateEvidenceProvided_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True Else Modified = True
            ' Called after both notices, so a listener on DateEvidenceProvided_Formatted has
            ' already seen the new text by the time PropertyModified runs.
            MyBase.PropertyModified("DateEvidenceProvided", oldValue)
        End Set
    End Property
    Public ReadOnly Property DateEvidenceProvided_Label As String
        Get
            Dim strLabel As String = ""
            ' The caption falls back to "Date Evidence Provided" under the resource key
            ' DateEvidenceProvided.
            If Not UserGetLabelDsc("DateEvidenceProvided", strLabel) Then strLabel = EnsembleViewModel.GetTextString("DateEvidenceProvided", "Date Evidence Provided")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property DateEvidenceProvided_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DateEvidenceProvided")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        ' Comparing a DateTime with Nothing compares it with the default DateTime.
                        ' An unset date, or a record with no model, hides the field in Full view.
                        If DateEvidenceProvided = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DateEvidenceProvided_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("DateEvidenceProvided")
            If strTooltip = "" Then strTooltip = "Enter DateEvidenceProvided"
            Return strTooltip
        End Get
    End Property

    <VSEditor("tblEventEvidence", "Archive")>
    Public Property Archive() As Boolean
        Get
            If isDesignMode Then
                Return False
            Else
                ' With no model this reads as False.
                Return If(Me.ItemModel Is Nothing, Nothing, Me.ItemModel.Archive)
            End If
        End Get
        Set(value As Boolean)
            ' Because marking does not depend on a real change, unticking and reticking the box
            ' still leaves the record marked modified, and PropertyModified runs twice, once with
            ' each old value.
            Dim oldValue As Boolean = Me.ItemModel.Archive
            If Me.ChangePropertyValue(Me.ItemModel.Archive, value, "Archive") Then RaisePropertyChanged("Archive")
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True Else Modified = True
            MyBase.PropertyModified("Archive", oldValue)
        End Set
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim strLabel As String = ""
            ' Both the resource key and the fallback text are "Archive".
            If Not UserGetLabelDsc("Archive", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Under SystemLogic the flag is shown in every view mode. A False value does not hide it the
    ''' way a default date hides DateEvidenceProvided.
    ''' </summary>
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Archive_ToolTip As String
        Get
            Dim strTooltip As String = UserDefinedToolTip("Archive")
            If strTooltip = "" Then strTooltip = "Enter Archive"
            Return strTooltip
        End Get
    End Property

    Public ReadOnly Property FormWidth As Integer
        Get
            ' UserGetFormWidth is called twice. A result of zero or less falls back to 800; for
            ' example 0 gives 800 and 640 gives 640.
            If UserGetFormWidth() > 0 Then
                ' The second call supplies the returned width. The value is not cached, so each
                ' read of FormWidth asks UserGetFormWidth twice.
                Return UserGetFormWidth()
            Else
                Return 800 'Default Value
            End If
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' A result of zero or less falls back to 300; for example -1 gives 300 and 450 gives
            ' 450.
            If UserGetFormHeight() > 0 Then
                ' Same double call as FormWidth: one call decides, the second supplies the value
                ' returned.
                Return UserGetFormHeight()
            Else
                Return 300 'Default Value
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Forwards to the collection's record card view model, so an item and its collection report
    ''' the same record card.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' Nothing when the item has no parent collection, so callers must allow for that.
            Return If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentRecordCardViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the collection's container, with the same Nothing rule as
    ''' ParentRecordCardViewModel for a standalone item.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            Return If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentContainerViewModel)
        End Get
    End Property

    ''' <summary>
    ''' When Attach is True, ParentCollection must not be Nothing: the item is added to its vmList,
    ''' and the collection, not this item, carries the modified flag from then on.
    ''' </summary>
    Public Sub New(ParentCollection As EventEvidenceViewModelCollection, Attach As Boolean)
        ' Base construction runs first, so the base state that the ParentCollection setter writes,
        ' including ParentListCollection, exists before the parent is assigned.
        MyBase.New()
        ' The parent is assigned first so ParentListCollection is set through the property setter
        ' before the item joins vmList.
        Me.ParentCollection = ParentCollection
        ' Attached decides, in every setter, whether the modified flag goes to this item or to
        ' ParentCollection. Nothing else in this class assigns it, so the choice made here holds
        ' for the life of the item.
        Attached = Attach
        ' The only place this class adds the item to vmList. With Attach False the item keeps its
        ' parent reference, which feeds ParentRecordCardViewModel and ParentContainerViewModel,
        ' but it is not in the list and reports changes through its own flag.
        If Attach Then Me.ParentCollection.vmList.Add(Me)
        ' Runs after the item has joined the collection, so initialisation sees the final parent
        ' and Attached state.
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' Sets the per-instance starting state once per construction: the first tab, the item type
    ''' text and, outside design mode, the menu toolbar.
    ''' </summary>
    Private Sub ViewModelInitialisation()

        ' Every new item opens on the first tab.
        SelectedTabIndex = 0
        ' The item type text is the plural "EventEvidences", fixed for every instance of this
        ' class.
        ItemTypeDsc = "EventEvidences"
        ' The menu toolbar is not built in design mode.
        If Not isDesignMode Then DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' GetItem calls this after the model is assigned. This type loads nothing further here.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()

    End Sub
    ''' <summary>
    ''' Cache for the booking lookup. Its contents are only current while its ID equals
    ''' EventDelegate; every EventDelegate_ property below reads through the getter that checks
    ''' this.
    ''' </summary>
    Private m_EventDelegate_EventDelegateLK As LKEventDelegateViewModel
    ''' <summary>
    ''' Every EventDelegate_ value property calls this getter, so a view showing many of them runs
    ''' the ID check at the top once per property read.
    ''' </summary>
    Public Property EventDelegate_EventDelegateLK As LKEventDelegateViewModel
        Get
            ' Reading this never waits for data. It returns whatever lookup is cached, which may
            ' be Nothing or may belong to an earlier EventDelegate. A background load starts only
            ' when the cache is empty or its ID no longer matches EventDelegate. When
            ' EventDelegate is the default Guid, no load starts and the cached value is returned
            ' as it stands.
            If EventDelegate <> Nothing Then
                ' Until a finished load replaces the cache, every read that finds a missing or
                ' mismatched lookup starts another Task.Run. Several loads for the same ID can
                ' therefore be running at once, and each one that succeeds replaces the cache
                ' again.
                If m_EventDelegate_EventDelegateLK Is Nothing OrElse m_EventDelegate_EventDelegateLK.ID <> EventDelegate Then
                    'We need to load the record with ID EventDelegate
                    System.Threading.Tasks.Task.Run(Async Function()
                                                        ' The task returned by Task.Run is discarded.
                                                        ' Callers see the loaded lookup only through the
                                                        ' change notices raised when
                                                        ' EnsureEventDelegate_EventDelegateLKLoaded
                                                        ' finishes, so bound values fill in after the first
                                                        ' read rather than during it.
                                                        Await EnsureEventDelegate_EventDelegateLKLoaded()
                                                    End Function)
                End If
            End If
            Return m_EventDelegate_EventDelegateLK
        End Get
        Set(value As LKEventDelegateViewModel)
            ' If the new lookup's ID differs, the EventDelegate key is rewritten through its own
            ' setter, which already marks the record modified. Setting Nothing clears the cache
            ' only and leaves EventDelegate unchanged, so the next read starts a reload for the
            ' old key.
            m_EventDelegate_EventDelegateLK = value
            ' A lookup whose ID already equals EventDelegate only replaces the cache. Assigning
            ' the loaded lookup back therefore neither rewrites the key nor marks the record
            ' modified.
            If m_EventDelegate_EventDelegateLK IsNot Nothing AndAlso EventDelegate <> m_EventDelegate_EventDelegateLK.ID Then
                ' Goes through the EventDelegate setter, so the key's change notice,
                ' MarkAsModified and PropertyModified all run, with the previous key as the old
                ' value.
                EventDelegate = m_EventDelegate_EventDelegateLK.ID
                If Attached Then ParentCollection.Modified = True Else Modified = True
            End If
        End Set
    End Property
    Public ReadOnly Property EventDelegate_DisplayName() As String
        Get
            If isDesignMode Then
                Return "(DisplayName)"
            Else
                ' Every EventDelegate_ value goes through the lookup getter. A read can start a
                ' background load and return Nothing until that load completes.
                Dim ldp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' The lookup is read once into ldp. A background load that replaces the cache
                ' between the check and the read cannot switch which object DisplayName comes
                ' from.
                Return If(ldp Is Nothing, Nothing, ldp.DisplayName)
            End If
        End Get
    End Property

    <VSEditor("tblEventDelegate", "EventID")>
    Public ReadOnly Property EventDelegate_EventID() As Guid
        Get
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' One getter call per read: a missing or mismatched cache starts a load here and
                ' returns whatever was cached before it.
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Guid-typed If, so with no lookup this returns the default Guid. A view cannot
                ' tell that apart from a loaded lookup that carries the same value.
                Return If(LKvm Is Nothing, Nothing, LKvm.EventID)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_EventID_Label As String
        Get
            Dim strLabel As String = ""
            ' UserGetLabelDsc is asked with the prefixed name EventDelegate_EventID, but the text
            ' resource key is the bare EventID. Any other caption looked up with the key EventID
            ' gets the same resource text.
            If Not UserGetLabelDsc("EventDelegate_EventID", strLabel) Then strLabel = EnsembleViewModel.GetTextString("EventID", "Event ID")
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Under SystemLogic this is shown in every view mode, even before the lookup has arrived and
    ''' while it reads as the default Guid.
    ''' </summary>
    Public ReadOnly Property EventDelegate_EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "PupilID")>
    Public ReadOnly Property EventDelegate_PupilID() As Guid
        Get
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Same pattern as EventDelegate_EventID: no lookup gives the default Guid, and the
                ' field stays visible under SystemLogic in every view mode.
                Return If(LKvm Is Nothing, Nothing, LKvm.PupilID)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_PupilID_Label As String
        Get
            Dim strLabel As String = ""
            ' User key EventDelegate_PupilID, resource key PupilID, fallback "Pupil ID".
            If Not UserGetLabelDsc("EventDelegate_PupilID", strLabel) Then strLabel = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "Debtor")>
    Public ReadOnly Property EventDelegate_Debtor() As Guid
        Get
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Guid-typed like the other keys from the lookup, so an unloaded lookup reads as
                ' the default Guid rather than Nothing.
                Return If(LKvm Is Nothing, Nothing, LKvm.Debtor)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Debtor_Label As String
        Get
            Dim strLabel As String = ""
            ' Both the resource key and the fallback text are "Debtor". A label from
            ' UserGetLabelDsc under EventDelegate_Debtor takes precedence.
            If Not UserGetLabelDsc("EventDelegate_Debtor", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "Booker")>
    Public ReadOnly Property EventDelegate_Booker() As Guid
        Get
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Same rule as the other Guid keys. The value fills in only after
                ' EnsureEventDelegate_EventDelegateLKLoaded has replaced the cache and a bound
                ' view reads it again.
                Return If(LKvm Is Nothing, Nothing, LKvm.Booker)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Booker_Label As String
        Get
            Dim strLabel As String = ""
            ' Both the resource key and the fallback text are "Booker".
            If Not UserGetLabelDsc("EventDelegate_Booker", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Booker", "Booker")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute gives a length of 1, which matches the single-letter codes that
    ''' EventDelegate_Status_Formatted maps to text.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Status", MaxLength:=1)>
    Public ReadOnly Property EventDelegate_Status() As String
        Get
            If isDesignMode Then
                ' The design value "A" maps to "Active" in EventDelegate_Status_Formatted, so the
                ' designer shows a mapped status rather than a blank one.
                Return "A"
            Else
                Dim ldp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' String-typed If: no lookup gives Nothing, and the Formatted property's Nothing
                ' test turns that into "".
                Return If(ldp Is Nothing, Nothing, ldp.Status)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Single-letter status codes map to fixed texts. Unknown codes and Nothing give "". A value
    ''' from UserGetFormattedValue replaces the whole mapping.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_Formatted As String
        Get
            Dim strOutput As String = ""
            If Not UserGetFormattedValue("EventDelegate_Status", strOutput) Then
                If EventDelegate_Status Is Nothing Then
                    strOutput = ""
                Else
                    ' Each Case compares the whole string, so a code carrying extra characters,
                    ' such as "A " with a trailing space, falls to Case Else and shows as "".
                    Select Case EventDelegate_Status
                        Case "A"
                            strOutput = "Active"
                        Case "C"
                            strOutput = "Cancelled"
                        Case "E"
                            strOutput = "Evaluation Required"
                        Case "I"
                            strOutput = "Invited from Waiting List"
                        Case "M"
                            strOutput = "Modification Requested"
                        Case "O"
                            strOutput = "OfferedPlace"
                        Case "P"
                            strOutput = "Rejected - Pending Cancellation"
                        Case "R"
                            ' As an example, "R" gives "RequestedCancellation" and "O" gives
                            ' "OfferedPlace"; these two texts are returned without spaces, unlike
                            ' the other mapped texts.
                            strOutput = "RequestedCancellation"
                        Case "W"
                            strOutput = "Waiting List"
                        Case Else
                            strOutput = ""
                    End Select
                End If
            End If
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Status_Label As String
        Get
            Dim strLabel As String = ""
            ' User key EventDelegate_Status, resource key Status, fallback "Status".
            If Not UserGetLabelDsc("EventDelegate_Status", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Status", "Status")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        ' Nothing counts as "" here, so an unloaded lookup hides the status in
                        ' Full view.
                        If EventDelegate_Status = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "StartDate")>
    Public ReadOnly Property EventDelegate_StartDate() As DateTime
        Get
            If isDesignMode Then
                Return "01-Jan-2000"
            Else
                Dim ldp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' DateTime-typed If: no lookup gives the default DateTime. That is what lets
                ' EventDelegate_StartDate_Visible test for a missing lookup with = Nothing.
                Return If(ldp Is Nothing, Nothing, ldp.StartDate)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_StartDate_Formatted As String
        Get
            Dim strOutput As String = ""
            ' This property is not nullable, so the formatted text has no empty case, unlike
            ' FinishDate and the other nullable dates.
            If Not UserGetFormattedValue("EventDelegate_StartDate", strOutput) Then strOutput = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_StartDate)
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_StartDate_Label As String
        Get
            Dim strLabel As String = ""
            ' User key EventDelegate_StartDate, resource key StartDate, fallback "Start Date".
            If Not UserGetLabelDsc("EventDelegate_StartDate", strLabel) Then strLabel = EnsembleViewModel.GetTextString("StartDate", "Start Date")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        ' An unloaded lookup reads as the default DateTime, so the field stays
                        ' hidden in Full view until the lookup arrives.
                        If EventDelegate_StartDate = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "FinishDate")>
    Public ReadOnly Property EventDelegate_FinishDate() As DateTime?
        Get
            If isDesignMode Then
                ' The design string is converted to a DateTime and then wrapped as a nullable with
                ' a value, so the designer sees a formatted finish date rather than an empty one.
                Return "01-Jan-2000"
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                Return If(LKvm Is Nothing, Nothing, LKvm.FinishDate)
            End If
        End Get
    End Property
    ''' <summary>
    ''' The nullable itself is passed to String.Format. With a value present the boxed argument is
    ''' the plain DateTime, so dd-MMM-yy applies exactly as for non-nullable dates.
    ''' </summary>
    Public ReadOnly Property EventDelegate_FinishDate_Formatted As String
        Get
            Dim strOutput As String = ""
            If Not UserGetFormattedValue("EventDelegate_FinishDate", strOutput) Then
                ' Formats only when a date is present; otherwise the text stays "". The same rule
                ' applies to the other nullable dates below.
                If EventDelegate_FinishDate.HasValue Then strOutput = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_FinishDate)
            End If
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_FinishDate_Label As String
        Get
            Dim strLabel As String = ""
            ' User key EventDelegate_FinishDate, resource key FinishDate, fallback "Finish Date".
            If Not UserGetLabelDsc("EventDelegate_FinishDate", strLabel) Then strLabel = EnsembleViewModel.GetTextString("FinishDate", "Finish Date")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If Not EventDelegate_FinishDate.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "LeaveRequestDate")>
    Public ReadOnly Property EventDelegate_LeaveRequestDate() As DateTime?
        Get
            If isDesignMode Then
                Return "01-Jan-2000"
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                Return If(LKvm Is Nothing, Nothing, LKvm.LeaveRequestDate)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_LeaveRequestDate_Formatted As String
        Get
            Dim strOutput As String = ""
            If Not UserGetFormattedValue("EventDelegate_LeaveRequestDate", strOutput) Then
                ' Formats only when HasValue is True. Otherwise strOutput keeps its "" start, so
                ' an absent date shows blank text rather than a default date.
                If EventDelegate_LeaveRequestDate.HasValue Then strOutput = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_LeaveRequestDate)
            End If
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_LeaveRequestDate_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Leave Request Date" under the resource key LeaveRequestDate.
            If Not UserGetLabelDsc("EventDelegate_LeaveRequestDate", strLabel) Then strLabel = EnsembleViewModel.GetTextString("LeaveRequestDate", "Leave Request Date")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        ' Hidden in Full view when the date has no value, matching the blank text
                        ' from EventDelegate_LeaveRequestDate_Formatted.
                        If Not EventDelegate_LeaveRequestDate.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read-only here, so the length of 1000 in the attribute is only information for the editor;
    ''' this class never writes the value.
    ''' </summary>
    <VSEditor("tblEventDelegate", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property EventDelegate_LeaveRequestInfo() As String
        Get
            If isDesignMode Then
                Return "(LeaveRequestInfo Value)"
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' String-typed If: an unloaded lookup gives Nothing, which the Full-view test
                ' below treats as empty and hides.
                Return If(LKvm Is Nothing, Nothing, LKvm.LeaveRequestInfo)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_LeaveRequestInfo_Label As String
        Get
            Dim strLabel As String = ""
            ' User key EventDelegate_LeaveRequestInfo, resource key LeaveRequestInfo, fallback
            ' "Leave Request Info".
            If Not UserGetLabelDsc("EventDelegate_LeaveRequestInfo", strLabel) Then strLabel = EnsembleViewModel.GetTextString("LeaveRequestInfo", "Leave Request Info")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_LeaveRequestInfo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property EventDelegate_LeaveReasonInfo() As String
        Get
            If isDesignMode Then
                Return "(LeaveReasonInfo Value)"
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Same as LeaveRequestInfo: Nothing until the lookup is loaded, and hidden in Full
                ' view while it is Nothing or "".
                Return If(LKvm Is Nothing, Nothing, LKvm.LeaveReasonInfo)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_LeaveReasonInfo_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Leave Reason Info" under the resource key LeaveReasonInfo.
            If Not UserGetLabelDsc("EventDelegate_LeaveReasonInfo", strLabel) Then strLabel = EnsembleViewModel.GetTextString("LeaveReasonInfo", "Leave Reason Info")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_LeaveReasonInfo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "LeaveReason")>
    Public ReadOnly Property EventDelegate_LeaveReason() As Guid?
        Get
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Typed Guid?, so visibility is decided by HasValue rather than by comparing with
                ' a default Guid.
                Return If(LKvm Is Nothing, Nothing, LKvm.LeaveReason)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_LeaveReason_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Leave Reason" under the resource key LeaveReason.
            If Not UserGetLabelDsc("EventDelegate_LeaveReason", strLabel) Then strLabel = EnsembleViewModel.GetTextString("LeaveReason", "Leave Reason")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If Not EventDelegate_LeaveReason.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "ApplicationDateTime")>
    Public ReadOnly Property EventDelegate_ApplicationDateTime() As DateTime
        Get
            If isDesignMode Then
                Return "01-Jan-2000"
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' DateTime-typed If, so a missing lookup gives the default DateTime and the
                ' Full-view test with = Nothing hides the field.
                Return If(LKvm Is Nothing, Nothing, LKvm.ApplicationDateTime)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ApplicationDateTime_Formatted As String
        Get
            Dim strOutput As String = ""
            ' The dd-MMM-yy pattern keeps only the day, month and two-digit year, so the time part
            ' of ApplicationDateTime never appears in this text.
            If Not UserGetFormattedValue("EventDelegate_ApplicationDateTime", strOutput) Then strOutput = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_ApplicationDateTime)
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ApplicationDateTime_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Application Date Time" under the resource key ApplicationDateTime.
            If Not UserGetLabelDsc("EventDelegate_ApplicationDateTime", strLabel) Then strLabel = EnsembleViewModel.GetTextString("ApplicationDateTime", "Application Date Time")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_ApplicationDateTime = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Length of 20 in the attribute; the value is only read from the lookup and never written by
    ''' this class.
    ''' </summary>
    <VSEditor("tblEventDelegate", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property EventDelegate_ApplicationRef() As String
        Get
            If isDesignMode Then
                Return "(ApplicationRef Value)"
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' String-typed If: Nothing with no lookup. The Full-view test hides it in that
                ' case, as it does for an empty reference.
                Return If(LKvm Is Nothing, Nothing, LKvm.ApplicationRef)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ApplicationRef_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Application Ref" under the resource key ApplicationRef.
            If Not UserGetLabelDsc("EventDelegate_ApplicationRef", strLabel) Then strLabel = EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_ApplicationRef = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "DiscountCodeID")>
    Public ReadOnly Property EventDelegate_DiscountCodeID() As Guid?
        Get
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Typed Guid?. Hidden in Full view under SystemLogic when HasValue is False.
                Return If(LKvm Is Nothing, Nothing, LKvm.DiscountCodeID)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DiscountCodeID_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Discount Code ID" under the resource key DiscountCodeID.
            If Not UserGetLabelDsc("EventDelegate_DiscountCodeID", strLabel) Then strLabel = EnsembleViewModel.GetTextString("DiscountCodeID", "Discount Code ID")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If Not EventDelegate_DiscountCodeID.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "Bursary1")>
    Public ReadOnly Property EventDelegate_Bursary1() As Guid?
        Get
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Typed Guid?, read from the cached lookup like the other keys.
                Return If(LKvm Is Nothing, Nothing, LKvm.Bursary1)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Bursary1_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Bursary 1" under the resource key Bursary1; Bursary2 below follows
            ' the same pattern.
            If Not UserGetLabelDsc("EventDelegate_Bursary1", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If Not EventDelegate_Bursary1.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "Bursary2")>
    Public ReadOnly Property EventDelegate_Bursary2() As Guid?
        Get
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Same rules as EventDelegate_Bursary1: typed Guid?, and hidden in Full view
                ' without a value.
                Return If(LKvm Is Nothing, Nothing, LKvm.Bursary2)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Bursary2_Label As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("EventDelegate_Bursary2", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If Not EventDelegate_Bursary2.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "VATCode")>
    Public ReadOnly Property EventDelegate_VATCode() As Guid
        Get
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Guid-typed, unlike the nullable discount and bursary keys, so there is no
                ' HasValue test and the Visible rule below shows it in every view mode.
                Return If(LKvm Is Nothing, Nothing, LKvm.VATCode)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_VATCode_Label As String
        Get
            Dim strLabel As String = ""
            ' Both the resource key and the fallback text are "VATCode", without a space.
            If Not UserGetLabelDsc("EventDelegate_VATCode", strLabel) Then strLabel = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "VATRate")>
    Public ReadOnly Property EventDelegate_VATRate() As Single
        Get
            If isDesignMode Then
                ' Design value 1, so the rate is non-zero in the designer and stays visible there
                ' under the Full-view zero test.
                Return 1
            Else
                Dim ldp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Single-typed If: no lookup gives 0, the same value as a loaded zero rate. There
                ' is no Formatted property for the rate, so the view shows the raw Single.
                Return If(ldp Is Nothing, Nothing, ldp.VATRate)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_VATRate_Label As String
        Get
            Dim strLabel As String = ""
            ' Both the resource key and the fallback text are "VATRate", without a space.
            If Not UserGetLabelDsc("EventDelegate_VATRate", strLabel) Then strLabel = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        ' Comparing a Single with Nothing tests for 0, so a zero rate is hidden in
                        ' Full view just like a missing lookup.
                        If EventDelegate_VATRate = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "DepositAmt")>
    Public ReadOnly Property EventDelegate_DepositAmt() As Decimal
        Get
            If isDesignMode Then
                Return 1
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Decimal-typed If: an unloaded lookup reads as 0, so
                ' EventDelegate_DepositAmt_Formatted shows a zero amount until the lookup arrives.
                Return If(LKvm Is Nothing, Nothing, LKvm.DepositAmt)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositAmt_Formatted As String
        Get
            Dim strOutput As String = ""
            ' {0:c} formats with the current culture, while the dates use CurrentUICulture. For
            ' example 1234.5 under en-GB shows as £1,234.50.
            If Not UserGetFormattedValue("EventDelegate_DepositAmt", strOutput) Then strOutput = String.Format("{0:c}", EventDelegate_DepositAmt)
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositAmt_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Deposit Amt" under the resource key DepositAmt.
            If Not UserGetLabelDsc("EventDelegate_DepositAmt", strLabel) Then strLabel = EnsembleViewModel.GetTextString("DepositAmt", "Deposit Amt")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_DepositAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        ' Comparing a Decimal with Nothing tests for 0. A zero amount is hidden in
                        ' Full view, and so is an unloaded lookup. The same rule applies to each
                        ' Decimal amount below.
                        If EventDelegate_DepositAmt = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "DepositDiscountCodeAmt")>
    Public ReadOnly Property EventDelegate_DepositDiscountCodeAmt() As Decimal
        Get
            If isDesignMode Then
                Return 1
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Decimal-typed, so a missing lookup and a real zero both give 0 and both hide the
                ' field in Full view.
                Return If(LKvm Is Nothing, Nothing, LKvm.DepositDiscountCodeAmt)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositDiscountCodeAmt_Formatted As String
        Get
            Dim strOutput As String = ""
            ' The currency pattern follows the current culture. For example, 2.5 under en-GB shows
            ' as £2.50.
            If Not UserGetFormattedValue("EventDelegate_DepositDiscountCodeAmt", strOutput) Then strOutput = String.Format("{0:c}", EventDelegate_DepositDiscountCodeAmt)
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositDiscountCodeAmt_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Deposit Discount Code Amt" under the resource key
            ' DepositDiscountCodeAmt.
            If Not UserGetLabelDsc("EventDelegate_DepositDiscountCodeAmt", strLabel) Then strLabel = EnsembleViewModel.GetTextString("DepositDiscountCodeAmt", "Deposit Discount Code Amt")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositDiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_DepositDiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_DepositDiscountCodeAmt = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "DepositBursary1Amt")>
    Public ReadOnly Property EventDelegate_DepositBursary1Amt() As Decimal
        Get
            If isDesignMode Then
                Return 1
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Decimal-typed: 0 until the lookup is loaded.
                Return If(LKvm Is Nothing, Nothing, LKvm.DepositBursary1Amt)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositBursary1Amt_Formatted As String
        Get
            Dim strOutput As String = ""
            ' As an example, 1000 under en-GB shows as £1,000.00, with the group separator added
            ' by the currency format.
            If Not UserGetFormattedValue("EventDelegate_DepositBursary1Amt", strOutput) Then strOutput = String.Format("{0:c}", EventDelegate_DepositBursary1Amt)
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositBursary1Amt_Label As String
        Get
            Dim strLabel As String = ""
            ' The fallback reads "Deposit Bursary 1Amt" exactly as written, with no space between
            ' the digit and Amt.
            If Not UserGetLabelDsc("EventDelegate_DepositBursary1Amt", strLabel) Then strLabel = EnsembleViewModel.GetTextString("DepositBursary1Amt", "Deposit Bursary 1Amt")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositBursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_DepositBursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_DepositBursary1Amt = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "DepositBursary2Amt")>
    Public ReadOnly Property EventDelegate_DepositBursary2Amt() As Decimal
        Get
            If isDesignMode Then
                Return 1
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                Return If(LKvm Is Nothing, Nothing, LKvm.DepositBursary2Amt)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositBursary2Amt_Formatted As String
        Get
            Dim strOutput As String = ""
            ' Same currency formatting as the other deposit amounts: the current culture, and two
            ' decimals under en-GB.
            If Not UserGetFormattedValue("EventDelegate_DepositBursary2Amt", strOutput) Then strOutput = String.Format("{0:c}", EventDelegate_DepositBursary2Amt)
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositBursary2Amt_Label As String
        Get
            Dim strLabel As String = ""
            ' The fallback reads "Deposit Bursary 2Amt" exactly as written.
            If Not UserGetLabelDsc("EventDelegate_DepositBursary2Amt", strLabel) Then strLabel = EnsembleViewModel.GetTextString("DepositBursary2Amt", "Deposit Bursary 2Amt")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositBursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_DepositBursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_DepositBursary2Amt = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "DepositGoodsValue")>
    Public ReadOnly Property EventDelegate_DepositGoodsValue() As Decimal
        Get
            If isDesignMode Then
                Return 1
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Decimal-typed: a missing lookup reads as 0, and the Formatted property then
                ' shows a zero currency amount.
                Return If(LKvm Is Nothing, Nothing, LKvm.DepositGoodsValue)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositGoodsValue_Formatted As String
        Get
            Dim strOutput As String = ""
            ' A zero goods value is still formatted, for example £0.00 under en-GB, even though
            ' the Visible property hides the field in Full view.
            If Not UserGetFormattedValue("EventDelegate_DepositGoodsValue", strOutput) Then strOutput = String.Format("{0:c}", EventDelegate_DepositGoodsValue)
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositGoodsValue_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Deposit Goods Value" under the resource key DepositGoodsValue.
            If Not UserGetLabelDsc("EventDelegate_DepositGoodsValue", strLabel) Then strLabel = EnsembleViewModel.GetTextString("DepositGoodsValue", "Deposit Goods Value")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositGoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_DepositGoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_DepositGoodsValue = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "DepositVATValue")>
    Public ReadOnly Property EventDelegate_DepositVATValue() As Decimal
        Get
            If isDesignMode Then
                Return 1
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Decimal-typed like the other deposit figures: 0 with no lookup.
                Return If(LKvm Is Nothing, Nothing, LKvm.DepositVATValue)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositVATValue_Formatted As String
        Get
            Dim strOutput As String = ""
            ' Formatted with the current culture, while the captions come from the text resources.
            If Not UserGetFormattedValue("EventDelegate_DepositVATValue", strOutput) Then strOutput = String.Format("{0:c}", EventDelegate_DepositVATValue)
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositVATValue_Label As String
        Get
            Dim strLabel As String = ""
            ' The fallback reads "Deposit VATValue" exactly as written.
            If Not UserGetLabelDsc("EventDelegate_DepositVATValue", strLabel) Then strLabel = EnsembleViewModel.GetTextString("DepositVATValue", "Deposit VATValue")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositVATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_DepositVATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_DepositVATValue = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "DepositInvoiceTransID")>
    Public ReadOnly Property EventDelegate_DepositInvoiceTransID() As Guid?
        Get
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Typed Guid?. The comment in the Visible property below applies its HasValue rule
                ' to this key and to the later nullable fields.
                Return If(LKvm Is Nothing, Nothing, LKvm.DepositInvoiceTransID)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositInvoiceTransID_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Deposit Invoice Trans ID" under the resource key
            ' DepositInvoiceTransID.
            If Not UserGetLabelDsc("EventDelegate_DepositInvoiceTransID", strLabel) Then strLabel = EnsembleViewModel.GetTextString("DepositInvoiceTransID", "Deposit Invoice Trans ID")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DepositInvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_DepositInvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        ' Hidden in Full view when there is no value. The same rule applies to
                        ' each nullable Guid and nullable date below.
                        If Not EventDelegate_DepositInvoiceTransID.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "Fee")>
    Public ReadOnly Property EventDelegate_Fee() As Decimal
        Get
            If isDesignMode Then
                Return 1
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Decimal-typed: 0 with no lookup, and hidden in Full view while it is 0.
                Return If(LKvm Is Nothing, Nothing, LKvm.Fee)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Fee_Formatted As String
        Get
            Dim strOutput As String = ""
            ' For example, a fee of 150 under en-GB shows as £150.00.
            If Not UserGetFormattedValue("EventDelegate_Fee", strOutput) Then strOutput = String.Format("{0:c}", EventDelegate_Fee)
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Fee_Label As String
        Get
            Dim strLabel As String = ""
            ' Both the resource key and the fallback text are "Fee".
            If Not UserGetLabelDsc("EventDelegate_Fee", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Fee", "Fee")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Fee_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Fee")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_Fee = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "DiscountCodeAmt")>
    Public ReadOnly Property EventDelegate_DiscountCodeAmt() As Decimal
        Get
            If isDesignMode Then
                Return 1
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Decimal-typed: 0 with no lookup.
                Return If(LKvm Is Nothing, Nothing, LKvm.DiscountCodeAmt)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DiscountCodeAmt_Formatted As String
        Get
            Dim strOutput As String = ""
            ' Current-culture currency text; a user-defined format from UserGetFormattedValue
            ' replaces it completely.
            If Not UserGetFormattedValue("EventDelegate_DiscountCodeAmt", strOutput) Then strOutput = String.Format("{0:c}", EventDelegate_DiscountCodeAmt)
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DiscountCodeAmt_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Discount Code Amt" under the resource key DiscountCodeAmt.
            If Not UserGetLabelDsc("EventDelegate_DiscountCodeAmt", strLabel) Then strLabel = EnsembleViewModel.GetTextString("DiscountCodeAmt", "Discount Code Amt")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_DiscountCodeAmt = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "Bursary1Amt")>
    Public ReadOnly Property EventDelegate_Bursary1Amt() As Decimal
        Get
            If isDesignMode Then
                Return 1
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Decimal-typed: 0 until the lookup is loaded.
                Return If(LKvm Is Nothing, Nothing, LKvm.Bursary1Amt)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Bursary1Amt_Formatted As String
        Get
            Dim strOutput As String = ""
            If Not UserGetFormattedValue("EventDelegate_Bursary1Amt", strOutput) Then strOutput = String.Format("{0:c}", EventDelegate_Bursary1Amt)
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Bursary1Amt_Label As String
        Get
            Dim strLabel As String = ""
            ' The fallback reads "Bursary 1Amt" exactly as written.
            If Not UserGetLabelDsc("EventDelegate_Bursary1Amt", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_Bursary1Amt = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "Bursary2Amt")>
    Public ReadOnly Property EventDelegate_Bursary2Amt() As Decimal
        Get
            If isDesignMode Then
                Return 1
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Decimal-typed: 0 until the lookup is loaded.
                Return If(LKvm Is Nothing, Nothing, LKvm.Bursary2Amt)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Bursary2Amt_Formatted As String
        Get
            Dim strOutput As String = ""
            If Not UserGetFormattedValue("EventDelegate_Bursary2Amt", strOutput) Then strOutput = String.Format("{0:c}", EventDelegate_Bursary2Amt)
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Bursary2Amt_Label As String
        Get
            Dim strLabel As String = ""
            ' The fallback reads "Bursary 2Amt" exactly as written.
            If Not UserGetLabelDsc("EventDelegate_Bursary2Amt", strLabel) Then strLabel = EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_Bursary2Amt = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "GoodsValue")>
    Public ReadOnly Property EventDelegate_GoodsValue() As Decimal
        Get
            If isDesignMode Then
                Return 1
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Decimal-typed: 0 with no lookup, which the Full-view test hides.
                Return If(LKvm Is Nothing, Nothing, LKvm.GoodsValue)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_GoodsValue_Formatted As String
        Get
            Dim strOutput As String = ""
            ' Current-culture currency text, for example £12.00 for 12 under en-GB.
            If Not UserGetFormattedValue("EventDelegate_GoodsValue", strOutput) Then strOutput = String.Format("{0:c}", EventDelegate_GoodsValue)
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_GoodsValue_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Goods Value" under the resource key GoodsValue.
            If Not UserGetLabelDsc("EventDelegate_GoodsValue", strLabel) Then strLabel = EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_GoodsValue = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "VATValue")>
    Public ReadOnly Property EventDelegate_VATValue() As Decimal
        Get
            If isDesignMode Then
                Return 1
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Decimal-typed: 0 with no lookup.
                Return If(LKvm Is Nothing, Nothing, LKvm.VATValue)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_VATValue_Formatted As String
        Get
            Dim strOutput As String = ""
            If Not UserGetFormattedValue("EventDelegate_VATValue", strOutput) Then strOutput = String.Format("{0:c}", EventDelegate_VATValue)
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_VATValue_Label As String
        Get
            Dim strLabel As String = ""
            ' Both the resource key and the fallback text are "VATValue", without a space.
            If Not UserGetLabelDsc("EventDelegate_VATValue", strLabel) Then strLabel = EnsembleViewModel.GetTextString("VATValue", "VATValue")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_VATValue = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "InvoiceTransID")>
    Public ReadOnly Property EventDelegate_InvoiceTransID() As Guid?
        Get
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Typed Guid?. Hidden in Full view when HasValue is False.
                Return If(LKvm Is Nothing, Nothing, LKvm.InvoiceTransID)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_InvoiceTransID_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Invoice Trans ID" under the resource key InvoiceTransID.
            If Not UserGetLabelDsc("EventDelegate_InvoiceTransID", strLabel) Then strLabel = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If Not EventDelegate_InvoiceTransID.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "InterestSource")>
    Public ReadOnly Property EventDelegate_InterestSource() As Guid?
        Get
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Typed Guid?, read from the cached lookup.
                Return If(LKvm Is Nothing, Nothing, LKvm.InterestSource)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_InterestSource_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Interest Source" under the resource key InterestSource.
            If Not UserGetLabelDsc("EventDelegate_InterestSource", strLabel) Then strLabel = EnsembleViewModel.GetTextString("InterestSource", "Interest Source")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_InterestSource_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If Not EventDelegate_InterestSource.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "AdditionalInformationForm")>
    Public ReadOnly Property EventDelegate_AdditionalInformationForm() As Guid?
        Get
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Typed Guid?, read from the cached lookup.
                Return If(LKvm Is Nothing, Nothing, LKvm.AdditionalInformationForm)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_AdditionalInformationForm_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Additional Information Form" under the resource key
            ' AdditionalInformationForm.
            If Not UserGetLabelDsc("EventDelegate_AdditionalInformationForm", strLabel) Then strLabel = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If Not EventDelegate_AdditionalInformationForm.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "OfferDate")>
    Public ReadOnly Property EventDelegate_OfferDate() As DateTime?
        Get
            If isDesignMode Then
                Return "01-Jan-2000"
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Typed DateTime?. The Formatted property below leaves the text blank when it has
                ' no value.
                Return If(LKvm Is Nothing, Nothing, LKvm.OfferDate)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_OfferDate_Formatted As String
        Get
            Dim strOutput As String = ""
            If Not UserGetFormattedValue("EventDelegate_OfferDate", strOutput) Then
                ' Formats only when HasValue is True, under the UI culture as for the other dates.
                If EventDelegate_OfferDate.HasValue Then strOutput = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_OfferDate)
            End If
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_OfferDate_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Offer Date" under the resource key OfferDate.
            If Not UserGetLabelDsc("EventDelegate_OfferDate", strLabel) Then strLabel = EnsembleViewModel.GetTextString("OfferDate", "Offer Date")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If Not EventDelegate_OfferDate.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "InviteDate")>
    Public ReadOnly Property EventDelegate_InviteDate() As DateTime?
        Get
            If isDesignMode Then
                Return "01-Jan-2000"
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Typed DateTime?, read from the cached lookup.
                Return If(LKvm Is Nothing, Nothing, LKvm.InviteDate)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_InviteDate_Formatted As String
        Get
            Dim strOutput As String = ""
            If Not UserGetFormattedValue("EventDelegate_InviteDate", strOutput) Then
                ' Blank text without a value, otherwise dd-MMM-yy under the UI culture.
                If EventDelegate_InviteDate.HasValue Then strOutput = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_InviteDate)
            End If
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_InviteDate_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Invite Date" under the resource key InviteDate.
            If Not UserGetLabelDsc("EventDelegate_InviteDate", strLabel) Then strLabel = EnsembleViewModel.GetTextString("InviteDate", "Invite Date")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_InviteDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_InviteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If Not EventDelegate_InviteDate.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "ChangeRequestDate")>
    Public ReadOnly Property EventDelegate_ChangeRequestDate() As DateTime?
        Get
            If isDesignMode Then
                Return "01-Jan-2000"
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Typed DateTime?, read from the cached lookup.
                Return If(LKvm Is Nothing, Nothing, LKvm.ChangeRequestDate)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ChangeRequestDate_Formatted As String
        Get
            Dim strOutput As String = ""
            If Not UserGetFormattedValue("EventDelegate_ChangeRequestDate", strOutput) Then
                ' Blank text without a value, otherwise dd-MMM-yy under the UI culture.
                If EventDelegate_ChangeRequestDate.HasValue Then strOutput = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_ChangeRequestDate)
            End If
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ChangeRequestDate_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Change Request Date" under the resource key ChangeRequestDate.
            If Not UserGetLabelDsc("EventDelegate_ChangeRequestDate", strLabel) Then strLabel = EnsembleViewModel.GetTextString("ChangeRequestDate", "Change Request Date")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ChangeRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If Not EventDelegate_ChangeRequestDate.HasValue Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEventDelegate", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property EventDelegate_ChangeRequestInfo() As String
        Get
            If isDesignMode Then
                Return "(ChangeRequestInfo Value)"
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' String-typed If: Nothing until the lookup is loaded, and hidden in Full view
                ' while it is Nothing or "".
                Return If(LKvm Is Nothing, Nothing, LKvm.ChangeRequestInfo)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ChangeRequestInfo_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Change Request Info" under the resource key ChangeRequestInfo.
            If Not UserGetLabelDsc("EventDelegate_ChangeRequestInfo", strLabel) Then strLabel = EnsembleViewModel.GetTextString("ChangeRequestInfo", "Change Request Info")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ChangeRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_ChangeRequestInfo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblEvent, but the value still comes from the booking lookup like the
    ''' fields above.
    ''' </summary>
    <VSEditor("tblEvent", "EventDsc", MaxLength:=100)>
    Public ReadOnly Property EventDelegate_EventDsc() As String
        Get
            If isDesignMode Then
                Return "(EventDsc Value)"
            Else
                Dim ldp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' String-typed If: Nothing with no lookup.
                Return If(ldp Is Nothing, Nothing, ldp.EventDsc)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_EventDsc_Label As String
        Get
            Dim strLabel As String = ""
            ' The fallback caption is the shorter "Event", not "Event Dsc", under the resource key
            ' EventDsc.
            If Not UserGetLabelDsc("EventDelegate_EventDsc", strLabel) Then strLabel = EnsembleViewModel.GetTextString("EventDsc", "Event")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_EventDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_EventDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_EventDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblEvent", "ServiceType")>
    Public ReadOnly Property EventDelegate_ServiceType() As Guid
        Get
            If isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Guid-typed, so there is no empty case, and under SystemLogic it is shown in
                ' every view mode.
                Return If(LKvm Is Nothing, Nothing, LKvm.ServiceType)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ServiceType_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Service Type" under the resource key ServiceType.
            If Not UserGetLabelDsc("EventDelegate_ServiceType", strLabel) Then strLabel = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblContact, but the value is read from the booking lookup.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property EventDelegate_FirstName() As String
        Get
            If isDesignMode Then
                Return "(FirstName Value)"
            Else
                Dim ldp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' String-typed If: Nothing with no lookup. The length of 30 in the attribute is
                ' not applied here, because the value is only read.
                Return If(ldp Is Nothing, Nothing, ldp.FirstName)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_FirstName_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "First Name" under the resource key FirstName.
            If Not UserGetLabelDsc("EventDelegate_FirstName", strLabel) Then strLabel = EnsembleViewModel.GetTextString("FirstName", "First Name")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_FirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property EventDelegate_LastName() As String
        Get
            If isDesignMode Then
                Return "(LastName Value)"
            Else
                Dim ldp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Same rules as EventDelegate_FirstName: Nothing until loaded, and hidden in Full
                ' view while it is Nothing or "".
                Return If(ldp Is Nothing, Nothing, ldp.LastName)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_LastName_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Last Name" under the resource key LastName.
            If Not UserGetLabelDsc("EventDelegate_LastName", strLabel) Then strLabel = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        If EventDelegate_LastName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property EventDelegate_BlockAllCommunication() As Boolean
        Get
            If isDesignMode Then
                Return False
            Else
                Dim ldp As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Uses an explicit False when no lookup is loaded.
                Return If(ldp Is Nothing, False, ldp.BlockAllCommunication)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_BlockAllCommunication_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Block All Communication" under the resource key
            ' BlockAllCommunication.
            If Not UserGetLabelDsc("EventDelegate_BlockAllCommunication", strLabel) Then strLabel = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Under SystemLogic this is shown in every view mode. A False value, whether read from the
    ''' lookup or supplied because none is loaded, does not hide it.
    ''' </summary>
    Public ReadOnly Property EventDelegate_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' No table is named in the attribute. The value comes from the booking lookup and is Nothing
    ''' when that lookup has none.
    ''' </summary>
    <VSEditor("", "TransValue")>
    Public ReadOnly Property EventDelegate_TransValue() As Decimal?
        Get
            If isDesignMode Then
                Return 1
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' The result has the property's Decimal? type, so the Formatted and Visible
                ' properties below handle an empty value differently from the plain Decimal
                ' amounts above.
                Return If(LKvm Is Nothing, Nothing, LKvm.TransValue)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_TransValue_Formatted As String
        Get
            Dim strOutput As String = ""
            ' String.Format renders a Nothing argument as "", so a missing value shows as empty
            ' text rather than a zero amount.
            If Not UserGetFormattedValue("EventDelegate_TransValue", strOutput) Then strOutput = String.Format("{0:c}", EventDelegate_TransValue)
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_TransValue_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Trans Value" under the resource key TransValue.
            If Not UserGetLabelDsc("EventDelegate_TransValue", strLabel) Then strLabel = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        ' For a Decimal?, the = 0 test gives Nothing when there is no value, and
                        ' If treats that as False. A missing total therefore stays visible in Full
                        ' view, while an exact zero is hidden.
                        If EventDelegate_TransValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("", "PaidValue")>
    Public ReadOnly Property EventDelegate_PaidValue() As Decimal?
        Get
            If isDesignMode Then
                Return 1
            Else
                Dim LKvm As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                ' Same handling as EventDelegate_TransValue: the result is a Decimal?.
                Return If(LKvm Is Nothing, Nothing, LKvm.PaidValue)
            End If
        End Get
    End Property
    Public ReadOnly Property EventDelegate_PaidValue_Formatted As String
        Get
            Dim strOutput As String = ""
            ' As with TransValue, an empty value formats to "", while a value of 0 formats as a
            ' zero amount, for example £0.00 under en-GB.
            If Not UserGetFormattedValue("EventDelegate_PaidValue", strOutput) Then strOutput = String.Format("{0:c}", EventDelegate_PaidValue)
            Return strOutput
        End Get
    End Property
    Public ReadOnly Property EventDelegate_PaidValue_Label As String
        Get
            Dim strLabel As String = ""
            ' Caption fallback "Paid Value" under the resource key PaidValue.
            If Not UserGetLabelDsc("EventDelegate_PaidValue", strLabel) Then strLabel = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property EventDelegate_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.Full) Then
                        ' Same as TransValue: a missing value stays visible in Full view, and an
                        ' exact zero is hidden.
                        If EventDelegate_PaidValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

#Region "Design Mode Support"


    ''' <summary>
    ''' Each read builds a new instance with a new collection, so two reads return different
    ''' objects, and each instance sits in its own collection's vmList.
    ''' </summary>
    Public Shared ReadOnly Property EventEvidenceViewModel_DesignMode() As EventEvidenceViewModel
        Get
            ' Design-time instance. It is created attached to a new, empty collection so
            ' ParentCollection is not Nothing, and it gets a blank model.
            Dim vm As New EventEvidenceViewModel(New EventEvidenceViewModelCollection, True)
            Dim model As New EventEvidenceModel
            ' ItemModelBase is set directly, so no property setter runs and nothing is marked
            ' modified.
            vm.ItemModelBase = model
            Return vm
        End Get
    End Property
#End Region

#Region "Data Access"

    ''' <summary>
    ''' Sets the ID property before delegating, because the parameterless overload always loads by
    ''' the ID property.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As System.Threading.Tasks.Task(Of ServerReplyContext)
        ' Me.ID is overwritten before the load. If the load then fails, ID names the requested
        ' record while ItemModel still holds whatever was loaded before.
        Me.ID = ID
        ' Delegates to the mask-only overload, which reads Me.ID as the key for the proxy call.
        Return Await GetItem(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Populates the ViewModel with data from the database
    ''' </summary>
    ''' <returns>ServerReplyContext</returns>
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no refresh is needed, this returns a new ServerReplyContext without calling the
        ' proxy or touching the model. IncludeDependantsMask is still stored first, so the mask is
        ' kept even on this early return.
        If Not UpdateRequired() Then Return New ServerReplyContext
        ' Lookups are loaded here only for a standalone item; an item that belongs to a collection
        ' skips this step. LookupsLoaded makes the load happen at most once per instance unless it
        ' reports False.
        If ParentCollection Is Nothing Then
            ' Reached only when ParentCollection is Nothing. A False result stored in
            ' LookupsLoaded makes the next GetItem call try again.
            If Not LookupsLoaded Then
                LookupsLoaded = Await LoadLookups()
            End If
        End If
        ' Runs after any lookup load and before the proxy call, so it sees the lookups in place
        ' but not yet the new model.
        BeforeGetItem()

        ' A new proxy is created for each load; nothing is kept between calls.
        Dim csp = New DataProxy.EventEvidenceProxy
        ' Awaits the server for the record with Me.ID. Only the reply's Success, Model,
        ' ErrorContext and ResultInformation are used below.
        Dim server_reply As ServerModelReplyContext(Of EventEvidenceModel) = Await csp.GetEventEvidenceAsync(ID, False)
        If server_reply.Success Then
            ' A successful reply with no model means no record has this ID. It is turned into a
            ' failure with a not-found message, so callers only need to test Success.
            If server_reply.Model Is Nothing Then
                server_reply.ResultInformation = ""
                server_reply.Success = False
                server_reply.ErrorContext = New ErrorContext(String.Format("EventEvidence with ID {0} not found", ID), "", "")
                ' Converts the typed reply into the plain ServerReplyContext this method returns,
                ' carrying the not-found error set just above.
                Return server_reply.ToServerReplyContext
            End If
            ' On any failed reply the existing ItemModel is kept as it was and Modified is not
            ' reset.
            ItemModel = server_reply.Model
            ' The model is assigned before LoadLinkedTables and AfterGetItem so both hooks work on
            ' the newly loaded record.
            LoadLinkedTables()
            AfterGetItem()
            ' One notice after both hooks, rather than one per field, so a bound view refreshes
            ' against the loaded record.
            RaisePropertyChanged()
            ' Cleared last, so values set by AfterGetItem do not leave this item marked modified.
            ' Only this item's own flag is cleared. Setters on an attached item set
            ' ParentCollection.Modified instead, and that flag stays as it is.
            Modified = False
        End If
        ' Returns the converted reply for both success and failure. On failure the reply's own
        ' ErrorContext passes through unchanged.
        Return server_reply.ToServerReplyContext
    End Function

    ''' <summary>
    ''' The steps run in a fixed order: OKToSave, BeforeUpdateUserCode, the proxy update, then
    ''' AfterUpdateUserCode. The first failing step's reply is returned and the later steps are
    ''' skipped.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' OKToSave is called without Await and returns its reply directly. A failure here means
        ' BeforeUpdateUserCode and the proxy are never reached.
        Dim server_reply = OKToSave()
        If server_reply.Success Then
            ' Awaited only after OKToSave succeeded. Its reply replaces OKToSave's, so the caller
            ' sees the latest step's result.
            server_reply = Await BeforeUpdateUserCode()
            If server_reply.Success Then

                ' A new proxy for each save, as in GetItem.
                Dim dp = New DataProxy.EventEvidenceProxy()
                ' The whole ItemModel object is handed to the proxy, and the proxy's reply
                ' replaces the one from BeforeUpdateUserCode.
                server_reply = Await dp.UpdateEventEvidenceAsync(Me.ItemModel, False)
                ' If AfterUpdateUserCode fails, the record has already been written by the proxy,
                ' yet Modified stays True and the failure reply is returned.
                If server_reply.Success Then server_reply = Await AfterUpdateUserCode()
                If server_reply.Success Then
                    ' As in GetItem, only this item's own flag is cleared; an attached item's
                    ' ParentCollection.Modified is left set.
                    Modified = False
                    Return server_reply
                Else
                    Return server_reply
                End If

            Else
                Return server_reply
            End If
        End If
        ' Reached only when OKToSave failed, returning its reply unchanged.
        Return server_reply
    End Function


    ''' <summary>
    ''' Loads the ViewModel lookups
    ''' </summary>
    Public Overrides Async Function LoadLookups() As System.Threading.Tasks.Task(Of Boolean)

        'override this method in derived classes


        LookupsLoaded = True
        ' Sets LookupsLoaded itself and returns True. GetItem also stores the returned value in
        ' LookupsLoaded.
        Return Await Task.FromResult(True)

    End Function

    ''' <summary>
    ''' Loads the booking lookup for the current EventDelegate unless the cache already matches it.
    ''' On a failed reply it shows the error and leaves the cache untouched, so the next read of
    ''' EventDelegate_EventDelegateLK tries again.
    ''' </summary>
    Public Async Function EnsureEventDelegate_EventDelegateLKLoaded() As Task
        'loads the lookup if not loaded
        If m_EventDelegate_EventDelegateLK Is Nothing OrElse m_EventDelegate_EventDelegateLK.ID <> EventDelegate Then
            ' A new proxy for each load, created only after the cache check above has found it
            ' empty or stale.
            Dim dp = New EventDelegateProxy()
            ' EventDelegate is read once here as the request key. If it changes while the call is
            ' pending, the cached lookup will carry the older ID, and the next getter read sees
            ' the mismatch and loads again.
            Dim server_reply As ServerLKModelReplyContext(Of LKEventDelegateModel) = Await dp.EventDelegateLookupItemAsync(EventDelegate, False)
            If Not server_reply.Success Then
                ' Shows the error under the title "Lookup EventDelegate". When the getter's
                ' Task.Run started this load, the call is made from that background task.
                DisplayErrorMessage("Lookup EventDelegate", server_reply.ErrorContext, Nothing)
                Exit Function
            End If
            ' A new lookup view model wraps the reply's model rather than updating the old
            ' instance. Anything still holding the previous instance keeps the previous values.
            m_EventDelegate_EventDelegateLK = New LKEventDelegateViewModel With {.LKEventDelegateModel = server_reply.Model}
            ' When this runs from the getter's Task.Run it is on a thread-pool thread, so these
            ' notices are raised there. Only these two names and LookupPopulated are signalled by
            ' this method; the other EventDelegate_ properties get no change notice from it.
            RaisePropertyChanged("EventDelegate_EventDelegateLK")
            ' DisplayName is the only field property named here. The other EventDelegate_ values
            ' refresh when a binding reads them again.
            RaisePropertyChanged("EventDelegate_DisplayName")
            ' Called last, after the cache is replaced and both notices are raised, so anything it
            ' triggers reads the new lookup.
            LookupPopulated("EventDelegate_EventDelegateLK")
        End If
    End Function

#End Region
End Class
