' Presents one resource repair record as a bindable item view model. The seven stored fields are
' read from the loaded ItemModel, fall back to a lookup view model when no model is held, and are
' written only into ItemModel. Each field has label, tooltip, visibility and sometimes
' formatted-text companions, which consult user code first and the page view mode second.
' Read-only companions expose columns of the selected repairer contact and of the selected
' resource. GetItemAsync loads the record through the repair proxy, SaveDataAsync runs hook,
' server update, hook and sync copy in turn, and LoadLookupsAsync fills the repairer list once.
' The constructor must run first, because it wires the collection, model and lookup view model
' before InitialiseViewModel.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Reflection
Imports Tortenix.Xperios.UserCodeStubFactory

Partial Public Class ResourceRepairViewModel
    Inherits ListModifyItemBaseViewModel


    ''' <summary>
    ''' DirectCast returns Nothing when the base collection is Nothing. It throws
    ''' InvalidCastException if the base holds a collection of any other type.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As ResourceRepairViewModelCollection
        Get
            ' ParentListCollection is filled from the constructor's first argument, so this cast
            ' normally returns that same collection. RootViewModel, RepairerLK and the value
            ' setters all reach the collection through this property. The setters read it only
            ' when the item is attached.
            Return DirectCast(MyBase.ParentListCollection, ResourceRepairViewModelCollection)
        End Get
    End Property


    ''' <summary>
    ''' Typed view of ItemModelBase. The getter returns Nothing when no model is loaded and
    ''' throws InvalidCastException if the base holds a different model type.
    ''' </summary>
    Public Shadows Property ItemModel As ResourceRepairModel
        Get
            ' The constructor stores the model in ItemModelBase without this cast, so a model of
            ' the wrong type is only noticed the first time this getter runs. Every value getter,
            ' every setter and both save paths read through here, so the cast is repeated on each
            ' access and the result is not cached.
            Return DirectCast(MyBase.ItemModelBase, ResourceRepairModel)
        End Get
        Set(ByVal value As ResourceRepairModel)
            ' GetItemAsync installs each freshly fetched model through this setter. The getter
            ' then returns that same instance, so every field read switches to the new record at
            ' once.
            MyBase.ItemModelBase = value
        End Set
    End Property

#Region "Properties"

    ''' <summary>
    ''' Currency text for the repair cost. A user-code formatter wins when UserGetFormattedValue
    ''' returns True.
    ''' </summary>
    Public ReadOnly Property CostOfRepair_Formatted As String
        Get
            ' Passed to UserGetFormattedValue, which supplies the user-code text when it returns
            ' True. The initial "" is what comes back if that call returns True without filling
            ' it.
            Dim sTemp As String = ""
            ' The key "CostOfRepair" is the same one handed to UserGetLabelDsc, UserDefinedToolTip
            ' and UserCodeCheckVisibility for this field. One user-code field name therefore
            ' controls the value text, caption, tooltip and visibility together, and renaming the
            ' key in one place splits them apart.
            If Not UserGetFormattedValue("CostOfRepair", sTemp) Then
                ' "{0:c}" formats with the current culture, not the CurrentUICulture used by
                ' the date fields. For a cost of 125.5, an en-GB culture gives "£125.50" and
                ' en-US gives "$125.50".
                sTemp = String.Format("{0:c}", Me.CostOfRepair)
            End If
            ' The user-code text is returned without any emptiness check. A formatter that returns
            ' True with "" therefore gives an empty cost box instead of the currency default.
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to the CostOfRepair column of tblResourceRepair. Unlike the
    ''' string fields of this record, no MaxLength is given for this numeric column.
    ''' </summary>
    <VSEditor("tblResourceRepair", "CostOfRepair")>
    Public Property CostOfRepair() As Decimal
        Get
            ' The design-mode check comes before any model access, so a designer preview needs
            ' neither ItemModel nor a lookup view model. CostOfRepair_Formatted then shows 1
            ' formatted as currency in the designer's culture.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Value sources are tried in a fixed order: the loaded model, then the lookup view
            ' model, then Nothing. For a Decimal, Nothing gives 0.
            If ItemModel IsNot Nothing Then
                Return ItemModel.CostOfRepair
            End If
            ' The fallback reads by column name through GetValue, so the string "CostOfRepair" has
            ' to match the lookup's key exactly. Renaming the column on either side breaks this
            ' fallback while the model path keeps working.
            If Me.LKResourceRepairViewModel IsNot Nothing Then
                Return LKResourceRepairViewModel.GetValue(Of Decimal)("CostOfRepair")
            End If
            Return Nothing
        End Get
        Set(ByVal value As Decimal)
            ' With no ItemModel the assignment is dropped silently. The lookup view model that
            ' the getter falls back to is never written.
            If ItemModel Is Nothing Then Return
            ' Read from ItemModel directly, not through the CostOfRepair getter. Neither the
            ' design-mode value nor the lookup fallback can therefore become the old value that
            ' PropertyModified receives.
            Dim PrevVal As Decimal = ItemModel.CostOfRepair
            ' The change notifications fire only when ChangePropertyValue reports a real
            ' change. The formatted text is raised together with the value because it is
            ' derived from it.
            If ChangePropertyValue(ItemModel.CostOfRepair, value, "CostOfRepair") Then
                RaisePropertyChanged("CostOfRepair")

                RaisePropertyChanged("CostOfRepair_Formatted")


            End If
            ' These steps run even when ChangePropertyValue reported no change. Assigning the
            ' same value still marks the model and this item as modified, also marks the
            ' parent collection when the item is attached, and still reports to
            ' PropertyModified with the previous value.
            ItemModel.MarkAsModified()
            ' Only attached items pass the change up to the collection. A detached item's
            ' edits leave ParentCollection.Modified untouched.
            If MyBase.Attached Then
                ' The constructor sets Attached to True only together with adding the item to
                ' ParentCollection.VmList, so an item attached that way has a collection to mark
                ' here.
                ParentCollection.Modified = True
            End If

            ' Set after the collection flag on every write, changed or not. In this class only
            ' GetItemAsync, after a successful load, and SaveDataAsync, after a fully successful
            ' save, set it back to False.
            MyBase.Modified = True
            ' PrevVal is captured before ChangePropertyValue runs, so the previous value
            ' reported here is the one the model held before this assignment.
            PropertyModified("CostOfRepair", PrevVal, True)
        End Set
    End Property


    ''' <summary>
    ''' Read-only and computed on each read. No setter in this class raises CostOfRepair_Label, so a
    ''' changed translation or user label reaches a bound view only when something else raises this
    ''' name.
    ''' </summary>
    Public ReadOnly Property CostOfRepair_Label As String
        Get
            Dim sTemp As String = ""
            ' Label rule shared by the _Label properties: a user-defined label wins when
            ' UserGetLabelDsc returns True. Otherwise the translation for the key is used,
            ' with the English text as its fallback.
            If Not UserGetLabelDsc("CostOfRepair", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("CostOfRepair", "Cost Of Repair")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' Visibility rule shared by the _Visible properties of this class. A Hide or Show answer
    ''' from user code always wins. Notspecified shows the field in every mode except
    ''' ViewExisting, where a field with an empty value is hidden. Any other answer hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property CostOfRepair_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is asked on every read. The CostOfRepair setter does not
            ' raise CostOfRepair_Visible, so in ViewExisting mode a cost changed to 0 hides the
            ' field only once the view re-reads its visibility for some other reason.
            Select Case UserCodeCheckVisibility("CostOfRepair")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        ' A cost of exactly 0 counts as empty, so a repair recorded as free
                        ' shows no cost field when viewing an existing record. In other modes
                        ' the field is always shown.
                        If Me.CostOfRepair = 0 Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The key given to UserDefinedToolTip is the plain field name, while the translation key below
    ''' adds a _ToolTip suffix. User tooltips and translated tooltips are therefore stored under
    ''' different names, and the translation stays apart from the label translation stored under
    ''' "CostOfRepair".
    ''' </summary>
    Public ReadOnly Property CostOfRepair_ToolTip As String
        Get
            ' Tooltip rule shared by the _ToolTip properties: a user-defined tooltip wins. An
            ' empty result falls back to the translated default, and since "=" treats Nothing
            ' and "" alike, Nothing falls back as well.
            Dim sToolTip As String = UserDefinedToolTip("CostOfRepair")
            ' For example, with no user tooltip and no translation stored under
            ' "CostOfRepair_ToolTip", the result is the English default "Enter Cost Of Repair". A
            ' user tooltip of any non-empty text is returned unchanged and no translation is
            ' looked up.
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("CostOfRepair_ToolTip", "Enter Cost Of Repair")
            Return sToolTip
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 500 is declared on the attribute only. The setter below applies no length check of
    ''' its own.
    ''' </summary>
    <VSEditor("tblResourceRepair", "Notes", MaxLength:=500)>
    Public Property Notes() As String
        Get
            ' Design mode returns placeholder text, so a designer shows a non-empty note without
            ' any loaded model or lookup view model.
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Notes
            End If
            If Me.LKResourceRepairViewModel IsNot Nothing Then
                Return LKResourceRepairViewModel.GetValue(Of String)("Notes")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored rather than stored, so Notes cannot be set to Nothing through
            ' this property. Clearing the notes needs an empty string.
            If value Is Nothing Then Return
            ' Checked after the Nothing test. A Nothing value is therefore dropped even when a
            ' model is loaded, and any value at all is dropped when none is.
            If ItemModel Is Nothing Then Return
            Dim PrevVal As String = ItemModel.Notes
            If ChangePropertyValue(ItemModel.Notes, value, "Notes") Then
                ' Notes has no _Formatted companion, and Notes_Visible is not raised here. In
                ' ViewExisting mode, clearing the note therefore leaves the field on screen until
                ' the view re-reads its visibility.
                RaisePropertyChanged("Notes")

            End If
            ItemModel.MarkAsModified()
            If MyBase.Attached Then
                ParentCollection.Modified = True
            End If

            MyBase.Modified = True
            PropertyModified("Notes", PrevVal, True)
        End Set
    End Property


    ''' <summary>
    ''' The translation key and the English default are the same word, so an untranslated caption
    ''' reads simply "Notes". A user label under the key "Notes" replaces it for this field only.
    ''' </summary>
    Public ReadOnly Property Notes_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("Notes", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        ' In Visual Basic, "=" treats Nothing and an empty string as equal, so
                        ' both a missing and an empty note hide the field in ViewExisting
                        ' mode. The same holds for every string comparison with "" in this
                        ' class.
                        If Me.Notes = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Notes_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("Notes")
            ' For example, a user tooltip of "Free text" is returned unchanged. An empty or
            ' Nothing user tooltip gives the translation stored under "Notes_ToolTip", or "Enter
            ' Notes" when there is none.
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
            Return sToolTip
        End Get
    End Property


    ''' <summary>
    ''' Nullable, so a repair can have no repairer. Nothing is the unset state that
    ''' RepairerID_IsChecked and RepairerID_Visible test with HasValue, and that
    ''' RepairerID_IsChecked writes to clear the choice.
    ''' </summary>
    <VSEditor("tblResourceRepair", "RepairerID")>
    Public Property RepairerID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' The model's value is returned as it stands, including Nothing. Once a model is
                ' loaded, the lookup fallback below is never consulted, even when the model has no
                ' repairer.
                Return ItemModel.RepairerID
            End If
            If Me.LKResourceRepairViewModel IsNot Nothing Then
                Return LKResourceRepairViewModel.GetValue(Of Guid?)("RepairerID")
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            ' Unlike the Notes setter, there is no Nothing check here. Nothing is a real value for
            ' this field: RepairerID_IsChecked clears the repairer by assigning it through this
            ' setter.
            If ItemModel Is Nothing Then Return
            Dim PrevVal As Guid? = ItemModel.RepairerID
            If ChangePropertyValue(ItemModel.RepairerID, value, "RepairerID") Then
                RaisePropertyChanged("RepairerID")

                ' RepairerID_Visible depends on RepairerID.HasValue in ViewExisting mode, so
                ' it must be raised whenever the ID changes between a value and Nothing.
                RaisePropertyChanged("RepairerID_Visible")
                RaisePropertyChanged("RepairerID_RepairerIDLK")
            End If
            ItemModel.MarkAsModified()
            If MyBase.Attached Then
                ParentCollection.Modified = True
            End If

            MyBase.Modified = True
            PropertyModified("RepairerID", PrevVal, True)
        End Set
    End Property


    ''' <summary>
    ''' Also used as the title of the message that RepairerID_IsChecked shows when no repairers
    ''' exist. With no translation and no user label, that title reads "Select Repairer ID".
    ''' </summary>
    Public ReadOnly Property RepairerID_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("RepairerID", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("RepairerID", "Repairer ID")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether a repairer is set. Reading it is just HasValue. Writing True
    ''' does not set an ID directly: it selects the first available repairer. Writing False
    ''' clears the ID.
    ''' </summary>
    Public Property RepairerID_IsChecked As Boolean
        Get
            ' Computed from RepairerID on every read, with no storage of its own. The RepairerID
            ' setter does not raise this name; only the setter below does. Other code that changes
            ' RepairerID must raise it as well if a bound checkbox is to follow.
            Return Me.RepairerID.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Read through the getter, so the previous state reflects whichever source currently
            ' supplies RepairerID: the model, the lookup fallback or the design-mode value.
            Dim PrevVal As Boolean = Me.RepairerID.HasValue
            If Not value Then
                ' Goes through the RepairerID setter, so with no ItemModel loaded the clear is
                ' dropped. The getter still reads the lookup fallback and can keep reporting True
                ' after the notification below.
                Me.RepairerID = Nothing
            Else
                ' With no available repairers the user is told to define one first, and
                ' RepairerID stays unset. The getter therefore keeps returning False even
                ' though True was written; the notification below lets a bound checkbox show
                ' that.
                If Me.AvailableRepairerLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Me.RepairerID_Label, "No 'Repairers' found. Please close this form and define at least one 'Repairer' in order to select this option")
                Else
                    ' The first entry of AvailableRepairerLK becomes the default choice, in
                    ' whatever order the lookup list holds its entries.
                    Me.RepairerID_RepairerLK = Me.AvailableRepairerLK(0)
                    RaisePropertyChanged("RepairerID_RepairerLK")
                End If
            End If
            ' Raised on every write, changed or not, so a bound checkbox re-reads HasValue
            ' after a rejected check as well as after a successful one.
            RaisePropertyChanged("RepairerID_IsChecked")
            RaisePropertyChanged("RepairerID_Visible")
            ' Reports the checked state held before this write, even when the write changed
            ' nothing.
            PropertyModified("RepairerID_IsChecked", PrevVal, True)
        End Set
    End Property


    Public ReadOnly Property RepairerID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepairerID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        ' For example, viewing an existing repair that has no repairer hides the
                        ' field, while the same record opened in any other mode shows the field
                        ' empty.
                        If Not Me.RepairerID.HasValue Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property RepairerID_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("RepairerID")
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("RepairerID_ToolTip", "Enter Repairer ID")
            Return sToolTip
        End Get
    End Property


    ''' <summary>
    ''' Declared Guid rather than Guid?, so Nothing is not a separate state here. ResourceID_Visible
    ''' applies no emptiness test, unlike the RepairerID rule.
    ''' </summary>
    <VSEditor("tblResourceRepair", "ResourceID")>
    Public Property ResourceID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ResourceID
            End If
            If Me.LKResourceRepairViewModel IsNot Nothing Then
                Return LKResourceRepairViewModel.GetValue(Of Guid)("ResourceID")
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            If ItemModel Is Nothing Then Return
            Dim PrevVal As Guid = ItemModel.ResourceID
            If ChangePropertyValue(ItemModel.ResourceID, value, "ResourceID") Then
                RaisePropertyChanged("ResourceID")

                ' The lookup-related name is raised together with the ID. ResourceID_Visible is
                ' not raised, because its result does not depend on the value.
                RaisePropertyChanged("ResourceID_ResourceIDLK")
            End If
            ItemModel.MarkAsModified()
            If MyBase.Attached Then
                ParentCollection.Modified = True
            End If

            MyBase.Modified = True
            PropertyModified("ResourceID", PrevVal, True)
        End Set
    End Property


    Public ReadOnly Property ResourceID_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID", sTemp) Then
                ' User overrides for this caption use the key "ResourceID". The read-only resource
                ' fields further down use keys with the "ResourceID_" prefix, so overriding this
                ' label leaves their captions unchanged.
                sTemp = XperiosLanguage.GetLanguageString("ResourceID", "Resource ID")
            End If
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property ResourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Nothing is tested in ViewExisting mode here, so the resource key is
                    ' shown in every mode unless user code hides it. The same holds for
                    ' ResourceRepairID, ResourceGroup, AvailableForHire and AvailableForSale
                    ' below.
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ResourceID_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("ResourceID")
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("ResourceID_ToolTip", "Enter Resource ID")
            Return sToolTip
        End Get
    End Property


    ''' <summary>
    ''' The record's own key. The parameterless GetItemAsync fetches by this value, and
    ''' UpdateLKDataAsync sends it with both of its sync calls.
    ''' </summary>
    <VSEditor("tblResourceRepair", "ResourceRepairID")>
    Public Property ResourceRepairID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ResourceRepairID
            End If
            If Me.LKResourceRepairViewModel IsNot Nothing Then
                ' The lookup stores this record's key as "ID", not "ResourceRepairID".
                ' Renaming either side breaks this fallback.
                Return LKResourceRepairViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            ' Writable like the other fields even though it is the key. A write changes which
            ' record a later parameterless GetItemAsync asks the server for, and the value the
            ' update and sync calls carry.
            If ItemModel Is Nothing Then Return
            Dim PrevVal As Guid = ItemModel.ResourceRepairID
            If ChangePropertyValue(ItemModel.ResourceRepairID, value, "ResourceRepairID") Then
                ' Only the value is raised. None of the ResourceRepairID companions depends on it:
                ' ResourceRepairID_Visible gives the same answer for every value, and the label
                ' and tooltip do not read it.
                RaisePropertyChanged("ResourceRepairID")

            End If
            ItemModel.MarkAsModified()
            If MyBase.Attached Then
                ParentCollection.Modified = True
            End If

            MyBase.Modified = True
            PropertyModified("ResourceRepairID", PrevVal, True)
        End Set
    End Property


    Public ReadOnly Property ResourceRepairID_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceRepairID", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("ResourceRepairID", "Resource Repair ID")
            End If
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property ResourceRepairID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceRepairID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ResourceRepairID_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("ResourceRepairID")
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("ResourceRepairID_ToolTip", "Enter Resource Repair ID")
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Raised by the ReturnedFromRepair setter on a real change, so the displayed date follows
    ''' edits made both through the property and through its checkbox.
    ''' </summary>
    Public ReadOnly Property ReturnedFromRepair_Formatted As String
        Get
            Dim sTemp As String = ""
            If Not UserGetFormattedValue("ReturnedFromRepair", sTemp) Then

                ' Left as "" when no return date is set. Dates use CurrentUICulture with the
                ' dd-MMM-yy pattern, so day 5 of March shows as "05-Mar" followed by a
                ' two-digit year in an English UI culture.
                If Me.ReturnedFromRepair.HasValue Then sTemp = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ReturnedFromRepair)

            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' Nullable, so an unset return date is Nothing. ReturnedFromRepair_IsChecked shows HasValue as
    ''' a checkbox and writes back through this property.
    ''' </summary>
    <VSEditor("tblResourceRepair", "ReturnedFromRepair")>
    Public Property ReturnedFromRepair() As Date?
        Get
            ' Design mode returns a fixed date, so a designer shows formatted date text rather
            ' than an empty field.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ReturnedFromRepair
            End If
            If Me.LKResourceRepairViewModel IsNot Nothing Then
                Return LKResourceRepairViewModel.GetValue(Of Date?)("ReturnedFromRepair")
            End If
            Return Nothing
        End Get
        Set(ByVal value As Date?)
            ' There is no Nothing check here, because ReturnedFromRepair_IsChecked clears the date
            ' by assigning Nothing through this setter.
            If ItemModel Is Nothing Then Return
            Dim PrevVal As Date? = ItemModel.ReturnedFromRepair
            If ChangePropertyValue(ItemModel.ReturnedFromRepair, value, "ReturnedFromRepair") Then
                RaisePropertyChanged("ReturnedFromRepair")
                RaisePropertyChanged("ReturnedFromRepair_Formatted")
                ' Raised because visibility in ViewExisting mode depends on whether a return
                ' date exists.
                RaisePropertyChanged("ReturnedFromRepair_Visible")

            End If
            ItemModel.MarkAsModified()
            If MyBase.Attached Then
                ParentCollection.Modified = True
            End If

            MyBase.Modified = True
            PropertyModified("ReturnedFromRepair", PrevVal, True)
        End Set
    End Property


    Public ReadOnly Property ReturnedFromRepair_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ReturnedFromRepair", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("ReturnedFromRepair", "Returned From Repair")
            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether a return date is recorded.
    ''' </summary>
    Public Property ReturnedFromRepair_IsChecked As Boolean
        Get
            ' As with RepairerID_IsChecked, the value setter does not raise this name; only the
            ' setter below raises it.
            Return Me.ReturnedFromRepair.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Captured through the getter before the assignment, so PropertyModified below
            ' receives the checked state as it was.
            Dim PrevVal As Boolean = Me.ReturnedFromRepair.HasValue
            ' Writing True always stamps today's local date with the time removed, replacing
            ' any return date already held; writing False clears it. CType(Nothing, Date?) is
            ' needed: without it, If() infers Date from Date.Now.Date, Nothing becomes
            ' Date.MinValue, and unchecking would store that value instead of clearing the
            ' date.
            Me.ReturnedFromRepair = If(value, Date.Now.Date, CType(Nothing, Date?))
            ' Raised whatever happened above. When no ItemModel is loaded the assignment was
            ' dropped, and the re-read shows the unchanged state.
            RaisePropertyChanged("ReturnedFromRepair_IsChecked")
            ' The value setter already raises this name on a real change, so a bound view can
            ' receive it twice for one click.
            RaisePropertyChanged("ReturnedFromRepair_Visible")
            PropertyModified("ReturnedFromRepair_IsChecked", PrevVal, True)
        End Set
    End Property


    Public ReadOnly Property ReturnedFromRepair_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReturnedFromRepair")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Not Me.ReturnedFromRepair.HasValue Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ReturnedFromRepair_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("ReturnedFromRepair")
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("ReturnedFromRepair_ToolTip", "Enter Returned From Repair")
            Return sToolTip
        End Get
    End Property

    Public ReadOnly Property SentToRepair_Formatted As String
        Get
            Dim sTemp As String = ""
            If Not UserGetFormattedValue("SentToRepair", sTemp) Then

                ' SentToRepair is not nullable, so there is no HasValue test. An unset value
                ' is Date.MinValue and formats as "01-Jan-01".
                sTemp = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.SentToRepair)

            End If
            Return sTemp
        End Get
    End Property

    ''' <summary>
    ''' Declared Date, not Date?, so the send date cannot be cleared through this property.
    ''' Date.MinValue is the only unset state that the visibility and formatting code can see.
    ''' </summary>
    <VSEditor("tblResourceRepair", "SentToRepair")>
    Public Property SentToRepair() As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.SentToRepair
            End If
            If Me.LKResourceRepairViewModel IsNot Nothing Then
                Return LKResourceRepairViewModel.GetValue(Of Date)("SentToRepair")
            End If
            ' Nothing for a Date is Date.MinValue, which SentToRepair_Visible treats as empty.
            Return Nothing
        End Get
        Set(ByVal value As Date)
            If ItemModel Is Nothing Then Return
            Dim PrevVal As Date = ItemModel.SentToRepair
            If ChangePropertyValue(ItemModel.SentToRepair, value, "SentToRepair") Then
                ' Only the value and its text are raised. SentToRepair_Visible is not, so its
                ' ViewExisting answer is re-read only when something else raises that name.
                RaisePropertyChanged("SentToRepair")
                RaisePropertyChanged("SentToRepair_Formatted")

            End If
            ItemModel.MarkAsModified()
            If MyBase.Attached Then
                ParentCollection.Modified = True
            End If

            MyBase.Modified = True
            PropertyModified("SentToRepair", PrevVal, True)
        End Set
    End Property


    Public ReadOnly Property SentToRepair_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("SentToRepair", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("SentToRepair", "Sent To Repair")
            End If
            Return sTemp
        End Get
    End Property

    Public ReadOnly Property SentToRepair_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SentToRepair")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        ' Comparing with Nothing compares with Date.MinValue, the value an
                        ' unset Date holds. A real send date is never hidden by this test.
                        If Me.SentToRepair = Nothing Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SentToRepair_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("SentToRepair")
            ' The English default starts with "Enter", as every tooltip default in this class
            ' does. An untranslated read therefore gives "Enter Sent To Repair".
            If sToolTip = "" Then sToolTip = XperiosLanguage.GetLanguageString("SentToRepair_ToolTip", "Enter Sent To Repair")
            Return sToolTip
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Typed view of the base lookup view model, used by the value getters when ItemModel is
    ''' Nothing. DirectCast returns Nothing when the base holds none.
    ''' </summary>
    Public ReadOnly Property LKResourceRepairViewModel As LKResourceRepairViewModel
        Get
            ' Reads the slot that the constructor and InitLookupViewModel fill. A lookup view
            ' model of any other type makes this cast throw InvalidCastException on the first
            ' fallback read.
            Return DirectCast(MyBase.LKViewModel, LKResourceRepairViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Nothing for an item with no parent collection; otherwise the root of the collection it
    ''' belongs to.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' The guard comes first, because reading RootViewModel through a Nothing collection
            ' would throw a NullReferenceException.
            If Me.ParentCollection Is Nothing Then Return Nothing
            ' Every item in one collection therefore reports the same root as the collection
            ' itself.
            Return Me.ParentCollection.RootViewModel
        End Get
    End Property


    ''' <summary>
    ''' Attach adds this item to the collection's VmList, so Attach = True requires a non-null
    ''' ParentCollection. With Attach = False the collection may be Nothing, and ParentViewModel
    ''' is then Nothing as well.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ResourceRepairViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        ' Stored first, because the Attach step below reaches the collection through the
        ' ParentCollection property, which casts this slot.
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        ' The model may be Nothing. In that case the value getters fall back to the lookup view
        ' model and every value setter drops its write.
        Me.ItemModelBase = ItemModel
        ' Starts as Nothing when the optional argument is omitted. InitLookupViewModel is the
        ' method in this class that fills the slot with a fresh lookup view model.
        Me.LKViewModel = LKViewModel
        ' Attached decides whether the value setters also mark ParentCollection as modified.
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' The item joins the collection's list before ItemTypeDsc is set and before
        ' InitialiseViewModel runs.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "ResourceRepairs"
        ' Runs last, so it sees the collection, model, lookup view model and flags assigned
        ' above.
        InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' Gives the getters' fallback branch a lookup view model of the right type to read from
    ''' when no ItemModel is loaded.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        ' Each call builds a new lookup model and view model pair. The pair replaces whatever
        ' lookup view model the item held, including one passed to the constructor.
        Dim LKM As New LKResourceRepairModel
        Dim LKViewModel As New LKResourceRepairViewModel
        ' The model is set on the view model before the view model is stored, so the getters never
        ' reach a lookup view model without its model.
        LKViewModel.LKResourceRepairModel = LKM
        Me.LKViewModel = LKViewModel
    End Sub

#Region "LKControls"


    ''' <summary>
    ''' While a parent collection exists, the getter returns the collection's list, so all items
    ''' in one collection share a single repairer lookup. The setter always writes the local
    ''' field, which the getter uses only when the item has no collection.
    ''' </summary>
    Public Property RepairerLK As List(Of LKRepairerViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then Return ParentCollection.RepairerLK
            Return m_RepairerLK
        End Get
        Set(ByVal value As List(Of LKRepairerViewModel))
            ' An empty name is passed to ChangePropertyValue, so only the explicit
            ' notification below reports the change.
            Dim bChanged As Boolean = ChangePropertyValue(Me.m_RepairerLK, value, "")
            ' The notification uses the name "Repairer". AvailableRepairerLK, which reads this
            ' list, is raised separately by LoadLookupsAsync.
            If bChanged Then
                RaisePropertyChanged("Repairer")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Used only by an item with no parent collection. It stays Nothing until the RepairerLK setter
    ''' runs, for example from LoadLookupsAsync.
    ''' </summary>
    Private m_RepairerLK As List(Of LKRepairerViewModel)

    ''' <summary>
    ''' GetAvailableLK takes precedence, and its result is copied with ToList, so each read
    ''' returns a new list. Otherwise RepairerLK is filtered under the "Repairer" key. Nothing
    ''' is returned when neither source has a list.
    ''' </summary>
    Public ReadOnly Property AvailableRepairerLK As List(Of LKRepairerViewModel)
        Get
            Dim lstAvailable = GetAvailableLK(Of LKRepairerViewModel)()
            If lstAvailable IsNot Nothing Then Return lstAvailable.ToList
            ' FilterLookup receives the current RepairerLK, which for an item in a collection is
            ' the collection's shared list. The filtering itself happens inside FilterLookup,
            ' under the "Repairer" key.
            If RepairerLK IsNot Nothing Then Return Me.FilterLookup(Of LKRepairerViewModel)("Repairer", RepairerLK)
            Return Nothing
        End Get
    End Property


    Private m_RepairerID_RepairerLK As LKRepairerViewModel


    ''' <summary>
    ''' Every RepairerID_ contact value is read from the selected repairer lookup entry and is
    ''' Nothing when no repairer is selected. These are read-only copies of tblContact columns
    ''' and are never written from here.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property RepairerID_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            ' With no repairer selected, the value is Nothing, so in ViewExisting mode
            ' RepairerID_ContactName_Visible hides the field.
            Return Me.RepairerID_RepairerLK?.ContactName
        End Get
    End Property
    Public ReadOnly Property RepairerID_ContactName_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("RepairerID_ContactName", sTemp) Then
                ' The translation key is the bare column name, so this caption is shared with
                ' every other field keyed "ContactName". The user override key carries the
                ' RepairerID_ prefix and affects only this field. The other contact and
                ' resource labels follow the same split.
                sTemp = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property RepairerID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepairerID_ContactName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        ' For example, a repairer whose contact name is empty hides this field
                        ' when an existing repair is viewed, and so does having no repairer at
                        ' all.
                        If Me.RepairerID_ContactName = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' FirstName and LastName are declared with MaxLength 30, shorter than the 100 of ContactName.
    ''' Nothing in this class writes either value.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property RepairerID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return Me.RepairerID_RepairerLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property RepairerID_FirstName_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("RepairerID_FirstName", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property RepairerID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepairerID_FirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        ' Each contact field tests only its own value. A repairer with a contact
                        ' name but an empty first name therefore shows ContactName and hides
                        ' FirstName in ViewExisting mode.
                        If Me.RepairerID_FirstName = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property RepairerID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return Me.RepairerID_RepairerLK?.LastName
        End Get
    End Property
    Public ReadOnly Property RepairerID_LastName_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("RepairerID_LastName", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property RepairerID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepairerID_LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.RepairerID_LastName = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property RepairerID_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.RepairerID_RepairerLK?.Individual
        End Get
    End Property
    Public ReadOnly Property RepairerID_Individual_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("RepairerID_Individual", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property RepairerID_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepairerID_Individual")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        ' A Boolean has no empty state, so this flag is shown in every mode
                        ' unless user code hides it. BlockAllCommunication and the Archive
                        ' entries behave the same way.
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property RepairerID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return Me.RepairerID_RepairerLK?.Email
        End Get
    End Property
    Public ReadOnly Property RepairerID_Email_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("RepairerID_Email", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property RepairerID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepairerID_Email")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.RepairerID_Email = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The mobile number is held as text with MaxLength 20, so its emptiness test is the same
    ''' string comparison the name fields use.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property RepairerID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return Me.RepairerID_RepairerLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property RepairerID_Mobile1_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("RepairerID_Mobile1", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property RepairerID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepairerID_Mobile1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.RepairerID_Mobile1 = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property RepairerID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.RepairerID_RepairerLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property RepairerID_ZendevioContactID_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("RepairerID_ZendevioContactID", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property RepairerID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepairerID_ZendevioContactID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        ' A contact with no linked ID hides this field in ViewExisting mode.
                        ' Nullable Guids below use the same HasValue test.
                        If Not Me.RepairerID_ZendevioContactID.HasValue Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property RepairerID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return Me.RepairerID_RepairerLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property RepairerID_AddressLine1_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("RepairerID_AddressLine1", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property RepairerID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepairerID_AddressLine1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        ' Each address part is tested on its own. A contact with only a town shows
                        ' the Town field and hides the empty address lines in ViewExisting mode.
                        If Me.RepairerID_AddressLine1 = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property RepairerID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return Me.RepairerID_RepairerLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property RepairerID_AddressLine2_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("RepairerID_AddressLine2", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property RepairerID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepairerID_AddressLine2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.RepairerID_AddressLine2 = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property RepairerID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return Me.RepairerID_RepairerLK?.Town
        End Get
    End Property
    Public ReadOnly Property RepairerID_Town_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("RepairerID_Town", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property RepairerID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepairerID_Town")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.RepairerID_Town = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property RepairerID_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return Me.RepairerID_RepairerLK?.County
        End Get
    End Property
    Public ReadOnly Property RepairerID_County_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("RepairerID_County", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property RepairerID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepairerID_County")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.RepairerID_County = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property RepairerID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return Me.RepairerID_RepairerLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property RepairerID_PostCode_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("RepairerID_PostCode", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property RepairerID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepairerID_PostCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.RepairerID_PostCode = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property RepairerID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.RepairerID_RepairerLK?.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property RepairerID_BlockAllCommunication_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("RepairerID_BlockAllCommunication", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property RepairerID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepairerID_BlockAllCommunication")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property RepairerID_Archive_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("RepairerID_Archive", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property RepairerID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RepairerID_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "LKControls"


    Private m_ResourceID_ResourceLK As LKResourceViewModel


    ''' <summary>
    ''' Every ResourceID_ value is read from the selected resource lookup entry and is read-only
    ''' here. These are columns of tblResource and its related tables, shown alongside the
    ''' repair record.
    ''' </summary>
    <VSEditor("tblResource", "ResourceDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceID_ResourceDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceDsc Value)"
            ' Nothing when no resource entry is selected, and that empty value hides the
            ' description in ViewExisting mode.
            Return Me.ResourceID_ResourceLK?.ResourceDsc
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceDsc_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_ResourceDsc", sTemp) Then
                ' The English default is "Resource" rather than a spaced form of the key, so this
                ' description carries the plain resource caption.
                sTemp = XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_ResourceDsc = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "RefID", MaxLength:=20)>
    Public ReadOnly Property ResourceID_RefID As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RefID Value)"
            Return Me.ResourceID_ResourceLK?.RefID
        End Get
    End Property
    Public ReadOnly Property ResourceID_RefID_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_RefID", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("RefID", "Ref ID")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_RefID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_RefID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_RefID = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "Barcode", MaxLength:=20)>
    Public ReadOnly Property ResourceID_Barcode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Barcode Value)"
            Return Me.ResourceID_ResourceLK?.Barcode
        End Get
    End Property
    Public ReadOnly Property ResourceID_Barcode_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_Barcode", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("Barcode", "Barcode")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_Barcode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_Barcode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_Barcode = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' A resource with no purchase date gives Nothing here. The formatted text then stays "", and
    ''' in ViewExisting mode the field is hidden.
    ''' </summary>
    <VSEditor("tblResource", "PurchaseDate")>
    Public ReadOnly Property ResourceID_PurchaseDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.ResourceID_ResourceLK?.PurchaseDate
        End Get
    End Property
    Public ReadOnly Property ResourceID_PurchaseDate_Formatted As String
        Get
            Dim sTemp As String = ""
            If Not UserGetFormattedValue("ResourceID_PurchaseDate", sTemp) Then

                ' Same date rule as ReturnedFromRepair: empty text when no date is set,
                ' otherwise dd-MMM-yy in the current UI culture.
                If Me.ResourceID_PurchaseDate.HasValue Then sTemp = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ResourceID_PurchaseDate)

            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_PurchaseDate_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_PurchaseDate", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("PurchaseDate", "Purchase Date")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_PurchaseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_PurchaseDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Not Me.ResourceID_PurchaseDate.HasValue Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "Model", MaxLength:=50)>
    Public ReadOnly Property ResourceID_Model As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Model Value)"
            Return Me.ResourceID_ResourceLK?.Model
        End Get
    End Property
    Public ReadOnly Property ResourceID_Model_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_Model", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("Model", "Model")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_Model_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_Model")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_Model = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "Make", MaxLength:=50)>
    Public ReadOnly Property ResourceID_Make As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Make Value)"
            Return Me.ResourceID_ResourceLK?.Make
        End Get
    End Property
    Public ReadOnly Property ResourceID_Make_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_Make", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("Make", "Make")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_Make_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_Make")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        ' Make and Model each test only their own text. A resource with a make but
                        ' no model therefore shows one field and hides the other in ViewExisting
                        ' mode.
                        If Me.ResourceID_Make = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "CurrentValue")>
    Public ReadOnly Property ResourceID_CurrentValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.ResourceID_ResourceLK?.CurrentValue
        End Get
    End Property
    Public ReadOnly Property ResourceID_CurrentValue_Formatted As String
        Get
            Dim sTemp As String = ""
            If Not UserGetFormattedValue("ResourceID_CurrentValue", sTemp) Then
                ' Formatted with the current culture like CostOfRepair, so all currency values
                ' on the form share one culture, separate from the UI culture used for dates.
                sTemp = String.Format("{0:c}", Me.ResourceID_CurrentValue)
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_CurrentValue_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_CurrentValue", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("CurrentValue", "Current Value")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_CurrentValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_CurrentValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        ' A current value of 0 counts as empty and hides the field when
                        ' viewing an existing record. OriginalValue, InsuranceValue, Quantity
                        ' and QuantityOut use the same zero rule.
                        If Me.ResourceID_CurrentValue = 0 Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes that ResourceID_DisposedOfReason_Formatted turns
    ''' into text.
    ''' </summary>
    <VSEditor("tblResource", "DisposedOfReason", MaxLength:=1)>
    Public ReadOnly Property ResourceID_DisposedOfReason As String
        Get
            ' In design mode "E" is returned, which the formatter below turns into "Exchanged".
            If Bootstrapper.IsDesignMode Then Return "E"
            Return Me.ResourceID_ResourceLK?.DisposedOfReason
        End Get
    End Property
    Public ReadOnly Property ResourceID_DisposedOfReason_Formatted As String
        Get
            Dim sTemp As String = ""
            If Not UserGetFormattedValue("ResourceID_DisposedOfReason", sTemp) Then
                ' Nothing gives an empty caption without entering the code table below.
                If Me.ResourceID_DisposedOfReason Is Nothing Then
                    sTemp = ""
                Else
                    ' One-letter codes mapped to display text. The letters are not all
                    ' initials ("T" is Stolen and "U" is Held), so this table, the design-mode
                    ' value "E" and the per-option _Visible properties below need to change
                    ' together. Any code not listed gives an empty caption.
                    Select Case Me.ResourceID_DisposedOfReason
                        Case "E" : sTemp = "Exchanged"
                        Case "L" : sTemp = "Lost"
                        ' For example, "S" gives "Sold" and "W" gives "Written Off".
                        Case "S" : sTemp = "Sold"
                        Case "T" : sTemp = "Stolen"
                        Case "U" : sTemp = "Held"
                        Case "W" : sTemp = "Written Off"
                        Case Else : sTemp = ""
                    End Select
                End If
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_DisposedOfReason_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_DisposedOfReason", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("DisposedOfReason", "Disposed Of Reason")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_DisposedOfReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_DisposedOfReason")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        ' An empty code hides the field in ViewExisting mode, even though the
                        ' formatted caption may also be empty for an unknown code that is not
                        ' blank.
                        If Me.ResourceID_DisposedOfReason = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Per-option visibility for the disposal reason choices. Unlike field visibility there is
    ''' no view-mode rule, so each option is shown unless user code hides it. The resource
    ''' status options further down follow the same pattern.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfReason_Exchanged_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_DisposedOfReason_Exchanged")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ResourceID_DisposedOfReason_Lost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_DisposedOfReason_Lost")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ResourceID_DisposedOfReason_Sold_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_DisposedOfReason_Sold")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ResourceID_DisposedOfReason_Stolen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_DisposedOfReason_Stolen")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ResourceID_DisposedOfReason_Held_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_DisposedOfReason_Held")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ResourceID_DisposedOfReason_WrittenOff_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_DisposedOfReason_WrittenOff")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "DisposedOfDate")>
    Public ReadOnly Property ResourceID_DisposedOfDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.ResourceID_ResourceLK?.DisposedOfDate
        End Get
    End Property
    Public ReadOnly Property ResourceID_DisposedOfDate_Formatted As String
        Get
            Dim sTemp As String = ""
            If Not UserGetFormattedValue("ResourceID_DisposedOfDate", sTemp) Then

                ' With no disposal date recorded, the value is Nothing and the text stays "".
                If Me.ResourceID_DisposedOfDate.HasValue Then sTemp = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ResourceID_DisposedOfDate)

            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_DisposedOfDate_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_DisposedOfDate", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("DisposedOfDate", "Disposed Of Date")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_DisposedOfDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_DisposedOfDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        ' The disposal date and the disposal reason are tested separately. A
                        ' reason recorded without a date shows only the reason when an existing
                        ' record is viewed.
                        If Not Me.ResourceID_DisposedOfDate.HasValue Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Separate from this record's own Notes: it shows the resource's notes from the lookup entry,
    ''' declared with a 255 limit rather than 500.
    ''' </summary>
    <VSEditor("tblResource", "Notes", MaxLength:=255)>
    Public ReadOnly Property ResourceID_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            Return Me.ResourceID_ResourceLK?.Notes
        End Get
    End Property
    Public ReadOnly Property ResourceID_Notes_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_Notes", sTemp) Then
                ' Uses the same translation key "Notes" as this record's own Notes_Label, so
                ' both captions change together unless a user label overrides one of them.
                sTemp = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_Notes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_Notes = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Holds a ResourceStatusEnum value as an Integer. The formatted and visibility properties
    ''' compare it with the enum members.
    ''' </summary>
    <VSEditor("tblResource", "ResourceStatus")>
    Public ReadOnly Property ResourceID_ResourceStatus As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            Return Me.ResourceID_ResourceLK?.ResourceStatus
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceStatus_Formatted As String
        Get
            Dim sTemp As String = ""
            If Not UserGetFormattedValue("ResourceID_ResourceStatus", sTemp) Then
                ' Status values with no case here give an empty caption.
                Select Case Me.ResourceID_ResourceStatus
                    Case ResourceStatusEnum.Available : sTemp = "Available"
                    Case ResourceStatusEnum.InRepair : sTemp = "InRepair"
                    Case ResourceStatusEnum.Disposed : sTemp = "Disposed"
                    Case ResourceStatusEnum.Assigned : sTemp = "Assigned"
                    ' WithTeacher is the only status given spaced text. The others show the member
                    ' name as written, so InRepair displays as "InRepair".
                    Case ResourceStatusEnum.WithTeacher : sTemp = "With Teacher"
                    Case Else : sTemp = ""
                End Select
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceStatus_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_ResourceStatus", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("ResourceStatus", "Resource Status")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceStatus")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        ' For status, Available plays the part of the empty value. The field
                        ' is hidden when viewing an existing record whose resource is
                        ' Available and shown for any other status.
                        If Me.ResourceID_ResourceStatus = ResourceStatusEnum.Available Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ResourceID_ResourceStatus_Available_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceStatus_Available")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ResourceID_ResourceStatus_InRepair_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceStatus_InRepair")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ResourceID_ResourceStatus_Disposed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceStatus_Disposed")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ResourceID_ResourceStatus_Assigned_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceStatus_Assigned")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ResourceID_ResourceStatus_WithTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceStatus_WithTeacher")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "OriginalValue")>
    Public ReadOnly Property ResourceID_OriginalValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.ResourceID_ResourceLK?.OriginalValue
        End Get
    End Property
    Public ReadOnly Property ResourceID_OriginalValue_Formatted As String
        Get
            Dim sTemp As String = ""
            If Not UserGetFormattedValue("ResourceID_OriginalValue", sTemp) Then
                ' For example, an original value of 0 still formats as the culture's zero amount,
                ' even though ResourceID_OriginalValue_Visible hides the field when an existing
                ' record is viewed.
                sTemp = String.Format("{0:c}", Me.ResourceID_OriginalValue)
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_OriginalValue_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_OriginalValue", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("OriginalValue", "Original Value")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_OriginalValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_OriginalValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_OriginalValue = 0 Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "Supplier", MaxLength:=100)>
    Public ReadOnly Property ResourceID_Supplier As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Supplier Value)"
            Return Me.ResourceID_ResourceLK?.Supplier
        End Get
    End Property
    Public ReadOnly Property ResourceID_Supplier_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_Supplier", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("Supplier", "Supplier")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_Supplier_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_Supplier")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_Supplier = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "OrderNo", MaxLength:=100)>
    Public ReadOnly Property ResourceID_OrderNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(OrderNo Value)"
            Return Me.ResourceID_ResourceLK?.OrderNo
        End Get
    End Property
    Public ReadOnly Property ResourceID_OrderNo_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_OrderNo", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("OrderNo", "Order No")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_OrderNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_OrderNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_OrderNo = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "SuppliersInvoiceNo", MaxLength:=20)>
    Public ReadOnly Property ResourceID_SuppliersInvoiceNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SuppliersInvoiceNo Value)"
            Return Me.ResourceID_ResourceLK?.SuppliersInvoiceNo
        End Get
    End Property
    Public ReadOnly Property ResourceID_SuppliersInvoiceNo_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_SuppliersInvoiceNo", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("SuppliersInvoiceNo", "Suppliers Invoice No")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_SuppliersInvoiceNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_SuppliersInvoiceNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_SuppliersInvoiceNo = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "InsuranceValue")>
    Public ReadOnly Property ResourceID_InsuranceValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.ResourceID_ResourceLK?.InsuranceValue
        End Get
    End Property
    Public ReadOnly Property ResourceID_InsuranceValue_Formatted As String
        Get
            Dim sTemp As String = ""
            If Not UserGetFormattedValue("ResourceID_InsuranceValue", sTemp) Then
                sTemp = String.Format("{0:c}", Me.ResourceID_InsuranceValue)
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_InsuranceValue_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_InsuranceValue", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("InsuranceValue", "Insurance Value")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_InsuranceValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_InsuranceValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_InsuranceValue = 0 Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "InsuranceRef", MaxLength:=30)>
    Public ReadOnly Property ResourceID_InsuranceRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(InsuranceRef Value)"
            Return Me.ResourceID_ResourceLK?.InsuranceRef
        End Get
    End Property
    Public ReadOnly Property ResourceID_InsuranceRef_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_InsuranceRef", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("InsuranceRef", "Insurance Ref")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_InsuranceRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_InsuranceRef")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_InsuranceRef = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "Owner", MaxLength:=30)>
    Public ReadOnly Property ResourceID_Owner As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Owner Value)"
            Return Me.ResourceID_ResourceLK?.Owner
        End Get
    End Property
    Public ReadOnly Property ResourceID_Owner_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_Owner", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("Owner", "Owner")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_Owner_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_Owner")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_Owner = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "Variation", MaxLength:=30)>
    Public ReadOnly Property ResourceID_Variation As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Variation Value)"
            Return Me.ResourceID_ResourceLK?.Variation
        End Get
    End Property
    Public ReadOnly Property ResourceID_Variation_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_Variation", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("Variation", "Variation")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_Variation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_Variation")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_Variation = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "DateLastTested")>
    Public ReadOnly Property ResourceID_DateLastTested As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.ResourceID_ResourceLK?.DateLastTested
        End Get
    End Property
    Public ReadOnly Property ResourceID_DateLastTested_Formatted As String
        Get
            Dim sTemp As String = ""
            If Not UserGetFormattedValue("ResourceID_DateLastTested", sTemp) Then

                If Me.ResourceID_DateLastTested.HasValue Then sTemp = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ResourceID_DateLastTested)

            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_DateLastTested_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_DateLastTested", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("DateLastTested", "Date Last Tested")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_DateLastTested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_DateLastTested")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Not Me.ResourceID_DateLastTested.HasValue Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "DateLastStockTake")>
    Public ReadOnly Property ResourceID_DateLastStockTake As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Me.ResourceID_ResourceLK?.DateLastStockTake
        End Get
    End Property
    Public ReadOnly Property ResourceID_DateLastStockTake_Formatted As String
        Get
            Dim sTemp As String = ""
            If Not UserGetFormattedValue("ResourceID_DateLastStockTake", sTemp) Then

                If Me.ResourceID_DateLastStockTake.HasValue Then sTemp = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ResourceID_DateLastStockTake)

            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_DateLastStockTake_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_DateLastStockTake", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("DateLastStockTake", "Date Last Stock Take")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_DateLastStockTake_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_DateLastStockTake")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Not Me.ResourceID_DateLastStockTake.HasValue Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "ResourceGroup")>
    Public ReadOnly Property ResourceID_ResourceGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ResourceID_ResourceLK?.ResourceGroup
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceGroup_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_ResourceGroup", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceGroup")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "ResourceType")>
    Public ReadOnly Property ResourceID_ResourceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ResourceID_ResourceLK?.ResourceType
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceType_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_ResourceType", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Not Me.ResourceID_ResourceType.HasValue Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "ResourceLocation")>
    Public ReadOnly Property ResourceID_ResourceLocation As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ResourceID_ResourceLK?.ResourceLocation
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceLocation_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_ResourceLocation", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("ResourceLocation", "Resource Location")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceLocation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceLocation")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Not Me.ResourceID_ResourceLocation.HasValue Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "LocationSection", MaxLength:=30)>
    Public ReadOnly Property ResourceID_LocationSection As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LocationSection Value)"
            Return Me.ResourceID_ResourceLK?.LocationSection
        End Get
    End Property
    Public ReadOnly Property ResourceID_LocationSection_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_LocationSection", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("LocationSection", "Location Section")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_LocationSection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_LocationSection")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        ' LocationSection is text tested against "", while ResourceLocation is a
                        ' Guid? tested with HasValue. A resource can therefore show a section with
                        ' no location in ViewExisting mode, or the reverse.
                        If Me.ResourceID_LocationSection = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "TeacherID")>
    Public ReadOnly Property ResourceID_TeacherID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ResourceID_ResourceLK?.TeacherID
        End Get
    End Property
    Public ReadOnly Property ResourceID_TeacherID_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_TeacherID", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_TeacherID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Not Me.ResourceID_TeacherID.HasValue Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "SchoolID")>
    Public ReadOnly Property ResourceID_SchoolID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ResourceID_ResourceLK?.SchoolID
        End Get
    End Property
    Public ReadOnly Property ResourceID_SchoolID_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_SchoolID", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_SchoolID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_SchoolID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Not Me.ResourceID_SchoolID.HasValue Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "Quantity")>
    Public ReadOnly Property ResourceID_Quantity As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.ResourceID_ResourceLK?.Quantity
        End Get
    End Property
    Public ReadOnly Property ResourceID_Quantity_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_Quantity", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_Quantity")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        ' For example, a resource with Quantity 3 shows this field in ViewExisting
                        ' mode, while one with 0 hides it.
                        If Me.ResourceID_Quantity = 0 Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "QuantityOut")>
    Public ReadOnly Property ResourceID_QuantityOut As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.ResourceID_ResourceLK?.QuantityOut
        End Get
    End Property
    Public ReadOnly Property ResourceID_QuantityOut_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_QuantityOut", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("QuantityOut", "Quantity Out")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_QuantityOut_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_QuantityOut")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_QuantityOut = 0 Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "Accessories", MaxLength:=256)>
    Public ReadOnly Property ResourceID_Accessories As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Accessories Value)"
            Return Me.ResourceID_ResourceLK?.Accessories
        End Get
    End Property
    Public ReadOnly Property ResourceID_Accessories_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_Accessories", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("Accessories", "Accessories")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_Accessories_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_Accessories")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_Accessories = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "ActivityRate")>
    Public ReadOnly Property ResourceID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ResourceID_ResourceLK?.ActivityRate
        End Get
    End Property
    Public ReadOnly Property ResourceID_ActivityRate_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_ActivityRate", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ActivityRate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Not Me.ResourceID_ActivityRate.HasValue Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "AvailableForHire")>
    Public ReadOnly Property ResourceID_AvailableForHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ResourceID_ResourceLK?.AvailableForHire
        End Get
    End Property
    Public ReadOnly Property ResourceID_AvailableForHire_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_AvailableForHire", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("AvailableForHire", "Available For Hire")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_AvailableForHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_AvailableForHire")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResource", "AvailableForSale")>
    Public ReadOnly Property ResourceID_AvailableForSale As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ResourceID_ResourceLK?.AvailableForSale
        End Get
    End Property
    Public ReadOnly Property ResourceID_AvailableForSale_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_AvailableForSale", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("AvailableForSale", "Available For Sale")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_AvailableForSale_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_AvailableForSale")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ResourceID_Archive_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_Archive", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The type, group and category descriptions belong to related tables, but they are read from
    ''' the same resource lookup entry as the tblResource columns above.
    ''' </summary>
    <VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceID_ResourceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceTypeDsc Value)"
            Return Me.ResourceID_ResourceLK?.ResourceTypeDsc
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceTypeDsc_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_ResourceTypeDsc", sTemp) Then
                ' Same default caption as ResourceID_ResourceType_Label, so the type
                ' description and the type ID read alike unless a translation or user label
                ' separates them. ResourceGroupDsc shares its default caption with
                ' ResourceGroup in the same way.
                sTemp = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceTypeDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_ResourceTypeDsc = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceID_ResourceGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceGroupDsc Value)"
            Return Me.ResourceID_ResourceLK?.ResourceGroupDsc
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceGroupDsc_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_ResourceGroupDsc", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceGroupDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_ResourceGroupDsc = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceID_ResourceCategoryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceCategoryDsc Value)"
            Return Me.ResourceID_ResourceLK?.ResourceCategoryDsc
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceCategoryDsc_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_ResourceCategoryDsc", sTemp) Then
                ' The default caption is "Resource Category", with the "Dsc" suffix left out, as
                ' in the type and group descriptions.
                sTemp = XperiosLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceCategoryDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_ResourceCategoryDsc = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
    Public ReadOnly Property ResourceID_ResourceCategoryType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceCategoryType Value)"
            Return Me.ResourceID_ResourceLK?.ResourceCategoryType
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceCategoryType_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_ResourceCategoryType", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceCategoryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceCategoryType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_ResourceCategoryType = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Contact columns reached through the resource lookup entry, separate from the RepairerID_
    ''' contact fields. They share translation keys with those fields, but user overrides are
    ''' keyed per prefix.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ResourceID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return Me.ResourceID_ResourceLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property ResourceID_FirstName_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_FirstName", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_FirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_FirstName = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ResourceID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return Me.ResourceID_ResourceLK?.LastName
        End Get
    End Property
    Public ReadOnly Property ResourceID_LastName_Label As String
        Get
            Dim sTemp As String = ""
            If Not UserGetLabelDsc("ResourceID_LastName", sTemp) Then
                sTemp = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return sTemp
        End Get
    End Property
    Public ReadOnly Property ResourceID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PageViewMode.ViewExisting Then
                        If Me.ResourceID_LastName = "" Then Return False Else Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Fetches only when no model is held. When a model is already loaded it returns a new
    ''' reply without contacting the server, even if the loaded model is out of date.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Tests ItemModel, not Modified or UpdateRequiredAsync. An item holding any model,
        ' including a new unsaved one, therefore counts as loaded.
        If Me.ItemModel Is Nothing Then
            ' The literal 0 is an Integer, so this call resolves to the overload that takes a
            ' dependants mask, not the one that takes a Guid. That overload fetches by the
            ' current ResourceRepairID. With no ItemModel loaded, that ID is read from the
            ' lookup view model's "ID" value.
            Return Await GetItemAsync(0)
        End If
        Return New ServerReplyContext
    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is read through the ResourceRepairID property. With no ItemModel it comes from
        ' the lookup view model, and in design mode from the design value.
        Return Await GetItemAsync(Me.ResourceRepairID, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Recorded before the update check, so the mask of this request is kept even when the
        ' check ends the call early.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no refresh is needed the method returns a fresh reply at once. Lookups are not
        ' loaded, BeforeGetItem is not called, and ItemModel and Modified stay as they were.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext

        ' An item inside a collection reads RepairerLK from that collection, so only a
        ' standalone item loads its own lookups here. The result overwrites LookupsLoaded,
        ' which LoadLookupsAsync has already set to True.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' Runs after the lookups and before the proxy call, so for a standalone item the hook sees
        ' the repairer list already filled.
        BeforeGetItem()

        ' UseMaster comes from the base. The proxies in SaveDataAsync and LoadLookupsAsync are
        ' built with the same two arguments.
        Dim DP As New ResourceRepairProxy(UseMaster, False)
        ' Fetches by the ID argument, not by the current ResourceRepairID, so this overload can
        ' load a different record into this view model.
        Dim Reply = Await DP.GetResourceRepairModelAsync(ID)

        If Reply.Success Then

            ' A successful call can still return no model. That case is turned into a failed
            ' reply carrying a not-found error, so callers only need to test Success.
            ' ItemModel is left unchanged.
            If Reply.Model Is Nothing Then
                ' Cleared so the failed reply carries only the not-found error and no leftover
                ' result text.
                Reply.ResultInformation = ""
                Reply.Success = False
                ' The not-found message includes the requested ID, so the failing lookup can
                ' be matched to the record asked for.
                Reply.ErrorContext = New ErrorContext(String.Format("ResourceRepair with ID {0} not found", ID), "", "")
                ' Returns before LoadLinkedTablesAsync, AfterGetItemAsync and the Modified reset.
                ' A missing record therefore leaves the previous model and its Modified state as
                ' they were.
                Return Reply.ToServerReplyContext()
            End If

            ' The model must be assigned before the linked tables and the after-get hook run,
            ' because every value property on this class reads from ItemModel first.
            Me.ItemModel = Reply.Model
            ' The replies r1 and r2 are not merged into the value returned below. The result
            ' of this method reflects only the fetch itself.
            Dim r1 = Await LoadLinkedTablesAsync()

            ' Runs after LoadLinkedTablesAsync, so the after-get hook sees the model and any
            ' linked data already in place.
            Dim r2 = Await AfterGetItemAsync()

            ' Cleared last, after the after-get hook. Every setter on this class sets
            ' Modified, so any assignment made while loading would otherwise leave a freshly
            ' loaded record marked as modified.
            Modified = False

        End If

        ' On a failed fetch the proxy's reply is passed back as it came, and the previous
        ' ItemModel is kept.
        Return Reply.ToServerReplyContext()

    End Function

    ''' <summary>
    ''' This record has no linked tables to fetch, so both methods hand back a fresh reply at
    ''' once. Task.FromResult keeps the Async signature without a real wait.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Each stage runs only when the previous one succeeded, and the reply of the first failing
    ''' stage is the one returned. Modified is cleared, and the sync copy is sent, only after
    ''' both the server update and the after-update hook succeed. A failure anywhere leaves the
    ''' record marked as modified, so it can be saved again.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' For example, when the before-update hook reports failure, its reply is returned at once:
        ' ItemModel is not sent, and Modified stays as it was.
        Dim SCR = Await BeforeUpdateUserCodeAsync()
        If SCR.Success = True Then
            Dim DP As New ResourceRepairProxy(UseMaster, False)
            ' The whole ItemModel is sent for the update, while UpdateLKDataAsync later sends a
            ' copy that holds only the seven editable fields.
            SCR = Await DP.UpdateResourceRepairModelAsync(ItemModel)

            If SCR.Success Then
                ' Runs only after the server has accepted the update. A failure here is returned
                ' even though the server already holds the new data.
                SCR = Await AfterUpdateUserCodeAsync()
                If SCR.Success Then

                    Me.Modified = False
                    ' Given the same proxy instance used for the update. Its outcome does not
                    ' change SCR. An exception thrown here leaves SaveDataAsync after Modified
                    ' has already been cleared.
                    Await UpdateLKDataAsync(DP)

                End If
            End If
        End If
        ' SCR holds the reply of the last stage that ran. A fully successful save therefore
        ' returns the after-update hook's reply, not the server's.
        Return SCR
    End Function

    ''' <summary>
    ''' Requires ItemModel to be set. Added or modified takes precedence: the delete branch is
    ''' reached only when WasAddedOrModified is False. A record that is neither added, modified
    ''' nor deleted produces no sync call.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal ResourceRepairProxy As ResourceRepairProxy) As Task
        ' Called by SaveDataAsync after Modified has been cleared, so the choice rests on the
        ' model's own flags, not on this view model's Modified.
        If Me.ItemModel.WasAddedOrModified Then
            ' Builds a separate model from the current property values, so the sync receives
            ' exactly these seven fields and nothing else from ItemModel. The values pass
            ' through the getters, which read ItemModel first.
            Dim ModelToSync As New ResourceRepairModel _
             With {.ResourceRepairID = Me.ResourceRepairID _
             , .ResourceID = Me.ResourceID _
             , .RepairerID = Me.RepairerID _
             , .SentToRepair = Me.SentToRepair _
             , .ReturnedFromRepair = Me.ReturnedFromRepair _
             , .CostOfRepair = Me.CostOfRepair _
             , .Notes = Me.Notes _
         }
            Await ResourceRepairProxy.UpdateResourceRepairToSyncAsync(True, ModelToSync)
        Else
            If Me.ItemModel.WasDeleted Then
                ' Only the record ID is sent for a deletion.
                Await ResourceRepairProxy.DeleteResourceRepairToSyncAsync(True, Me.ResourceRepairID)
            End If
        End If
    End Function

    ''' <summary>
    ''' Fills the repairer lookup at most once per view model. The flag is set before the first
    ''' await, so a second call made while the fetch is still running skips the fetch instead of
    ''' starting another. It also means a failed fetch is not retried by later calls; they keep
    ''' the empty list set below.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then
            Me.LookupsLoaded = True

