' Exposes one data-point event record to bindings: six editable table fields, a long run of
' read-only contact fields taken from ContactID_ContactLK, and for most of them a caption, a
' visibility flag, and sometimes a tooltip or formatted text. Table-field getters read ItemModel
' first and fall back to the LK view model. Setters write only into ItemModel, raise change
' notices when the value changed, and then mark the model, the item and, when Attached, the parent
' collection as modified. The constructor wires the collection, both models and the flags before
' calling InitialiseViewModel. GetItemAsync fetches a model through DataPointEventProxy and clears
' Modified; SaveDataAsync chains hooks, the server update and a sync-table write driven by
' ItemModel's added, modified or deleted state.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DataPointEventViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Screen model for one data-point event. Its own fields read from ItemModel, or from the LK
    ''' view model when no model is loaded. The ContactID_ properties are read-only values taken
    ''' from ContactID_ContactLK.
    ''' </summary>
    Private m_ContactID_ContactLK As LKContactViewModel

    ''' <summary>
    ''' Typed view of ParentListCollection. CType returns Nothing when no collection is set, and
    ''' throws InvalidCastException if the base holds a different collection type.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As DataPointEventViewModelCollection
        Get
            ' RootViewModel, GetItemAsync and all six setters read this to tell a collection
            ' member from a standalone item. A setter dereferences it whenever Attached is True,
            ' and the constructor pairs Attach True with adding the item to this same collection's
            ' VmList, so the two stay consistent.
            Return CType(Me.ParentListCollection, DataPointEventViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view of ItemModelBase. Nothing means the event isn't loaded: getters then read from
    ''' the LK view model and setters ignore assignments.
    ''' </summary>
    Public Property ItemModel() As DataPointEventModel
        Get
            ' Every table getter and setter tests this before anything else. Assigning a model
            ' therefore switches all six fields from LK values to model values in one step, and
            ' setting it back to Nothing makes every setter ignore assignments again.
            Return CType(Me.ItemModelBase, DataPointEventModel)
        End Get
        Set(value As DataPointEventModel)
            ' Stores the model in the base field and raises no notice of its own. GetItemAsync
            ' assigns through here after a successful fetch, and only then loads linked tables,
            ' runs its after-load hook and clears Modified.
            Me.ItemModelBase = value
        End Set
    End Property


#Region "Table Fields"

    ''' <summary>
    ''' The string "ContactID" appears as the attribute column, the LK lookup key, the change-notice
    ''' name and the PropertyModified name, so renaming the column means changing it in each of
    ''' those places together.
    ''' </summary>
    <VSEditor("tblDataPointEvent", "ContactID")>
    Public Property ContactID() As System.Guid
        Get
            ' Checked first, so a designer never touches ItemModel or the LK view model and always
            ' sees the same fixed sample key for this field.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' ItemModel takes precedence. Only when no model is loaded is the value read from the
            ' LK view model by column name.
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.ContactID
            ElseIf Not Me.LKDataPointEventViewModel Is Nothing Then
                ' Reached only when ItemModel is Nothing. For this field the LK key matches the
                ' property name; DataPointEvent is the one table field whose fallback key differs
                ' from its own name.
                Return Me.LKDataPointEventViewModel.GetValue(Of System.Guid)("ContactID")
            End If
            ' With neither source, Nothing converts to the default value of the return type.
            Return Nothing
        End Get
        Set(value As System.Guid)
            ' With no ItemModel the assignment is dropped without notice, even if the LK view
            ' model holds a value.
            If Not Me.ItemModel Is Nothing Then
                ' Captured before ChangePropertyValue, so PropertyModified receives the value as
                ' it was before this assignment.
                Dim OrgData As System.Guid = Me.ItemModel.ContactID
                ' Notifications go out only when ChangePropertyValue returns True.
                ' ContactID_ContactIDLK is raised with the key, so anything bound to that name
                ' refreshes when the key changes.
                If Me.ChangePropertyValue(Me.ItemModel.ContactID, value, "ContactID") Then
                    ' The key notice goes out first and the lookup notice second. Both are skipped
                    ' when ChangePropertyValue reports no change, for example when the same
                    ' contact key is assigned again.
                    Me.RaisePropertyChanged("ContactID") : Me.RaisePropertyChanged("ContactID_ContactIDLK")
                End If
                ' This and the next three steps run whether or not the value changed. Assigning
                ' the same ContactID therefore still marks the model, the item and, when attached,
                ' the collection as modified.
                Me.ItemModel.MarkAsModified()
                ' Only an attached item flags its collection, because a detached item may have no
                ' ParentCollection.
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                ' The item flag is set whether or not the item is attached. In this class only
                ' GetItemAsync, after a successful load, and SaveDataAsync, after a successful
                ' update and after-update hook, clear it again.
                Me.Modified = True
                ' Called last, after every flag is set, with the field name, the value captured
                ' before the write and True. All six table setters pass True in this position and
                ' keep the same order.
                Me.PropertyModified("ContactID", OrgData, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption rule used by every _Label property: a caption from UserGetLabelDsc wins. Otherwise
    ''' the language string is used, with key "ContactID" and "Contact ID" as the default.
    ''' </summary>
    Public ReadOnly Property ContactID_Label() As String
        Get
            Dim Data As String = ""
            ' Data starts as "" and is returned unchanged when UserGetLabelDsc reports True, so a
            ' user caption can only come back through that argument. Only a False result leads to
            ' the language lookup.
            If Me.UserGetLabelDsc("ContactID", Data) = False Then Data = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' Visibility rule: Hide and Show from user code are final. With nothing specified the field
    ''' shows in every view mode. Any other result from UserCodeCheckVisibility hides it.
    ''' </summary>
    Public ReadOnly Property ContactID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both inner branches return True, so ViewMode makes no difference for this
                    ' key. The View-mode emptiness test that DataValue, DataXML and DateTime use
                    ' is absent for the three GUID fields.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A user tooltip is used unless it equals "". In VB a Nothing string also equals "", so
    ''' Nothing falls back to the language string too.
    ''' </summary>
    Public ReadOnly Property ContactID_ToolTip() As String
        Get
            Dim Data As String = Me.UserDefinedToolTip("ContactID")
            ' The tooltip key appends _ToolTip to the field name, which keeps it apart from the
            ' label key "ContactID". A user tooltip made of a single space is not equal to "" and
            ' is kept as it is.
            If Data = "" Then Data = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' Same column-name rule as ContactID: "DataPoint" is the attribute column, the LK key, the
    ''' notice name and the PropertyModified name.
    ''' </summary>
    <VSEditor("tblDataPointEvent", "DataPoint")>
    Public Property DataPoint() As System.Guid
        Get
            ' Design mode returns the same fixed sample GUID as ContactID and DataPointEvent,
            ' without reading either data source.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.DataPoint
            ElseIf Not Me.LKDataPointEventViewModel Is Nothing Then
                ' Consulted only while ItemModel is Nothing; once GetItemAsync assigns a model,
                ' this branch is no longer reached.
                Return Me.LKDataPointEventViewModel.GetValue(Of System.Guid)("DataPoint")
            End If
            ' With neither ItemModel nor an LK view model the property reports the default Guid
            ' instead of throwing.
            Return Nothing
        End Get
        Set(value As System.Guid)
            ' Same rules as ContactID: the assignment is dropped without an ItemModel, and the
            ' modified flags are set even for an unchanged value.
            If Not Me.ItemModel Is Nothing Then
                ' OrgData is read straight from ItemModel, not through this property's getter, so
                ' the design-mode branch cannot replace it with the sample value.
                Dim OrgData As System.Guid = Me.ItemModel.DataPoint
                If Me.ChangePropertyValue(Me.ItemModel.DataPoint, value, "DataPoint") Then
                    ' DataPoint_DataPointLK is raised alongside the key, so bindings on that name
                    ' refresh when the data point changes.
                    Me.RaisePropertyChanged("DataPoint") : Me.RaisePropertyChanged("DataPoint_DataPointLK")
                End If
                Me.ItemModel.MarkAsModified()
                ' Attached is fixed in the constructor, so an item built with Attach False never
                ' flags any collection from this setter, however often it is edited.
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' Example: changing DataPoint from key A to key B raises "DataPoint" and
                ' "DataPoint_DataPointLK", marks the model, item and attached collection modified,
                ' and then reports A to PropertyModified as the original value.
                Me.PropertyModified("DataPoint", OrgData, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Labels are recomputed on every read. Nothing here caches them or raises a notice when a user
    ''' caption or language string changes, so a binding shows the new text only after it re-reads
    ''' the property.
    ''' </summary>
    Public ReadOnly Property DataPoint_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("DataPoint", Data) = False Then Data = XperiosLanguage.GetLanguageString("DataPoint", "Data Point")
            Return Data
        End Get
    End Property

    Public ReadOnly Property DataPoint_Visible() As Boolean
        Get
            ' Same rule as ContactID_Visible: user code decides first, and Notspecified shows the
            ' field in every mode, including View mode when no data point is set.
            Select Case Me.UserCodeCheckVisibility("DataPoint")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DataPoint_ToolTip() As String
        Get
            Dim Data As String = Me.UserDefinedToolTip("DataPoint")
            ' With UserDefinedToolTip returning Nothing or "", the language lookup runs with key
            ' "DataPoint_ToolTip"; any other user text, even whitespace, is returned unchanged.
            If Data = "" Then Data = XperiosLanguage.GetLanguageString("DataPoint_ToolTip", "Enter Data Point")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' The attribute column is "DataPointEvent" while the LK fallback reads "ID", so this is the
    ''' one table field whose attribute column and fallback key differ.
    ''' </summary>
    <VSEditor("tblDataPointEvent", "DataPointEvent")>
    Public Property DataPointEvent() As System.Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not Me.ItemModel Is Nothing Then
                ' With a model loaded, this is the key that the parameterless GetItemAsync reloads
                ' and that UpdateLKDataAsync copies into the sync model or passes to the sync
                ' delete.
                Return Me.ItemModel.DataPointEvent
            ElseIf Not Me.LKDataPointEventViewModel Is Nothing Then
                ' The LK view model holds this key under "ID", not "DataPointEvent". Renaming
                ' either side breaks this fallback and the key-only reload in GetItemAsync.
                Return Me.LKDataPointEventViewModel.GetValue(Of System.Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(value As System.Guid)
            ' Same setter rules as ContactID. This is also the key that GetItemAsync and the
            ' sync-table delete use.
            If Not Me.ItemModel Is Nothing Then
                ' The original key is captured so PropertyModified can report it. Changing the key
                ' of a loaded item only rewrites ItemModel; nothing is fetched or reloaded from
                ' here.
                Dim OrgData As System.Guid = Me.ItemModel.DataPointEvent
                If Me.ChangePropertyValue(Me.ItemModel.DataPointEvent, value, "DataPointEvent") Then
                    ' Only the key itself is notified; no dependent property is raised with it.
                    Me.RaisePropertyChanged("DataPointEvent")
                End If
                Me.ItemModel.MarkAsModified()
                ' As with every table setter, the collection is flagged only for an attached item,
                ' after the model itself has been marked.
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("DataPointEvent", OrgData, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DataPointEvent_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("DataPointEvent", Data) = False Then Data = XperiosLanguage.GetLanguageString("DataPointEvent", "Data Point Event")
            Return Data
        End Get
    End Property

    Public ReadOnly Property DataPointEvent_Visible() As Boolean
        Get
            ' Notspecified shows the key in every mode; there is no test for an empty GUID in View
            ' mode.
            Select Case Me.UserCodeCheckVisibility("DataPointEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DataPointEvent_ToolTip() As String
        Get
            Dim Data As String = Me.UserDefinedToolTip("DataPointEvent")
            If Data = "" Then Data = XperiosLanguage.GetLanguageString("DataPointEvent_ToolTip", "Enter Data Point Event")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' The column is an Integer, so unlike the GUID and string fields its design-mode sample and
    ''' its no-source default are numbers.
    ''' </summary>
    <VSEditor("tblDataPointEvent", "DataValue")>
    Public Property DataValue() As Integer
        Get
            ' The design sample is 1 rather than 0, so DataValue_Visible keeps the field visible
            ' in a View-mode preview.
            If Bootstrapper.IsDesignMode = True Then Return 1
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.DataValue
            ElseIf Not Me.LKDataPointEventViewModel Is Nothing Then
                ' GetValue(Of Integer) reads the "DataValue" column when no model is loaded; the
                ' setter never writes back to the LK view model.
                Return Me.LKDataPointEventViewModel.GetValue(Of Integer)("DataValue")
            End If
            ' Nothing converts to 0 for Integer, so having no source and a stored 0 read the same.
            Return Nothing
        End Get
        Set(value As Integer)
            ' Same setter rules as ContactID; only DataValue itself is notified.
            If Not Me.ItemModel Is Nothing Then
                Dim OrgData As Integer = Me.ItemModel.DataValue
                ' ChangePropertyValue receives the model field, the new value and the name; only a
                ' True result sends the notice. There is no derived property to refresh alongside
                ' it.
                If Me.ChangePropertyValue(Me.ItemModel.DataValue, value, "DataValue") Then
                    Me.RaisePropertyChanged("DataValue")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' Example: setting 5 over a stored 3 raises "DataValue", marks all flags, then
                ' reports 3 as the original value.
                Me.PropertyModified("DataValue", OrgData, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DataValue_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("DataValue", Data) = False Then Data = XperiosLanguage.GetLanguageString("DataValue", "Data Value")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' In View mode a DataValue of 0 is hidden, so a recorded value of 0 is not shown there. In
    ''' every other mode the field shows.
    ''' </summary>
    Public ReadOnly Property DataValue_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DataValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example in View mode with no user rule: a DataValue of 7 or -3 shows
                            ' and 0 hides. With neither ItemModel nor an LK view model the getter
                            ' yields 0, so the field hides in that state too.
                            If Me.DataValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        ' In Edit and any other non-View mode the field shows even when DataValue
                        ' is 0.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DataValue_ToolTip() As String
        Get
            Dim Data As String = Me.UserDefinedToolTip("DataValue")
            ' Same fallback as the other tooltips: only a Nothing or "" user tooltip leads to the
            ' "DataValue_ToolTip" lookup.
            If Data = "" Then Data = XperiosLanguage.GetLanguageString("DataValue_ToolTip", "Enter Data Value")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' User formatting wins. Otherwise CoreFunctions.FormatXMLContent renders DataXML. The DataXML
    ''' setter raises this property, so it stays in step with edits.
    ''' </summary>
    Public ReadOnly Property DataXML_Formatted() As String
        Get
            Dim Data As String = ""
            ' When UserGetFormattedValue reports True its text is used even if empty. Otherwise
            ' FormatXMLContent receives DataXML, which is Nothing when neither source is set and
            ' the sample text in design mode.
            If Me.UserGetFormattedValue("DataXML", Data) = False Then Data = CoreFunctions.FormatXMLContent(Me.DataXML)
            Return Data
        End Get
    End Property


    ''' <summary>
    ''' MaxLength is carried on the attribute for the editor; this setter does not check length.
    ''' </summary>
    <VSEditor("tblDataPointEvent", "DataXML", MaxLength:=10000)>
    Public Property DataXML() As String
        Get
            ' The design sample is non-empty, so DataXML_Visible shows the field in a View-mode
            ' preview.
            If Bootstrapper.IsDesignMode = True Then Return "(DataXML Value)"
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.DataXML
            ElseIf Not Me.LKDataPointEventViewModel Is Nothing Then
                ' Read only while no model is loaded. The setter writes only to ItemModel, so this
                ' fallback always shows what the LK view model holds.
                Return Me.LKDataPointEventViewModel.GetValue(Of String)("DataXML")
            End If
            ' Returns Nothing, not "". DataXML_Visible still hides it in View mode, and
            ' DataXML_Formatted passes the Nothing on to FormatXMLContent.
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely: the old XML stays and no flag is set. An empty
            ' string is accepted like any other value.
            If Not value Is Nothing AndAlso Not Me.ItemModel Is Nothing Then
                ' Captured before the write, as in every setter, so PropertyModified reports the
                ' XML as it stood before this assignment.
                Dim OrgData As String = Me.ItemModel.DataXML
                ' Example: replacing "<a/>" with "" counts as a change, raises both notices and
                ' marks the item modified; assigning Nothing instead would have skipped this whole
                ' block.
                If Me.ChangePropertyValue(Me.ItemModel.DataXML, value, "DataXML") Then
                    ' DataXML_Formatted is derived from this field, so it is notified together
                    ' with it.
                    Me.RaisePropertyChanged("DataXML") : Me.RaisePropertyChanged("DataXML_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                ' The collection flag follows the same Attached rule as every other setter.
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("DataXML", OrgData, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DataXML_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("DataXML", Data) = False Then Data = XperiosLanguage.GetLanguageString("DataXML", "Data XML")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' In View mode, Nothing and "" both hide the field, since VB's = treats Nothing as equal to
    ''' "".
    ''' </summary>
    Public ReadOnly Property DataXML_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DataXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: DataXML " " (one space) is not equal to "" and stays
                            ' visible in View mode; Nothing and "" both hide.
                            If Me.DataXML = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DataXML_ToolTip() As String
        Get
            Dim Data As String = Me.UserDefinedToolTip("DataXML")
            ' Only a Nothing or "" user tooltip leads to the "DataXML_ToolTip" lookup.
            If Data = "" Then Data = XperiosLanguage.GetLanguageString("DataXML_ToolTip", "Enter Data XML")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' Format "dd-MMM-yy" under CurrentUICulture gives a two-digit day, that culture's abbreviated
    ''' month name and a two-digit year. The time of day is dropped. A value that was never set is
    ''' still formatted, not blanked.
    ''' </summary>
    Public ReadOnly Property DateTime_Formatted() As String
        Get
            Dim Data As String = ""
            ' A user format wins and is used as is. Otherwise the date is formatted even at
            ' Date.MinValue, which DateTime_Visible hides in View mode, so the formatted text can
            ' exist for a field that is not shown.
            If Me.UserGetFormattedValue("DateTime", Data) = False Then Data = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateTime)
            Return Data
        End Get
    End Property


    <VSEditor("tblDataPointEvent", "DateTime")>
    Public Property [DateTime]() As Date
        Get
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.DateTime
            ElseIf Not Me.LKDataPointEventViewModel Is Nothing Then
                ' The LK column is "DateTime", matching the property name, which is declared in
                ' brackets and read elsewhere as Me.DateTime.
                Return Me.LKDataPointEventViewModel.GetValue(Of Date)("DateTime")
            End If
            Return Nothing
        End Get
        Set(value As Date)
            ' Same setter rules as ContactID.
            If Not Me.ItemModel Is Nothing Then
                Dim OrgData As Date = Me.ItemModel.DateTime
                ' Only a True result raises the notices; the flags and PropertyModified below
                ' follow in every case.
                If Me.ChangePropertyValue(Me.ItemModel.DateTime, value, "DateTime") Then
                    ' DateTime_Formatted is derived from this value, so it is notified together
                    ' with it.
                    Me.RaisePropertyChanged("DateTime") : Me.RaisePropertyChanged("DateTime_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' PropertyModified receives the full Date captured before the write, time of day
                ' included, even though the formatted text shows only the date.
                Me.PropertyModified("DateTime", OrgData, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DateTime_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("DateTime", Data) = False Then Data = XperiosLanguage.GetLanguageString("DateTime", "Date Time")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' In View mode Date.MinValue counts as empty. That is also what the getter returns when
    ''' neither source is present.
    ''' </summary>
    Public ReadOnly Property DateTime_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: a value equal to Date.MinValue hides in View mode; any
                            ' later moment, even one tick later, shows.
                            If Me.DateTime = Date.MinValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DateTime_ToolTip() As String
        Get
            Dim Data As String = Me.UserDefinedToolTip("DateTime")
            ' Only a Nothing or "" user tooltip leads to the "DateTime_ToolTip" lookup.
            If Data = "" Then Data = XperiosLanguage.GetLanguageString("DateTime_ToolTip", "Enter Date Time")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' Typed view of LKViewModel, under the same CType rules as ItemModel: Nothing passes through
    ''' and a different type throws.
    ''' </summary>
    Public ReadOnly Property LKDataPointEventViewModel() As LKDataPointEventViewModel
        Get
            ' Every table getter's fallback goes through this cast. With LKViewModel Nothing those
            ' getters return their defaults; with an LKViewModel of another type the cast throws
            ' as soon as a getter reaches the fallback.
            Return CType(Me.LKViewModel, LKDataPointEventViewModel)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Delegates to the owning collection. A standalone item has no collection and returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                ' Each item asks its own collection, so all items of one collection report
                ' whatever that collection's RootViewModel returns.
                Return Me.ParentCollection.RootViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds an item that either belongs to a collection or stands alone. ParentCollection may be
    ''' Nothing only when Attach is False, because with Attach True the item is added to the
    ''' collection's VmList.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As DataPointEventViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)

        ' The untyped base field is set here, and the ParentCollection property reads it back
        ' through CType.
        Me.ParentListCollection = ParentCollection
        ' The ?. leaves ParentViewModel as Nothing for a standalone item instead of throwing.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        ' ItemModel may be Nothing here. Getters then fall back to LKViewModel, and setters do
        ' nothing until a model is loaded.
        Me.ItemModelBase = ItemModel
        ' Stored as given. If it is not an LKDataPointEventViewModel, the typed
        ' LKDataPointEventViewModel property throws when a getter falls back to it.
        Me.LKViewModel = LKViewModel
        ' Attached decides whether every setter also flags ParentCollection as modified.
        Me.Attached = Attach
        ' Stored as given; it defaults to False when the caller leaves it out.
        Me.ComplexViewModel = ComplexViewModel

        ' Added before InitialiseViewModel, so the item is already in the collection's list when
        ' initialisation runs.
        If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        ' ItemTypeDsc gets the fixed text "DataPointEvents" before InitialiseViewModel, after the
        ' item has been added to the collection list.
        Me.ItemTypeDsc = "DataPointEvents"
        ' Runs last, once the collection, both models, the flags and ItemTypeDsc are all in place.
        Me.InitialiseViewModel()

    End Sub


    ''' <summary>
    ''' Installs a fresh LKDataPointEventViewModel holding a new, empty LKDataPointEventModel,
    ''' replacing whatever LKViewModel held. Getters read from it only when ItemModel is Nothing.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()

        ' A new LK view model and a new, empty model are created on every call. Values held by the
        ' previous LK view model are no longer read by any getter here.
        Dim VM As New LKDataPointEventViewModel()
        VM.LKDataPointEventModel = New LKDataPointEventModel
        ' Assigned last, once its model is attached, so the getters never see the new LK view
        ' model without an LKDataPointEventModel.
        Me.LKViewModel = VM

    End Sub

    ''' <summary>
    ''' The contact fields have no setters and raise no notifications here, so they change only when
    ''' ContactID_ContactLK does. The string ones return Nothing when ContactID_ContactLK is
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property ContactID_ContactName() As String
        Get
            ' The design sample is non-empty, so a View-mode preview shows the name row.
            If Bootstrapper.IsDesignMode = True Then Return "(ContactName Value)"
            ' Read afresh on every access, with no copy kept. Changing ContactID does not refresh
            ' it, because the ContactID setter raises only "ContactID" and
            ' "ContactID_ContactIDLK".
            Return Me.ContactID_ContactLK?.ContactName
        End Get
    End Property

    ''' <summary>
    ''' The language key drops the ContactID_ prefix ("ContactName"), while user captions and
    ''' visibility rules are looked up with the prefix.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactName_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_ContactName", Data) = False Then Data = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' In View mode the name is hidden when it is Nothing or "", which includes the case where
    ''' ContactID_ContactLK is not set.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: a name of " " shows in View mode, while Nothing or ""
                            ' hides; in every other mode the row shows regardless.
                            If Me.ContactID_ContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A plain Boolean with no emptiness rule and no MaxLength; the attribute names tblContact and
    ''' column Individual.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property ContactID_Individual() As Boolean
        Get
            ' Design mode returns Nothing, which for a Boolean is False.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Return Me.ContactID_ContactLK?.Individual
        End Get
    End Property

    Public ReadOnly Property ContactID_Individual_Label() As String
        Get
            Dim Data As String = ""
            ' As for every contact field, user code is asked with the ContactID_ prefix and the
            ' language table without it, so "Individual" serves as both key and default text.
            If Me.UserGetLabelDsc("ContactID_Individual", Data) = False Then Data = XperiosLanguage.GetLanguageString("Individual", "Individual")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' Individual shows unless user code hides it; its value never affects visibility.
    ''' </summary>
    Public ReadOnly Property ContactID_Individual_Visible() As Boolean
        Get
            ' Both inner branches return True, so True and False values of Individual show alike.
            Select Case Me.UserCodeCheckVisibility("ContactID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 10 is attribute metadata only; the getter returns whatever text
    ''' ContactID_ContactLK holds, at any length.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property ContactID_Title() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Title Value)"
            ' Nothing when ContactID_ContactLK is Nothing, through the ?. operator.
            Return Me.ContactID_ContactLK?.Title
        End Get
    End Property

    Public ReadOnly Property ContactID_Title_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_Title", Data) = False Then Data = XperiosLanguage.GetLanguageString("Title", "Title")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' Same View-mode rule as ContactName: a Nothing or empty title is hidden.
    ''' </summary>
    Public ReadOnly Property ContactID_Title_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: a contact with no title hides this row in View mode while
                            ' the name rows stay visible.
                            If Me.ContactID_Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ContactID_FirstName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(FirstName Value)"
            ' Same read pattern as Title; FirstName, MiddleName and LastName each read their own
            ' member of ContactID_ContactLK.
            Return Me.ContactID_ContactLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property ContactID_FirstName_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_FirstName", Data) = False Then Data = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_FirstName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' FirstName, MiddleName and LastName are tested separately, so in View
                            ' mode a contact with only first and last names shows those two rows
                            ' and hides MiddleName.
                            If Me.ContactID_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same 30-character attribute limit as FirstName and LastName, not enforced by this read-only
    ''' getter.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property ContactID_MiddleName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(MiddleName Value)"
            Return Me.ContactID_ContactLK?.MiddleName
        End Get
    End Property

    Public ReadOnly Property ContactID_MiddleName_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_MiddleName", Data) = False Then Data = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_MiddleName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: a middle name of Nothing or "" hides this row in View mode,
                            ' even when both other name rows show.
                            If Me.ContactID_MiddleName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ContactID_LastName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LastName Value)"
            ' Returns Nothing when ContactID_ContactLK is Nothing, which the Visible rule below
            ' then treats as empty.
            Return Me.ContactID_ContactLK?.LastName
        End Get
    End Property

    Public ReadOnly Property ContactID_LastName_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_LastName", Data) = False Then Data = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_LastName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The emptiness test reads ContactID_LastName through its getter, so
                            ' in design mode the sample text keeps the row visible.
                            If Me.ContactID_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property ContactID_KnownAs() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(KnownAs Value)"
            ' KnownAs is held apart from the name parts; its 100-character attribute limit matches
            ' ContactName.
            Return Me.ContactID_ContactLK?.KnownAs
        End Get
    End Property

    Public ReadOnly Property ContactID_KnownAs_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_KnownAs", Data) = False Then Data = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_KnownAs_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' KnownAs is tested on its own, so a contact with names but no
                            ' known-as text shows the name rows and hides this one in View mode.
                            If Me.ContactID_KnownAs = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property ContactID_Email() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Email Value)"
            ' Email and WorkEmail read separate members of ContactID_ContactLK and are never
            ' merged here.
            Return Me.ContactID_ContactLK?.Email
        End Get
    End Property

    Public ReadOnly Property ContactID_Email_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_Email", Data) = False Then Data = XperiosLanguage.GetLanguageString("Email", "Email")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_Email_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Email and WorkEmail are tested independently; a contact with only a
                            ' work address shows WorkEmail and hides Email in View mode.
                            If Me.ContactID_Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property ContactID_WorkEmail() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(WorkEmail Value)"
            ' Nothing when ContactID_ContactLK is Nothing.
            Return Me.ContactID_ContactLK?.WorkEmail
        End Get
    End Property

    Public ReadOnly Property ContactID_WorkEmail_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_WorkEmail", Data) = False Then Data = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_WorkEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ContactID_WorkEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 256 is metadata only; no URL format is checked here.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property ContactID_WebSiteURL() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(WebSiteURL Value)"
            Return Me.ContactID_ContactLK?.WebSiteURL
        End Get
    End Property

    Public ReadOnly Property ContactID_WebSiteURL_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_WebSiteURL", Data) = False Then Data = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_WebSiteURL_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Any non-empty text shows in View mode, whatever its format.
                            If Me.ContactID_WebSiteURL = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' LandLine1, LandLine2, Mobile1 and Mobile2 all carry a 20-character attribute limit and are
    ''' read as plain text.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine1() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LandLine1 Value)"
            Return Me.ContactID_ContactLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property ContactID_LandLine1_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_LandLine1", Data) = False Then Data = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_LandLine1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Phone numbers are compared as text: "0" is not equal to "" and so
                            ' still shows in View mode.
                            If Me.ContactID_LandLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine2() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LandLine2 Value)"
            Return Me.ContactID_ContactLK?.LandLine2
        End Get
    End Property

    Public ReadOnly Property ContactID_LandLine2_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_LandLine2", Data) = False Then Data = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_LandLine2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: a contact with one landline hides LandLine2 in View mode
                            ' while LandLine1 stays visible.
                            If Me.ContactID_LandLine2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile1() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Mobile1 Value)"
            ' Nothing when ContactID_ContactLK is Nothing, like every string field in this group.
            Return Me.ContactID_ContactLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property ContactID_Mobile1_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_Mobile1", Data) = False Then Data = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_Mobile1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ContactID_Mobile1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile2() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Mobile2 Value)"
            Return Me.ContactID_ContactLK?.Mobile2
        End Get
    End Property

    Public ReadOnly Property ContactID_Mobile2_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_Mobile2", Data) = False Then Data = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_Mobile2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Each mobile row is judged on its own value only.
                            If Me.ContactID_Mobile2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AddressLine1, AddressLine2, Town and County all carry a 50-character attribute limit.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine1() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(AddressLine1 Value)"
            Return Me.ContactID_ContactLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property ContactID_AddressLine1_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_AddressLine1", Data) = False Then Data = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_AddressLine1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Each address part is judged on its own, so a partial address shows
                            ' only its filled rows in View mode.
                            If Me.ContactID_AddressLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine2() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(AddressLine2 Value)"
            Return Me.ContactID_ContactLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property ContactID_AddressLine2_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_AddressLine2", Data) = False Then Data = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_AddressLine2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ContactID_AddressLine2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property ContactID_Town() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Town Value)"
            ' Read directly from ContactID_ContactLK with no trimming or formatting.
            Return Me.ContactID_ContactLK?.Town
        End Get
    End Property

    Public ReadOnly Property ContactID_Town_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_Town", Data) = False Then Data = XperiosLanguage.GetLanguageString("Town", "Town")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_Town_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ContactID_Town = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property ContactID_County() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(County Value)"
            ' Same pattern as Town: Nothing when ContactID_ContactLK is Nothing.
            Return Me.ContactID_ContactLK?.County
        End Get
    End Property

    Public ReadOnly Property ContactID_County_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_County", Data) = False Then Data = XperiosLanguage.GetLanguageString("County", "County")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_County_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ContactID_County = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 10 is attribute metadata only; no post-code format is checked.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property ContactID_PostCode() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(PostCode Value)"
            Return Me.ContactID_ContactLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property ContactID_PostCode_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_PostCode", Data) = False Then Data = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_PostCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ContactID_PostCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 3 is attribute metadata only; the getter returns the stored code as it is.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property ContactID_CountryCode() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(CountryCode Value)"
            Return Me.ContactID_ContactLK?.CountryCode
        End Get
    End Property

    Public ReadOnly Property ContactID_CountryCode_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_CountryCode", Data) = False Then Data = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_CountryCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: a code of "  " (two spaces) is not equal to "" and shows in
                            ' View mode.
                            If Me.ContactID_CountryCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property ContactID_CreatedDate() As Date
        Get
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            ' CreatedDate is a plain Date here, unlike ActiveToDate and AnonymisedDate, which keep
            ' their Nothing state.
            Return Me.ContactID_ContactLK?.CreatedDate
        End Get
    End Property

    ''' <summary>
    ''' Same "dd-MMM-yy" format under CurrentUICulture as DateTime. There is no HasValue test,
    ''' because this property is a plain Date.
    ''' </summary>
    Public ReadOnly Property ContactID_CreatedDate_Formatted() As String
        Get
            Dim Data As String = ""
            ' There is no HasValue guard, so Date.MinValue is formatted too, although the Visible
            ' rule hides that value in View mode.
            If Me.UserGetFormattedValue("ContactID_CreatedDate", Data) = False Then Data = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_CreatedDate)
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_CreatedDate_Label() As String
        Get
            Dim Data As String = ""
            ' Language key "CreatedDate" with the ContactID_ prefix dropped, as for every contact
            ' caption.
            If Me.UserGetLabelDsc("ContactID_CreatedDate", Data) = False Then Data = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_CreatedDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Date.MinValue is the empty marker for this plain Date in View mode.
                            If Me.ContactID_CreatedDate = Date.MinValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property ContactID_ActiveToDate() As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            ' Because this is Date?, both an absent date and an absent ContactID_ContactLK come
            ' back as Nothing, and HasValue tells them apart from any real date.
            Return Me.ContactID_ContactLK?.ActiveToDate
        End Get
    End Property

    ''' <summary>
    ''' Both conditions must hold: no user format, and a date present. Otherwise Data stays "", so a
    ''' missing date shows as blank.
    ''' </summary>
    Public ReadOnly Property ContactID_ActiveToDate_Formatted() As String
        Get
            Dim Data As String = ""
            ' The single-line If nests, so formatting needs both a False from
            ' UserGetFormattedValue and a present date; if user code supplies a format, its text
            ' is used even when the date is absent.
            If Me.UserGetFormattedValue("ContactID_ActiveToDate", Data) = False Then If Me.ContactID_ActiveToDate.HasValue = True Then Data = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_ActiveToDate)
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_ActiveToDate_Label() As String
        Get
            Dim Data As String = ""
            ' Language key "ActiveToDate", default "Active To Date".
            If Me.UserGetLabelDsc("ContactID_ActiveToDate", Data) = False Then Data = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_ActiveToDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field is hidden only when the date is absent, not
                            ' for any particular date value.
                            If Me.ContactID_ActiveToDate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property ContactID_ContactCategory() As Integer
        Get
            ' Design mode returns Nothing, which for an Integer is 0, so a View-mode preview hides
            ' the category row.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Return Me.ContactID_ContactLK?.ContactCategory
        End Get
    End Property


    ''' <summary>
    ''' User format wins. Otherwise the category is named in fixed English text, not through
    ''' XperiosLanguage, and a value not listed returns "".
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_Formatted() As String
        Get
            Dim Data As String = ""
            If Me.UserGetFormattedValue("ContactID_ContactCategory", Data) = False Then
                ' The Integer is compared against each enum member's value. Example: a category
                ' equal to ContactModel.ContactCategoryEnum.Booker gives "Booker".
                Select Case Me.ContactID_ContactCategory
                    Case ContactModel.ContactCategoryEnum.None : Data = "None"
                    Case ContactModel.ContactCategoryEnum.User : Data = "User"
                    Case ContactModel.ContactCategoryEnum.XperiosTeacher : Data = "XperiosTeacher"
                    Case ContactModel.ContactCategoryEnum.Prospect : Data = "Prospect"
                    Case ContactModel.ContactCategoryEnum.Centre : Data = "Centre"
                    Case ContactModel.ContactCategoryEnum.Repairer : Data = "Repairer"
                    Case ContactModel.ContactCategoryEnum.Debtor : Data = "Debtor"
                    Case ContactModel.ContactCategoryEnum.ParentGuardian : Data = "ParentGuardian"
                    Case ContactModel.ContactCategoryEnum.Teacher : Data = "Teacher"
                    Case ContactModel.ContactCategoryEnum.XperiosCustomer : Data = "XperiosCustomer"
                    Case ContactModel.ContactCategoryEnum.Creditor : Data = "Creditor"
                    Case ContactModel.ContactCategoryEnum.Pupil : Data = "Pupil"
                    Case ContactModel.ContactCategoryEnum.Booker : Data = "Booker"
                    Case ContactModel.ContactCategoryEnum.School : Data = "School"
                    Case ContactModel.ContactCategoryEnum.XperiosUser : Data = "XperiosUser"
                    ' Any value equal to none of the fifteen members yields "".
                    Case Else : Data = ""
                End Select
            End If
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_ContactCategory", Data) = False Then Data = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a category value of 0 hides the field.
                            If Me.ContactID_ContactCategory = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility for each category option follows user code alone; view mode plays no part, and
    ''' Notspecified shows the option.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactCategory_None_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            ' Reached only for a CheckVisibilityEnum value other than Hide, Show and Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_User_Visible() As Boolean
        Get
            ' User code addresses each option as ContactID_ContactCategory_ followed by the option
            ' name. Returning Hide for "ContactID_ContactCategory_User" hides only that option,
            ' not the category field.
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_User")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_XperiosTeacher_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_XperiosTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Prospect_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Prospect")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Centre_Visible() As Boolean
        Get
            ' Same rule as the other options: Hide hides, Show or Notspecified shows.
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Centre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Repairer_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Repairer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Debtor_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_ParentGuardian_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_ParentGuardian")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Teacher_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Teacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_XperiosCustomer_Visible() As Boolean
        Get
            ' Only Hide from user code removes this option; no data value plays a part.
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_XperiosCustomer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Creditor_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Creditor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Pupil_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Pupil")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Booker_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_School_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_School")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_XperiosUser_Visible() As Boolean
        Get
            ' Last of the fifteen option rules, one for each name
            ' ContactID_ContactCategory_Formatted can produce apart from "".
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactCategory_XperiosUser")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property ContactID_Notes() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Notes Value)"
            ' MaxLength 10000 is attribute metadata only; the notes text is passed through whole.
            Return Me.ContactID_ContactLK?.Notes
        End Get
    End Property

    Public ReadOnly Property ContactID_Notes_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_Notes", Data) = False Then Data = XperiosLanguage.GetLanguageString("Notes", "Notes")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_Notes_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Notes hide in View mode only when Nothing or ""; a note of a single
                            ' line break is not equal to "" and shows.
                            If Me.ContactID_Notes = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ContactID_ZendevioContactID() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A Guid? passes through ?. unchanged, so HasValue in the Visible rule is False both
            ' when the contact has no value and when ContactID_ContactLK is Nothing.
            Return Me.ContactID_ContactLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property ContactID_ZendevioContactID_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_ZendevioContactID", Data) = False Then Data = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field is hidden only when no GUID is present.
                            If Me.ContactID_ZendevioContactID.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property ContactID_BusinessType() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same nullable rule as the GUID above: Nothing for an absent value or an absent
            ' ContactID_ContactLK.
            Return Me.ContactID_ContactLK?.BusinessType
        End Get
    End Property

    Public ReadOnly Property ContactID_BusinessType_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_BusinessType", Data) = False Then Data = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_BusinessType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only an absent value hides the row; any GUID present shows it.
                            If Me.ContactID_BusinessType.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property ContactID_Longitude() As Single
        Get
            ' The design sample is 1, not 0, so a View-mode preview shows the row.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Me.ContactID_ContactLK?.Longitude
        End Get
    End Property

    ''' <summary>
    ''' String.Format without a provider uses CurrentCulture, not CurrentUICulture as the date
    ''' fields do. For example, 1.5 shows as "1,5" under a culture with a comma as decimal
    ''' separator.
    ''' </summary>
    Public ReadOnly Property ContactID_Longitude_Formatted() As String
        Get
            Dim Data As String = ""
            ' Default Single formatting under CurrentCulture. Example: -0.25 shows as "-0.25" with
            ' a point separator and as "-0,25" with a comma.
            If Me.UserGetFormattedValue("ContactID_Longitude", Data) = False Then Data = String.Format("{0}", Me.ContactID_Longitude)
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_Longitude_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_Longitude", Data) = False Then Data = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' In View mode a longitude of exactly 0 is hidden.
    ''' </summary>
    Public ReadOnly Property ContactID_Longitude_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Negative zero equals 0 for a Single and hides too; 0.0001 shows.
                            If Me.ContactID_Longitude = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property ContactID_Latitude() As Single
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Me.ContactID_ContactLK?.Latitude
        End Get
    End Property

    ''' <summary>
    ''' Same culture rule as longitude: CurrentCulture decides the decimal separator.
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Formatted() As String
        Get
            Dim Data As String = ""
            ' A user format wins; otherwise the same default Single formatting as longitude is
            ' used.
            If Me.UserGetFormattedValue("ContactID_Latitude", Data) = False Then Data = String.Format("{0}", Me.ContactID_Latitude)
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_Latitude_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_Latitude", Data) = False Then Data = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' In View mode a latitude of exactly 0 is hidden.
    ''' </summary>
    Public ReadOnly Property ContactID_Latitude_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: latitude 0 hides in View mode while a non-zero longitude
                            ' for the same contact still shows.
                            If Me.ContactID_Latitude = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ContactID_BlockAllCommunication() As Boolean
        Get
            ' Design mode returns Nothing, which for a Boolean is False.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Return Me.ContactID_ContactLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property ContactID_BlockAllCommunication_Label() As String
        Get
            Dim Data As String = ""
            ' Language key "BlockAllCommunication", default "Block All Communication".
            If Me.UserGetLabelDsc("ContactID_BlockAllCommunication", Data) = False Then Data = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' This flag shows unless user code hides it; its value never affects visibility.
    ''' </summary>
    Public ReadOnly Property ContactID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ContactID_Tags() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Tags Value)"
            ' MaxLength 4000 is attribute metadata only; tags are returned as one string, not
            ' split.
            Return Me.ContactID_ContactLK?.Tags
        End Get
    End Property

    Public ReadOnly Property ContactID_Tags_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_Tags", Data) = False Then Data = XperiosLanguage.GetLanguageString("Tags", "Tags")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_Tags_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Tags are compared as one string, so a value of "," is non-empty and
                            ' shows in View mode.
                            If Me.ContactID_Tags = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactID_Archive_Label() As String
        Get
            Dim Data As String = ""
            ' User code is asked with "ContactID_Archive" and the language table with "Archive",
            ' the same prefix rule as every other contact caption.
            If Me.UserGetLabelDsc("ContactID_Archive", Data) = False Then Data = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' Shows unless user code hides it; view mode makes no difference.
    ''' </summary>
    Public ReadOnly Property ContactID_Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property ContactID_AnonymisedDate() As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then Return "01-Jan-2000"
            ' Nothing when the contact has no value or ContactID_ContactLK is Nothing.
            Return Me.ContactID_ContactLK?.AnonymisedDate
        End Get
    End Property

    Public ReadOnly Property ContactID_AnonymisedDate_Formatted() As String
        Get
            Dim Data As String = ""
            ' Blank unless a date is present and no user format applies; a present date uses the
            ' same dd-MMM-yy CurrentUICulture pattern as the other dates.
            If Me.UserGetFormattedValue("ContactID_AnonymisedDate", Data) = False Then If Me.ContactID_AnonymisedDate.HasValue = True Then Data = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_AnonymisedDate)
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_AnonymisedDate_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_AnonymisedDate", Data) = False Then Data = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_AnonymisedDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only an absent date hides the row in View mode.
                            If Me.ContactID_AnonymisedDate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "UserArchive")>
    Public ReadOnly Property ContactID_UserArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            ' Design mode and each archive flag below return a Boolean read from
            ' ContactID_ContactLK, with no emptiness test in the Visible rule.
            Return Me.ContactID_ContactLK?.UserArchive
        End Get
    End Property

    Public ReadOnly Property ContactID_UserArchive_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_UserArchive", Data) = False Then Data = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' Each archive flag below shows unless user code hides it; view mode makes no difference.
    ''' </summary>
    Public ReadOnly Property ContactID_UserArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property ContactID_DebtorArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            ' Same pattern as UserArchive, reading DebtorArchive.
            Return Me.ContactID_ContactLK?.DebtorArchive
        End Get
    End Property

    Public ReadOnly Property ContactID_DebtorArchive_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_DebtorArchive", Data) = False Then Data = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_DebtorArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property ContactID_SchoolArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Return Me.ContactID_ContactLK?.SchoolArchive
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolArchive_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_SchoolArchive", Data) = False Then Data = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property ContactID_CentreArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            ' Same pattern as the other archive flags, reading CentreArchive.
            Return Me.ContactID_ContactLK?.CentreArchive
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArchive_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_CentreArchive", Data) = False Then Data = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property ContactID_TeacherArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Return Me.ContactID_ContactLK?.TeacherArchive
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArchive_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_TeacherArchive", Data) = False Then Data = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_TeacherArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property ContactID_BookerArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            ' Same pattern as the other archive flags, reading BookerArchive.
            Return Me.ContactID_ContactLK?.BookerArchive
        End Get
    End Property

    Public ReadOnly Property ContactID_BookerArchive_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_BookerArchive", Data) = False Then Data = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_BookerArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_BookerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property ContactID_PupilArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Return Me.ContactID_ContactLK?.PupilArchive
        End Get
    End Property

    Public ReadOnly Property ContactID_PupilArchive_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_PupilArchive", Data) = False Then Data = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_PupilArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_PupilArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property ContactID_RepairerArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            ' Same pattern as the other archive flags, reading RepairerArchive.
            Return Me.ContactID_ContactLK?.RepairerArchive
        End Get
    End Property

    Public ReadOnly Property ContactID_RepairerArchive_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_RepairerArchive", Data) = False Then Data = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_RepairerArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_RepairerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property ContactID_CustomerArchive() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            ' Same pattern as the other archive flags, reading CustomerArchive.
            Return Me.ContactID_ContactLK?.CustomerArchive
        End Get
    End Property

    Public ReadOnly Property ContactID_CustomerArchive_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_CustomerArchive", Data) = False Then Data = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_CustomerArchive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CustomerArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit : Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property ContactID_AccountNo() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(AccountNo Value)"
            ' MaxLength 30 is attribute metadata only; the account number is returned as text.
            Return Me.ContactID_ContactLK?.AccountNo
        End Get
    End Property

    Public ReadOnly Property ContactID_AccountNo_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_AccountNo", Data) = False Then Data = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' In View mode a Nothing or empty account number is hidden.
    ''' </summary>
    Public ReadOnly Property ContactID_AccountNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: account number "0" is not equal to "" and shows; Nothing or
                            ' "" hides in View mode.
                            If Me.ContactID_AccountNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property ContactID_CustomerNo() As Integer
        Get
            ' The design sample is 1, so a View-mode preview shows the row.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Me.ContactID_ContactLK?.CustomerNo
        End Get
    End Property

    Public ReadOnly Property ContactID_CustomerNo_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_CustomerNo", Data) = False Then Data = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' In View mode a customer number of 0 is hidden.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: customer number 42 shows in View mode and 0 hides.
                            If Me.ContactID_CustomerNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property ContactID_SchoolArea() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' SchoolArea, CentreArea and TeacherArea carry tblSchool on the attribute but are read
            ' from ContactID_ContactLK like the contact fields.
            Return Me.ContactID_ContactLK?.SchoolArea
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolArea_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_SchoolArea", Data) = False Then Data = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' This and the other area fields are nullable GUIDs; in View mode each is hidden only when no
    ''' value is present.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArea_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ContactID_SchoolArea.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property ContactID_CentreArea() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same nullable GUID pattern as SchoolArea, reading CentreArea.
            Return Me.ContactID_ContactLK?.CentreArea
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArea_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_CentreArea", Data) = False Then Data = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArea_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ContactID_CentreArea.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property ContactID_TeacherArea() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same nullable GUID pattern as SchoolArea, reading TeacherArea.
            Return Me.ContactID_ContactLK?.TeacherArea
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArea_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_TeacherArea", Data) = False Then Data = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            Return Data
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArea_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ContactID_TeacherArea.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property ContactID_SchoolName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(SchoolName Value)"
            ' Nothing when ContactID_ContactLK is Nothing.
            Return Me.ContactID_ContactLK?.SchoolName
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolName_Label() As String
        Get
            Dim Data As String = ""
            If Me.UserGetLabelDsc("ContactID_SchoolName", Data) = False Then Data = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            Return Data
        End Get
    End Property

    ''' <summary>
    ''' In View mode a Nothing or empty school name is hidden.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: a school name of " " shows in View mode, while Nothing or
                            ' "" hides.
                            If Me.ContactID_SchoolName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

