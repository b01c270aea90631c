Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' WebLink ViewModel
''' </summary>
Public Class WebLinkViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Constructor and common properties"
    ' This is the model object that backs this viewmodel. 
    ' the stub property will return and set an object of the correct type.

    ''' <summary>
    ''' The parent viewmodel collection class
    ''' </summary>
    Public ReadOnly Property ParentCollection As WebLinkViewModelCollection
        Get
            ' Returns the collection passed to the constructor; Nothing for a standalone item.
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' The Model used by this ViewModel
    ''' </summary>
    Public Property ItemModel As WebLinkModel
        Get
            ' ItemModelBase holds the model; this property exposes it as a WebLinkModel.
            Return MyBase.ItemModelBase
        End Get
        Set
            MyBase.ItemModelBase = Value
        End Set
    End Property

    ''' <summary>
    ''' Create a new instance of this viewmodel
    ''' </summary>
    ''' <param name="ParentCollection">The parent collection object if this object is part of a collection and will be attached to a parent</param>
    ''' <param name="Attach">True if this object will be attached to a parent view model. If true then the ParentListCollection parameter must have a valid parent list object reference</param>
    ''' <param name="ItemModel">A data model object that will support this view model. This parameter is required for existing and attached view models</param>
    ''' <param name="LKViewModel">If set, then this object represents a link between a lookup object of type ILKBaseViewModel</param>
    ''' <exception cref="ArgumentNullException">Thrown if ParentCollection is null and Attach is true</exception>
    ''' <exception cref="InvalidOperationException">Thrown if Attach is true and the parent collection view model does not have a valid parent viewmodel or parent model reference</exception>
    ''' <remarks>When an New Item is created, it cannot be attached but it still needs to reference a parent model, from which an item handle will be obtained</remarks>
    Public Sub New(ParentCollection As WebLinkViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        'Set collection parameters
        Me.ParentListCollection = ParentCollection
        ' With no collection the parent view model is Nothing rather than an error.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        MyBase.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then ' Add this view model to the collection 
            ' Attach requires a non-null ParentCollection, because the item is added to its list
            ' here. This happens before InitialiseViewModel runs.
            Me.ParentCollection.VmList.Add(Me)
        End If
        'Set basic Labels & Descriptions for this viewmodel
        ItemTypeDsc = "WebLinks"
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Checks if the underlying model is loaded, and if not loads it using the default load
    ''' </summary>
    ''' <returns>A populated ServerReplyContext object</returns>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Any model already held counts as loaded; no freshness check is made.
        If ItemModel IsNot Nothing Then
            Return New ServerReplyContext
        End If
        Return Await GetItemAsync
    End Function

    ''' <summary>
    ''' Gets an item from the database
    ''' </summary>
    ''' <param name="IncludeDependantsMask">An optional bit mask, each bit correlating to an included table object.</param>
    ''' <returns>A populated ServerReplyContext object</returns>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The key is read from the WebLink property, which comes from the currently held model, so
        ' this reloads the same record.
        Return Await GetItemAsync(WebLink, IncludeDependantsMask)

    End Function

    ''' <summary>
    ''' Gets an item from the database
    ''' </summary>
    ''' <param name="ID">The primary key value of the record to be retrieved</param>
    ''' <param name="IncludeDependantsMask">An optional bitmask (default = 0) which can be used to include objects dependant on the target object.</param>
    ''' <returns>A populated ServerReplyContext object</returns>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' IncludeDependantsMask is stored before this check, so it is kept even when no reload
        ' happens. A skipped load returns a new empty reply rather than the previous result.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext ' Check if already loaded or loading 
        ' Load Lookups
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        ' Do BeforeGetItem
        BeforeGetItem()
        ' Run code against database
        Dim dbResult = Await New WebLinkProxy(UseMaster, False).GetWebLinkModelAsync(ID)
        ' Any proxy failure is returned unchanged and ItemModel is left as it was.
        If dbResult.Success Then
            ' A query can succeed yet find no row; that case is turned into a failure with a
            ' not-found error. ItemModel keeps its previous value.
            If dbResult.Model Is Nothing Then
                With dbResult
                    .ResultInformation = ""
                    .Success = False
                    .ErrorContext = New ErrorContext($"WebLink with ID {ID} not found", "", "")
                End With
                Return dbResult.ToServerReplyContext
            End If

            ' Set the underlying model for this object ViewModel
            ItemModel = dbResult.Model
            Await LoadLinkedTablesAsync()
            ' Now do any after get processing defined in the user code partial class
            With Await AfterGetItemAsync()
            End With
            ' Modified is cleared only after AfterGetItemAsync, so any property setters that code
            ' runs do not leave the freshly loaded item marked as changed.
            Modified = False
        End If

        ' The proxy result is passed back both for success and for failure.
        Return dbResult.ToServerReplyContext

    End Function

    ''' <summary>
    ''' This function can be used to add other linked objects 
    ''' that are not associated with dependant objects with foriegn key indexes
    ''' </summary>
    ''' <returns>A populated ServerReplyContext object</returns>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Returns a new empty reply; no linked objects are loaded for this record.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' This function can be used to preform any loading and calculations
    ''' This function can be called initially,
    '''  if the must master flag is set, any time the database changes arrive from the peer 
    ''' </summary>
    ''' <returns>A populated ServerReplyContext object</returns>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Returns a new empty reply; nothing is loaded after the item is read.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' This function Saves the Updated data to the database.
    ''' </summary>
    ''' <returns>A populated ServerReplyContext object</returns>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' Call any code that has to be called before the object is updated
        Dim reply = Await BeforeUpdateUserCodeAsync()
        ' Save the object to the database if the beforeupdate function succeeds
        If reply.Success Then
            ' The update runs only if the before-update code succeeded, so that code can veto the
            ' save by returning a failed reply.
            reply = Await New WebLinkProxy(UseMaster, False).UpdateWebLinkModelAsync(ItemModel)
            ' Call any code that has to be called after the object is updated
            If reply.Success Then
                reply = Await AfterUpdateUserCodeAsync()
                ' Modified is cleared only when the before-update code, the database update and
                ' the after-update code all succeed. A failure in the after-update code leaves the
                ' item marked as changed even though the update call succeeded.
                If reply.Success Then
                    Modified = False
                End If
            End If
        End If
        ' The reply from the first step that failed is returned, or the after-update reply when
        ' all steps succeed.
        Return reply
    End Function

    ''' <summary>
    ''' This function can be used to load any Lookups for this table used by the user interface
    ''' </summary>
    ''' <returns>True when the lookups are loaded</returns>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' LookupsLoaded is set here as well as by the caller, so the flag is correct however this
        ' method is called.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' A view model without a parent collection has no root view model.
            Return If(ParentCollection Is Nothing, Nothing, ParentCollection.RootViewModel)
        End Get
    End Property
#End Region

#Region "Field properties"

    Public ReadOnly Property ExpiresDateTime_Formatted As String
        Get
            Dim Result As String = ""
            ' UserGetFormattedValue fills Result by reference when it returns True; otherwise the
            ' default format below is used.
            If Not UserGetFormattedValue("ExpiresDateTime", Result) Then
                ' The date is formatted as a two-digit day, the month abbreviation in the current
                ' UI culture and a two-digit year, unless user code supplies a formatted value.
                Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExpiresDateTime)
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblWebLink", "ExpiresDateTime")>
    Public Property ExpiresDateTime As Date
        Get
            Dim Result As Date
            If Bootstrapper.IsDesignMode Then
                Result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.ExpiresDateTime
            Else
                ' Date.MinValue is returned when no model is loaded, and ExpiresDateTime_Visible
                ' treats that value as empty.
                Result = Date.MinValue
            End If
            Return Result
        End Get
        Set(Value As Date)
            If ItemModel IsNot Nothing Then
                ' The old value is captured before the change so PropertyModified receives the
                ' previous value.
                Dim OldValue As Date = ItemModel.ExpiresDateTime
                ' The steps after this block run even when ChangePropertyValue reports no change,
                ' so assigning the current value still marks the model, this view model and an
                ' attached collection as modified.
                If ChangePropertyValue(ItemModel.ExpiresDateTime, Value, "ExpiresDateTime") Then
                    RaisePropertyChanged("ExpiresDateTime")
                    RaisePropertyChanged("ExpiresDateTime_Formatted")
                End If
                ' The model's own modified flag is set together with the view model's Modified
                ' flag and, when attached, the collection's flag.
                ItemModel.MarkAsModified()
                If Attached Then
                    ' ParentCollection is only touched when attached; a detached item may have no
                    ' collection.
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("ExpiresDateTime", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ExpiresDateTime_Label As String
        Get
            Dim Result As String = ""
            ' When user code supplies a label, it replaces the language lookup; otherwise the
            ' language string is used, with the English text as the fallback.
            If Not UserGetLabelDsc("ExpiresDateTime", Result) Then
                Result = XperiosLanguage.GetLanguageString("ExpiresDateTime", "Expires Date Time")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property ExpiresDateTime_Visible As Boolean
        Get
            Dim Result As Boolean
            ' User code decides first. If it does not specify, the field is hidden in ViewMode 0
            ' when it holds Date.MinValue, which is also what the getter returns when no model is
            ' loaded. It is always shown in other modes. Any unrecognised enum value hides it.
            Select Case UserCodeCheckVisibility("ExpiresDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If ExpiresDateTime = Date.MinValue Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    Public ReadOnly Property ExpiresDateTime_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ExpiresDateTime")
            ' An empty or Nothing user tooltip falls back to the language string.
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("ExpiresDateTime_ToolTip", "Enter Expires Date Time")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property OpenDate_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("OpenDate", Result) Then
                ' With no open date the formatted value stays an empty string.
                If OpenDate.HasValue Then
                    Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenDate)
                End If
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblWebLink", "OpenDate")>
    Public Property OpenDate As Date?
        Get
            Dim Result As Date?
            If Bootstrapper.IsDesignMode Then
                Result = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.OpenDate.HasValue Then
                    Result = ItemModel.OpenDate
                Else
                    Result = Nothing
                End If
            Else
                ' With no model loaded, the open date reads as Nothing and the field is treated as
                ' empty.
                Result = Nothing
            End If
            Return Result
        End Get
        Set(Value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Date? = ItemModel.OpenDate
                If ChangePropertyValue(ItemModel.OpenDate, Value, "OpenDate") Then
                    RaisePropertyChanged("OpenDate")
                    RaisePropertyChanged("OpenDate_Formatted")
                    ' OpenDate_Visible depends on whether OpenDate has a value, so it is refreshed
                    ' together with the value.
                    RaisePropertyChanged("OpenDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("OpenDate", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OpenDate_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("OpenDate", Result) Then
                Result = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
            End If
            Return Result
        End Get
    End Property

    Public Property OpenDate_IsChecked As Boolean
        Get
            Return OpenDate.HasValue
        End Get
        Set(Value As Boolean)
            Dim OldValue As Boolean = OpenDate.HasValue
            ' Checking always stamps today's local date with the time part removed, replacing any
            ' earlier date, even when the box was already checked. Unchecking clears the date.
            OpenDate = If(Value, New Date?(Date.Now.Date), Nothing)
            RaisePropertyChanged("OpenDate_IsChecked")
            RaisePropertyChanged("OpenDate_Visible")
            ' The previous checked state is reported here, not the previous date; the OpenDate
            ' setter has already reported that.
            Me.PropertyModified("OpenDate_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property OpenDate_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("OpenDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 an empty open date is hidden; other modes always show it.
                    If ViewMode = 0 Then
                        If Not OpenDate.HasValue Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    Public ReadOnly Property OpenDate_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("OpenDate")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("OpenDate_ToolTip", "Enter Open Date")
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblWebLink", "WebLink")>
    Public Property WebLink As Guid
        Get
            Dim Result As Guid
            If Bootstrapper.IsDesignMode Then
                Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.WebLink
            Else
                Result = Nothing
            End If
            Return Result
        End Get
        Set(Value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.WebLink
                If ChangePropertyValue(ItemModel.WebLink, Value, "WebLink") Then
                    RaisePropertyChanged("WebLink")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("WebLink", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property WebLink_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("WebLink", Result) Then
                Result = XperiosLanguage.GetLanguageString("WebLink", "Web Link")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property WebLink_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("WebLink")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The key fields are shown in every view mode unless user code hides them.
                    Result = True
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    Public ReadOnly Property WebLink_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("WebLink")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("WebLink_ToolTip", "Enter Web Link")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength declares the editor limit for this column.
    ''' </summary>
    <VSEditor("tblWebLink", "WebLinkInfo", MaxLength:=255)>
    Public Property WebLinkInfo As String
        Get
            Dim Result As String
            If Bootstrapper.IsDesignMode Then
                Result = "(WebLinkInfo Value)"
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.WebLinkInfo
            Else
                ' With no model loaded this reads as Nothing, which the visibility check treats as
                ' empty.
                Result = Nothing
            End If
            Return Result
        End Get
        Set(Value As String)
            ' A Nothing value is ignored, so this field cannot be set to Nothing through the view
            ' model; it can only be set to an empty string.
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.WebLinkInfo
                If ChangePropertyValue(ItemModel.WebLinkInfo, Value, "WebLinkInfo") Then
                    RaisePropertyChanged("WebLinkInfo")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("WebLinkInfo", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property WebLinkInfo_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("WebLinkInfo", Result) Then
                Result = XperiosLanguage.GetLanguageString("WebLinkInfo", "Web Link Info")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property WebLinkInfo_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("WebLinkInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In Visual Basic an equality test against "" is also true for Nothing, so
                        ' a missing model or a null value hides the field just as an empty string
                        ' does.
                        If WebLinkInfo = "" Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    Public ReadOnly Property WebLinkInfo_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("WebLinkInfo")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("WebLinkInfo_ToolTip", "Enter Web Link Info")
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblWebLink", "WebLinkKey")>
    Public Property WebLinkKey As Guid
        Get
            Dim Result As Guid
            If Bootstrapper.IsDesignMode Then
                Result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.WebLinkKey
            Else
                ' With no model loaded the key reads as the default Guid.
                Result = Nothing
            End If
            Return Result
        End Get
        Set(Value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.WebLinkKey
                If ChangePropertyValue(ItemModel.WebLinkKey, Value, "WebLinkKey") Then
                    RaisePropertyChanged("WebLinkKey")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("WebLinkKey", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property WebLinkKey_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("WebLinkKey", Result) Then
                Result = XperiosLanguage.GetLanguageString("WebLinkKey", "Web Link Key")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property WebLinkKey_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("WebLinkKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The key is visible unless user code hides it.
                    Result = True
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    Public ReadOnly Property WebLinkKey_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("WebLinkKey")
            If Result = "" Then
                ' Falls back to the language string when user code gives no tooltip.
                Result = XperiosLanguage.GetLanguageString("WebLinkKey_ToolTip", "Enter Web Link Key")
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblWebLink", "WebLinkType")>
    Public Property WebLinkType As Integer
        Get
            Dim Result As Integer
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows fixed sample values so the designer can render the field
                ' without a loaded model.
                Result = 1
            ElseIf ItemModel IsNot Nothing Then
                Result = ItemModel.WebLinkType
            Else
                ' Zero is returned when no model is loaded.
                Result = 0
            End If
            Return Result
        End Get
        Set(Value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.WebLinkType
                If ChangePropertyValue(ItemModel.WebLinkType, Value, "WebLinkType") Then
                    RaisePropertyChanged("WebLinkType")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("WebLinkType", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property WebLinkType_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("WebLinkType", Result) Then
                Result = XperiosLanguage.GetLanguageString("WebLinkType", "Web Link Type")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property WebLinkType_Visible As Boolean
        Get
            Dim Result As Boolean
            Select Case UserCodeCheckVisibility("WebLinkType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Zero is treated as no type; it is also what the getter returns when no
                        ' model is loaded.
                        If WebLinkType = 0 Then
                            Result = False
                        Else
                            Result = True
                        End If
                    Else
                        Result = True
                    End If
                Case Else
                    Result = False
            End Select
            Return Result
        End Get
    End Property

    Public ReadOnly Property WebLinkType_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("WebLinkType")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("WebLinkType_ToolTip", "Enter Web Link Type")
            End If
            Return Result
        End Get
    End Property
#End Region

End Class