#Region "Fill_Repairer_Lookup"
            ' Built with the same UseMaster setting as the proxy for the record itself.
            Dim DP = New RepairerProxy(UseMaster, False)
            ' ConfigureAwait(False) lets the code after this await continue on a thread-pool
            ' thread. RepairerLK may therefore be assigned, and the notifications below
            ' raised, off the thread that called this method.
            Dim Reply = Await DP.RepairerLookupAsync("").ConfigureAwait(False)
            ' Created before the success test so the success branch can fill it. The failure
            ' branch assigns its own new empty list instead.
            Dim ValidList As New List(Of LKRepairerViewModel)
            ' The reply's error, if any, is not passed on. The caller sees only the list and the
            ' True result below.
            If Reply.Success Then
                For Each LKModel In Reply.ModelList
                    ' Each server model is wrapped in its own LKRepairerViewModel, in the order
                    ' the reply lists them.
                    ValidList.Add(New LKRepairerViewModel With {.LKRepairerModel = LKModel})
                Next
                ' Assigned through the RepairerLK setter, which always writes the local field.
                ' While a parent collection exists, though, the getter keeps returning the
                ' collection's list.
                Me.RepairerLK = ValidList
            Else
                ' On failure the list is empty rather than Nothing, so RepairerLK is never
                ' left Nothing after a load attempt. That holds whether the fetch worked or
                ' not.
                Me.RepairerLK = New List(Of LKRepairerViewModel)
            End If
            ' Raised after the list is in place, so a bound repairer choice re-reads the new
            ' list rather than the old one.
            RaisePropertyChanged("AvailableRepairerLK")
            RaisePropertyChanged("RepairerID_DisplayName")
#End Region
        End If

        ' Runs on every call, including calls that find the lookups already loaded, so this
        ' hook can run more than once for one item.
        Await LoadLookupsCompletedAsync()

        ' Always reports True, whatever happened to the repairer fetch. A failed fetch shows
        ' only as an empty list.
        Return True
    End Function

End Class
