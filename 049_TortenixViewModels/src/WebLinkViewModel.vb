' Wraps a single web link record for data binding. Each field has a value property that reads from
' and writes to ItemModel, plus _Label, _Visible and _ToolTip companions that first consult user
' hooks and otherwise fall back to built-in defaults. Every setter follows the same order: capture
' the old value, write through ChangePropertyValue, raise notifications when it reports a change,
' mark the model and (if attached) the parent collection as modified, then call PropertyModified.
' The constructor links the item to its WebLinkViewModelCollection. GetItem fetches the record
' through WebLinkProxy and refreshes all bindings, and Save runs validation and user hooks around
' the proxy update, stopping at the first failing step.
Imports Tortenix.Core

Imports Tortenix.Core.ViewModels

''' <summary>
''' ItemModelBase, GetItem, Save, LoadLookups and LoadLinkedTables come from
''' ListModifyItemBaseViewModel; the last four are overridden below with web-link-specific
''' behaviour.
''' </summary>
Public Class WebLinkViewModel
    Inherits ListModifyItemBaseViewModel

    Public Property ParentCollection As WebLinkViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As WebLinkViewModelCollection)
            ' The parent is changed, and ParentListCollection is synchronised with it, only when
            ' ChangePropertyValue reports that the backing field actually changed, so assigning
            ' the same collection again does nothing.
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged()
                ParentListCollection = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing for a standalone item; GetItem checks this to decide whether the item must
    ''' load lookups itself.
    ''' </summary>
    Private m_ParentCollection As WebLinkViewModelCollection

    ''' <summary>
    ''' A typed view of MyBase.ItemModelBase, so code in this class works with WebLinkModel members
    ''' while the base class holds the same object.
    ''' </summary>
    Public Overloads Property ItemModel As Models.WebLinkModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As Models.WebLinkModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblWebLink", "WebLink")>
    Public Property WebLink As Guid
        Get
            ' In the designer no record is loaded, so a fixed placeholder is returned instead of
            ' touching ItemModel.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.WebLink
            Else
                ' With no model loaded, Nothing converts to the default value of Guid.
                Return Nothing
            End If
        End Get
        Set(value As Guid)

            ' The old value is captured before the write so PropertyModified receives it
            ' afterwards. The setter reads ItemModel directly, so a model must already be loaded.
            Dim PreviousValue = ItemModel.WebLink
            If ChangePropertyValue(ItemModel.WebLink, value) Then
                RaisePropertyChanged()
            End If
            ' This and the following steps run even when ChangePropertyValue reports no change, so
            ' assigning the current value still marks the model and the item as modified.
            ItemModel.MarkAsModified
            ' Only an attached item, which the constructor adds to the parent's vmList, flags its
            ' parent collection as modified.
            If Me.Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified("WebLink", PreviousValue)
        End Set
    End Property

    Public ReadOnly Property WebLink_Label As String
        Get
            Dim x As String = ""
            ' UserGetLabelDsc fills x and returns True when a user-defined label exists; otherwise
            ' the text comes from EnsembleViewModel.GetTextString using the field key and an
            ' English default.
            If UserGetLabelDsc(NameOf(WebLink), x) = False Then
                x = EnsembleViewModel.GetTextString("WebLink", "Web Link")
            End If
            Return x

        End Get
    End Property

    Public ReadOnly Property WebLink_Visible As Boolean
        Get

            ' A user hook can force visibility with HardFalse or HardTrue. NotProvided applies the
            ' built-in rule, which here shows the key in every view mode.
            Select Case UserCodeCheckVisibility(NameOf(WebLink))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotProvided
                    'Never hide the key
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for a CheckVisibilityEnum value that none of the cases above handles.
            Return False

        End Get
    End Property

    Public ReadOnly Property WebLink_ToolTip As String
        Get
            Dim x As String = UserDefinedToolTip(NameOf(WebLink))
            ' An empty string from UserDefinedToolTip means no custom tooltip, so a fixed prompt
            ' naming the field is used.
            If x = "" Then
                x = "Enter WebLink"
            End If
            Return x

        End Get
    End Property

    <VSEditor("tblWebLink", "WebLinkType")>
    Public Property WebLinkType As Integer
        Get
            If Bootstrapper.isDesignMode Then
                ' A design-time sample value, so the designer shows a populated field.
                Return 1
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.WebLinkType
            Else
                ' Nothing converts to 0 for Integer, so an item with no model reads as type 0.
                Return Nothing
            End If
        End Get
        Set(value As Integer)

            Dim PreviousValue = ItemModel.WebLinkType
            ' Same write pattern as WebLink: notification fires only on a real change, but the
            ' modified flags and PropertyModified always follow.
            If ChangePropertyValue(ItemModel.WebLinkType, value) Then
                RaisePropertyChanged()
            End If
            ItemModel.MarkAsModified
            If Me.Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified("WebLinkType", PreviousValue)
        End Set
    End Property

    Public ReadOnly Property WebLinkType_Label As String
        Get
            Dim x As String = ""
            If UserGetLabelDsc(NameOf(WebLinkType), x) = False Then
                x = EnsembleViewModel.GetTextString("WebLinkType", "Web Link Type")
            End If
            Return x

        End Get
    End Property

    Public ReadOnly Property WebLinkType_Visible As Boolean
        Get

            ' A HardFalse or HardTrue result from the user hook overrides the built-in rule below.
            Select Case UserCodeCheckVisibility(NameOf(WebLinkType))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotProvided
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
                        ' In Design view mode the field is hidden while its value equals Integer's
                        ' default. For example, WebLinkType 0 gives False and 1 gives True;
                        ' outside Design mode it is always shown.
                        If WebLinkType = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property

    Public ReadOnly Property WebLinkType_ToolTip As String
        Get
            Dim x As String = UserDefinedToolTip(NameOf(WebLinkType))
            If x = "" Then
                x = "Enter WebLinkType"
            End If
            Return x

        End Get
    End Property

    <VSEditor("tblWebLink", "WebLinkKey")>
    Public Property WebLinkKey As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Like WebLink, this returns the model's key, or the Guid default when no model is
            ' loaded.
            If Not ItemModel Is Nothing Then
                Return ItemModel.WebLinkKey
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)

            Dim PreviousValue = ItemModel.WebLinkKey
            If ChangePropertyValue(ItemModel.WebLinkKey, value) Then
                RaisePropertyChanged()
            End If
            ItemModel.MarkAsModified
            If Me.Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified("WebLinkKey", PreviousValue)
        End Set
    End Property

    Public ReadOnly Property WebLinkKey_Label As String
        Get
            Dim x As String = ""
            If UserGetLabelDsc(NameOf(WebLinkKey), x) = False Then
                x = EnsembleViewModel.GetTextString("WebLinkKey", "Web Link Key")
            End If
            Return x

        End Get
    End Property

    Public ReadOnly Property WebLinkKey_Visible As Boolean
        Get

            ' NotProvided shows the key in both view modes, the same as for WebLink.
            Select Case UserCodeCheckVisibility(NameOf(WebLinkKey))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotProvided
                    'Never hide the key
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property

    Public ReadOnly Property WebLinkKey_ToolTip As String
        Get
            Dim x As String = UserDefinedToolTip(NameOf(WebLinkKey))
            If x = "" Then
                x = "Enter WebLinkKey"
            End If
            Return x

        End Get
    End Property

    ''' <summary>
    ''' The attribute carries a MaxLength of 255 for this column alongside the table and field
    ''' names.
    ''' </summary>
    <VSEditor("tblWebLink", "WebLinkInfo", MaxLength:=255)>
    Public Property WebLinkInfo As String
        Get
            If Bootstrapper.isDesignMode Then
                ' Designer placeholder text, so the bound control shows something readable.
                Return "(WebLinkInfo Value)"
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.WebLinkInfo
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: no write, no modified flags and no
            ' PropertyModified call. An empty string, by contrast, is written through and marks
            ' the item as modified.
            If Not value Is Nothing Then

                Dim PreviousValue = ItemModel.WebLinkInfo
                If ChangePropertyValue(ItemModel.WebLinkInfo, value) Then
                    RaisePropertyChanged()
                End If
                ItemModel.MarkAsModified
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("WebLinkInfo", PreviousValue)
            End If
        End Set
    End Property

    Public ReadOnly Property WebLinkInfo_Label As String
        Get
            Dim x As String = ""
            If UserGetLabelDsc(NameOf(WebLinkInfo), x) = False Then
                x = EnsembleViewModel.GetTextString("WebLinkInfo", "Web Link Info")
            End If
            Return x

        End Get
    End Property

    Public ReadOnly Property WebLinkInfo_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(WebLinkInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotProvided
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
                        ' VB string equality treats Nothing as equal to "", so in Design mode both
                        ' a missing value and an empty value hide the field.
                        If WebLinkInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property

    Public ReadOnly Property WebLinkInfo_ToolTip As String
        Get
            Dim x As String = UserDefinedToolTip(NameOf(WebLinkInfo))
            If x = "" Then
                x = "Enter WebLinkInfo"
            End If
            Return x

        End Get
    End Property


    Public ReadOnly Property ExpiresDateTime_Formatted As String
        Get

            Dim x As String = ""
            ' A user formatter can supply the text. Otherwise the date is formatted with the
            ' current UI culture using dd-MMM-yy: a two-digit day, the culture's abbreviated month
            ' name and a two-digit year.
            If UserGetFormattedValue(NameOf(ExpiresDateTime), x) = False Then
                x = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExpiresDateTime)
            End If
            Return x

        End Get
    End Property

    <VSEditor("tblWebLink", "ExpiresDateTime")>
    Public Property ExpiresDateTime As DateTime
        Get
            If Bootstrapper.isDesignMode Then
                ' CDate parses this literal according to the current culture's date rules.
                Return CDate("01-Jan-2000")
            End If
            If Not ItemModel Is Nothing Then
                Return ItemModel.ExpiresDateTime
            Else
                ' Without a model this yields DateTime's default, which the Design-mode visibility
                ' rule below treats as empty.
                Return Nothing
            End If
        End Get
        Set(value As DateTime)

            Dim PreviousValue = ItemModel.ExpiresDateTime
            If ChangePropertyValue(ItemModel.ExpiresDateTime, value) Then
                RaisePropertyChanged()
                ' The formatted text is derived from this value, so its binding is refreshed too;
                ' without this line, the displayed date would go stale after an edit.
                RaisePropertyChanged("ExpiresDateTime_Formatted")
            End If
            ItemModel.MarkAsModified
            If Me.Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified("ExpiresDateTime", PreviousValue)
        End Set
    End Property

    Public ReadOnly Property ExpiresDateTime_Label As String
        Get
            Dim x As String = ""
            If UserGetLabelDsc(NameOf(ExpiresDateTime), x) = False Then
                x = EnsembleViewModel.GetTextString("ExpiresDateTime", "Expires Date Time")
            End If
            Return x

        End Get
    End Property

    Public ReadOnly Property ExpiresDateTime_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(ExpiresDateTime))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotProvided
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
                        ' Comparing a non-nullable DateTime with Nothing tests for DateTime's
                        ' default value, so only that default hides the field in Design mode.
                        If ExpiresDateTime = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property

    Public ReadOnly Property ExpiresDateTime_ToolTip As String
        Get
            Dim x As String = UserDefinedToolTip(NameOf(ExpiresDateTime))
            If x = "" Then
                x = "Enter ExpiresDateTime"
            End If
            Return x

        End Get
    End Property


    Public ReadOnly Property OpenDate_Formatted As String
        Get

            Dim x As String = ""
            If UserGetFormattedValue(NameOf(OpenDate), x) = False Then
                ' For a nullable date with no value, the result stays an empty string rather than
                ' formatting a missing value.
                If OpenDate.HasValue Then
                    x = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenDate)
                End If
            End If
            Return x

        End Get
    End Property

    <VSEditor("tblWebLink", "OpenDate")>
    Public Property OpenDate As DateTime?
        Get
            If Bootstrapper.isDesignMode Then
                ' Design-time sample date; CDate converts it to a DateTime, which is then wrapped
                ' as a nullable value.
                Return CDate("01-Jan-2000")
            End If
            If Not ItemModel Is Nothing Then
                ' Passes the model's nullable value through unchanged, so an unset date stays
                ' Nothing rather than becoming a default date.
                If ItemModel.OpenDate.HasValue = True Then
                    Return ItemModel.OpenDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As DateTime?)

            Dim PreviousValue = ItemModel.OpenDate
            ' ChangePropertyValue compares nullable values, so switching between Nothing and a
            ' date counts as a change.
            If ChangePropertyValue(ItemModel.OpenDate, value) Then
                RaisePropertyChanged()
                ' OpenDate_Formatted depends on this value and needs its own notification.
                RaisePropertyChanged("OpenDate_Formatted")
            End If
            ItemModel.MarkAsModified
            If Me.Attached Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified("OpenDate", PreviousValue)
        End Set
    End Property

    Public ReadOnly Property OpenDate_Label As String
        Get
            Dim x As String = ""
            If UserGetLabelDsc(NameOf(OpenDate), x) = False Then
                x = EnsembleViewModel.GetTextString("OpenDate", "Open Date")
            End If
            Return x

        End Get
    End Property

    ''' <summary>
    ''' Checkbox wrapper around OpenDate. Unchecking clears the date, and checking sets it to today
    ''' with the time removed, replacing any earlier date. Because it assigns through the OpenDate
    ''' setter, that setter's notifications and modified flags fire first.
    ''' </summary>
    Public Property OpenDate_IsChecked As Boolean
        Get
            Return OpenDate.HasValue
        End Get
        Set(value As Boolean)
            ' Recorded before OpenDate is reassigned, so PropertyModified receives the previous
            ' checked state.
            Dim PreviousValue As Boolean = OpenDate.HasValue

            If value = False Then
                OpenDate = Nothing
            Else
                OpenDate = DateTime.Now.Date
            End If
            RaisePropertyChanged("OpenDate_IsChecked")
            ' In Design view mode OpenDate_Visible depends on OpenDate.HasValue, so it must be
            ' re-evaluated after every toggle.
            RaisePropertyChanged("OpenDate_Visible")
            PropertyModified("OpenDate_IsChecked", PreviousValue)
        End Set
    End Property

    Public ReadOnly Property OpenDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(OpenDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.HardFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.HardTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotProvided
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Design Then
                        ' An unset nullable date hides the field in Design mode; any set date
                        ' shows it.
                        If Not OpenDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False

        End Get
    End Property

    Public ReadOnly Property OpenDate_ToolTip As String
        Get
            Dim x As String = UserDefinedToolTip(NameOf(OpenDate))
            If x = "" Then
                x = "Enter OpenDate"
            End If
            Return x

        End Get
    End Property


    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user width wins, and UserGetFormWidth is called a second time to return
            ' it. Zero or a negative result selects 800; for example, a hook returning 0 gives 800
            ' and one returning 640 gives 640.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule as FormWidth, with a default of 300 when the user hook returns zero or
            ' less.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 300
            End If
        End Get
    End Property

    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' A standalone item has no parent collection, so the parent record card is Nothing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' The container is likewise reached only through the parent collection.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get

    End Property


    Public Sub New(ParentCollection As WebLinkViewModelCollection, Attach As Boolean)
        MyBase.New()
        ' Order matters: the parent is set first so ParentListCollection is linked before the item
        ' joins vmList. Attached is set before any setter can consult it. When Attach is True,
        ' ParentCollection must be non-Nothing because its vmList is used directly.
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()
        ' Every new item starts on the first tab and carries the type description used for this
        ' kind of record.
        SelectedTabIndex = 0
        ItemTypeDsc = "WebLinks"

        ' Toolbar setup is skipped in the designer and runs only at run time.
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If

    End Sub

    ''' <summary>
    ''' Web links load no linked tables; GetItem still calls this after each successful fetch.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()

    End Sub

    Public Shared ReadOnly Property WebLinkViewModel_DesignMode As WebLinkViewModel
        Get
            ' Builds an attached item inside a fresh collection and gives it an empty WebLinkModel
            ' for designer binding; each read of this property creates new instances.
            Dim WebLinkVM = New WebLinkViewModel(New WebLinkViewModelCollection, True)
            Dim WebLink = New Models.WebLinkModel
            WebLinkVM.ItemModelBase = WebLink
            Return WebLinkVM
        End Get
    End Property


    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored first because the parameterless overload reads Me.ID when it calls the
        ' proxy.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired reports that no refresh is needed, a new ServerReplyContext is
        ' returned without contacting the server.
        If UpdateRequired() = False Then Return New ServerReplyContext
        ' Only a standalone item, with no ParentCollection, loads lookups itself, and only until
        ' LookupsLoaded records a successful load.
        If ParentCollection Is Nothing Then
            If Not LookupsLoaded Then
                LookupsLoaded = Await LoadLookups()
            End If
        End If

        BeforeGetItem()

        Dim d As New DataProxy.WebLinkProxy
        Dim r = Await d.GetWebLinkAsync(ID, False)
        If r.Success = True Then
            ' A successful call that returns no model means the ID was not found. It is turned
            ' into a failure with an error context naming the ID.
            If r.Model Is Nothing Then
                r.ResultInformation = ""
                r.Success = False
                r.ErrorContext = New ErrorContext($"WebLink with ID {Me.ID} not found")
                Return r.ToServerReplyContext
            Else
                ' The new model replaces the old one before linked tables load and before
                ' AfterGetItem runs, so both see the fetched record.
                ItemModel = r.Model
                LoadLinkedTables()
                AfterGetItem()
                RaisePropertyChanged("")        'Update all bound controls
                ' Cleared last, so the freshly loaded record counts as unmodified even though
                ' assigning ItemModel and raising notifications preceded it.
                Modified = False
            End If
        End If
        ' On proxy failure the reply is returned as is, and the previously loaded model stays in
        ' place.
        Return r.ToServerReplyContext
    End Function


    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Runs OKToSave, BeforeUpdateUserCode, UpdateWebLinkAsync and AfterUpdateUserCode in that
        ' order and returns the first failing result. Modified is cleared only when all four
        ' succeed, so a failing after-hook leaves the item flagged as modified even though the
        ' update call itself succeeded.
        Dim aRes = OKToSave()
        If aRes.Success Then
            aRes = Await BeforeUpdateUserCode()
            If aRes.Success Then
                Dim d As New Tortenix.DataProxy.WebLinkProxy
                aRes = Await d.UpdateWebLinkAsync(ItemModel, False)
                If aRes.Success Then
                    aRes = Await AfterUpdateUserCode()
                    If aRes.Success Then
                        Modified = False
                        Return aRes
                    Else
                        Return aRes
                    End If
                Else
                    Return aRes
                End If

            Else
                Return aRes
            End If
        Else
            Return aRes
        End If
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' Web links have no lookups; the flag is set here, and GetItem also stores the True
        ' result.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function


End Class