#Region "Overrides"

    ''' <summary>
    ''' Loads only when no ItemModel is held. An item that is already loaded gets a new
    ''' ServerReplyContext back with no server call. A load started here uses an include-dependants
    ''' mask of 0.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Not Me.ItemModel Is Nothing Then
            ' Returned without calling GetItemAsync, so UpdateRequiredAsync, the hooks and
            ' Modified are left untouched.
            Return New ServerReplyContext
        Else
            ' Goes through the parameterless overload, which reads DataPointEvent; with no
            ' ItemModel that key comes from the LK "ID" value.
            Return Await Me.GetItemAsync(0)
        End If
    End Function

    ''' <summary>
    ''' Reloads using this item's own key. With no ItemModel, DataPointEvent is read from the "ID"
    ''' value of the LK view model, so that value must be filled in before calling.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' DataPointEvent is read once, before the fetch. With a model loaded, this reloads the
        ' same record and, if it is found, replaces ItemModel with the fresh model.
        Return Await Me.GetItemAsync(Me.DataPointEvent, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Loads one event by ID into this view model. The server's reply is passed back, except that a
    ''' successful reply with no model becomes a not-found failure. On any failure ItemModel keeps
    ''' whatever it held before.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stored before UpdateRequiredAsync runs, so that check and the loads that follow see the
        ' mask asked for on this call.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required the call ends here with a new ServerReplyContext. ItemModel,
        ' lookups and Modified are left as they were.
        If Await Me.UpdateRequiredAsync() = False Then Return New ServerReplyContext

        ' Only a standalone item loads lookups itself. An item that belongs to a collection skips
        ' this step.
        If Me.ParentCollection Is Nothing Then
            ' In this class LoadLookupsAsync sets LookupsLoaded itself and returns True, so this
            ' assignment stores True as well.
            Me.LookupsLoaded = Await Me.LoadLookupsAsync() ' Potentially Loads in Lookups & child tables for this 
        End If

        ' Runs before the server call, so the hook sees the item as it was before the load.
        Me.BeforeGetItem()

        ' A new proxy is built per call from UseMaster, so nothing from an earlier load is reused.
        Dim ItemModelReply As ServerModelReplyContext(Of DataPointEventModel) = Await New DataProxy.DataPointEventProxy(Me.UseMaster, False).GetDataPointEventModelAsync(ID)
        ' Three outcomes: a server failure returns the reply untouched with ItemModel unchanged;
        ' success without a model becomes the not-found failure below; success with a model
        ' replaces ItemModel.
        If ItemModelReply.Success Then

            ' The server can report success and still return no row. This branch turns that into a
            ' failure the caller can test through Success.
            If ItemModelReply.Model Is Nothing Then
                ' Blanked so that no result text from the server travels with the not-found
                ' failure.
                ItemModelReply.ResultInformation = ""
                ' Success is the flag callers test; the ErrorContext set next carries the message.
                ItemModelReply.Success = False
                ' The message carries the requested ID: "DataPointEvent with ID " followed by the
                ' GUID and " not found".
                ItemModelReply.ErrorContext = New ErrorContext(String.Format("DataPointEvent with ID {0} not found", ID), "", "")
                ' Returns before ItemModel is assigned, so an ID that isn't found leaves the
                ' previous model in place.
                Return ItemModelReply.ToServerReplyContext

            Else


                ' Set Model Object to selected item / new Model
                Me.ItemModel = ItemModelReply.Model

                ' Linked tables load only once ItemModel holds the new model. In this class that
                ' load does no work and returns an empty reply.
                Dim ServerReply As ServerReplyContext = Await Me.LoadLinkedTablesAsync() ' Load any Complex Properties
                ' Runs after the linked tables, so the hook sees the fully loaded item.
                Dim GetItemReply As ServerReplyContext = Await Me.AfterGetItemAsync()
                ' Cleared last, after the assignment and both hooks, so a freshly loaded item
                ' starts unmodified even if any of those steps set the flag.
                Me.Modified = False
            End If

        End If

        ' On the found path this is the server's reply for the fetch. The outcomes of
        ' LoadLinkedTablesAsync and AfterGetItemAsync are not part of it.
        Return ItemModelReply.ToServerReplyContext

    End Function

    ''' <summary>
    ''' This event has no linked tables, so an empty reply is returned without any server work.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Task.FromResult wraps an already completed reply, so the Await finishes at once and no
        ' server call is made.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Called by GetItemAsync once a model is assigned. There are no linked tables for this event,
    ''' so it returns an empty reply.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Completes at once, so GetItemAsync's step from model assignment to AfterGetItemAsync
        ' involves no further loading.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Saves in a fixed chain: the before-update hook, the server update, the after-update hook,
    ''' then the sync table. Each step runs only if the one before succeeded, and the first failing
    ''' reply is what the caller receives.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' BeforeUpdateUserCodeAsync can veto the save: a reply with Success False is returned as
        ' it is, and nothing is sent to the server.
        Dim SaveContext As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync
        If SaveContext.Success = True Then
            ' One proxy serves both the server update and the sync-table write.
            Dim Proxy As New DataProxy.DataPointEventProxy(Me.UseMaster, False)

            ' ItemModel must be set before saving; it is passed to the proxy as it stands.
            SaveContext = Await Proxy.UpdateDataPointEventModelAsync(Me.ItemModel)
            ' A failed update skips the after-update hook and the sync write, and Modified stays
            ' set.
            If SaveContext.Success = True Then
                ' The hook's reply replaces the update's reply, so its Success decides both
                ' whether Modified is cleared and what the caller receives.
                SaveContext = Await Me.AfterUpdateUserCodeAsync
                If SaveContext.Success = True Then
                    ' Cleared only after both the server update and the after-update hook succeed,
                    ' so a failed save leaves the item marked modified. The sync-table write
                    ' follows. UpdateLKDataAsync returns a plain Task, so its outcome is not in
                    ' the returned reply, and a problem there surfaces only as an exception.
                    Me.Modified = False

                    ' * Update the 'Sync' Table
                    Await UpdateLKDataAsync(Proxy)


                End If
            End If
        End If

        ' Trace: a failing before-hook returns its own reply; a failing update returns the proxy's
        ' reply; otherwise the after-update hook's reply is returned, whether it succeeded or not,
        ' and the sync write adds nothing to it.
        Return SaveContext
    End Function

    ''' <summary>
    ''' Mirrors the saved event into the sync table. It reads ItemModel's state flags, so ItemModel
    ''' must be set and the call belongs after a successful update. Added or modified items are
    ''' written in full, deleted items are removed by key, and an item with neither flag causes no
    ''' call.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal DataPointEventProxy As DataProxy.DataPointEventProxy) As Task

        ' * Update the 'Sync' Table
        If Me.ItemModel.WasAddedOrModified Then
            ' A new model holding only these six fields is sent, so nothing else ItemModel carries
            ' reaches the sync table. The values are read through this view model's properties,
            ' which take them from ItemModel when it is set.
            Dim SaveModel As New DataPointEventModel With
               {.DataPointEvent = Me.DataPointEvent,
                .DataPoint = Me.DataPoint,
                .DateTime = Me.DateTime,
                .ContactID = Me.ContactID,
                .DataValue = Me.DataValue,
                .DataXML = Me.DataXML
                }
            ' The added-or-modified test comes first, so an item flagged both ways is written, not
            ' deleted.
            Await DataPointEventProxy.UpdateDataPointEventToSyncAsync(True, SaveModel)
        ElseIf Me.ItemModel.WasDeleted Then
            ' Only the key is needed to remove the row.
            Await DataPointEventProxy.DeleteDataPointEventToSyncAsync(True, Me.DataPointEvent)
        End If

    End Function

    ''' <summary>
    ''' This event has no lookups. The flag is set and True is returned without any server call.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Set inside the method, and GetItemAsync also stores the returned True, so a standalone
        ' load leaves the flag True either way.
        Me.LookupsLoaded = True
        ' Wrapped in an already completed task, so awaiting it returns at once.
        Return Await Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Loads the contact whose key is this event's ContactID into ContactID_ContactLK. Loader is
    ''' assigned and then discarded, and the method returns only completion.
    ''' </summary>
    Public Async Function EnsureContactID_ContactLKLoadedAsync() As Task
        ' ContactID is read at call time, so a key assigned through the setter before this call is
        ' the one passed on.
        Dim Loader = Await Me.ContactID_ContactLK?.EnsureItemLoadedAsync(ContactID)
    End Function

#End Region

End Class
