' Wraps one TranslationLanguageModel for data binding. Each column property reads from and writes
' through to the model. Companion _Label, _ToolTip, _Visible and, for nullable columns, _IsChecked
' properties first consult the UserGetLabelDsc, UserDefinedToolTip and UserCodeCheckVisibility
' hooks, then fall back to localized defaults. Every setter routes the value through
' ChangePropertyValue, raises notifications for the properties that depend on it, and marks the
' model, this view model and, when attached, the parent collection as modified before calling
' PropertyModified. GetItemAsync loads the model through TranslationLanguageProxy between the
' before and after hooks, and SaveDataAsync sends it back between the update user-code hooks. The
' constructor must run first, because it wires up the parent collection and model that every
' member reads.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' One editable row of a translation-language list. It can live inside a
''' TranslationLanguageViewModelCollection or stand alone with no parent collection.
''' </summary>
Public Class TranslationLanguageViewModel
    Inherits ListModifyItemBaseViewModel


#Region "Parent Collection Convenience Property"
    ''' <summary>
    ''' Typed view of the base ParentListCollection. It is Nothing when the item was constructed
    ''' without a collection, so callers only dereference it when Attached is True or after a null
    ''' check.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As TranslationLanguageViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property
#End Region

#Region "ItemModel Convenience Property"
    ''' <summary>
    ''' Typed view of ItemModelBase. Assigning it swaps the model that every column property below
    ''' reads and writes. It raises no notifications itself, so bindings refresh only when a setter
    ''' or a later load raises them.
    ''' </summary>
    Public Property ItemModel() As TranslationLanguageModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As TranslationLanguageModel)
            Me.ItemModelBase = value
        End Set
    End Property
#End Region


#Region "Item Properties"

#Region "ConfirmedDate Properties"
    Public ReadOnly Property ConfirmedDate_Formatted() As String
        Get
            ' Defaults to an empty string, so a missing date shows as blank rather than Nothing.
            Dim ReturnValue As String = ""
            ' The user hook wins when it returns True and supplies the text. Only otherwise is the
            ' date formatted here: two-digit day, abbreviated month name and two-digit year, using
            ' the current UI culture's month names.
            If Not Me.UserGetFormattedValue("ConfirmedDate", ReturnValue) Then
                If Me.ConfirmedDate IsNot Nothing Then
                    ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ConfirmedDate)
                End If
            End If
            Return ReturnValue
        End Get
    End Property

    <VSEditor("tblTranslationLanguage", "ConfirmedDate")>
    Public Property ConfirmedDate() As Date?
        Get
            ' Designers get a fixed sample date so bound controls show content without a model or
            ' server.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' With no model loaded, the getter yields Nothing. The formatted text is then empty,
            ' and in View mode the field is hidden.
            If Me.ItemModel Is Nothing Then Return Nothing
            If Me.ItemModel.ConfirmedDate Is Nothing Then
                Return Nothing
            End If
            Return Me.ItemModel.ConfirmedDate
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the value as it was before this assignment.
                Dim OldValue As Date? = Me.ItemModel.ConfirmedDate
                ' Notifications fire only when ChangePropertyValue reports an actual change.
                ' _Formatted and _Visible are derived from this date, so they are refreshed along
                ' with it.
                If ChangePropertyValue(Me.ItemModel.ConfirmedDate, value, "ConfirmedDate") Then
                    RaisePropertyChanged("ConfirmedDate")
                    RaisePropertyChanged("ConfirmedDate_Formatted")
                    RaisePropertyChanged("ConfirmedDate_Visible")
                End If

                'Make sure Model's modified flag is set
                Me.ItemModel.MarkAsModified()
                ' Only an attached item propagates dirtiness to its collection. A detached item
                ' marks only itself and its model.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ConfirmedDate", OldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' The label hook wins when it returns True. Otherwise the localized string for the column key
    ''' is used, with the English text as fallback.
    ''' </summary>
    Public ReadOnly Property ConfirmedDate_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not Me.UserGetLabelDsc("ConfirmedDate", ReturnValue) Then
                'Return Default Value
                ReturnValue = XperiosLanguage.GetLanguageString("ConfirmedDate", "Confirmed Date")
            End If
            Return ReturnValue
        End Get
    End Property


    ''' <summary>
    ''' Lets a checkbox drive the nullable date: checked means a date is present. Setting it goes
    ''' through the ConfirmedDate setter, so all of that setter's flagging and notifications happen
    ''' first.
    ''' </summary>
    Public Property ConfirmedDate_IsChecked() As Boolean
        Get
            Return Me.ConfirmedDate IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The old state is read before the assignment, so PropertyModified sees the checkbox
            ' value prior to the change.
            Dim OldValue As Boolean
            OldValue = Me.ConfirmedDate IsNot Nothing
            If value Then
                ' Date.Now.Date strips the time. Checking the box at any hour stores today's date
                ' at midnight.
                Me.ConfirmedDate = Date.Now.Date
            Else
                Me.ConfirmedDate = Nothing
            End If

            'RaisePropertyChanged will already have been raised for the Model Property
            'by the underlying ConfirmedDate Property
            RaisePropertyChanged("ConfirmedDate_IsChecked")
            ' Visibility depends on whether a date exists, so it is re-raised here as well as in
            ' the date setter.
            RaisePropertyChanged("ConfirmedDate_Visible")
            PropertyModified("ConfirmedDate_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Hide returns False and Show returns True. Notspecified returns True except in View mode when
    ''' no date exists. Any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property ConfirmedDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ConfirmedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.ConfirmedDate Is Nothing Then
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
    ''' An empty string from the tooltip hook means "no override", so the localized default is used
    ''' instead.
    ''' </summary>
    Public ReadOnly Property ConfirmedDate_ToolTip() As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("ConfirmedDate")
            If ReturnValue = "" Then
                'Return Default Value
                ReturnValue = XperiosLanguage.GetLanguageString("ConfirmedDate_ToolTip", "Enter Confirmed Date")
            End If
            Return ReturnValue
        End Get
    End Property


#End Region

#Region "ConfirmedZendevioID Properties"

    ''' <summary>
    ''' Nullable Guid column handled with the same pattern as ConfirmedDate, but it has no formatted
    ''' companion.
    ''' </summary>
    <VSEditor("tblTranslationLanguage", "ConfirmedZendevioID")>
    Public Property ConfirmedZendevioID() As Guid?
        Get
            ' Design-time sample value so the designer can render the field without a model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel Is Nothing Then Return Nothing
            If Me.ItemModel.ConfirmedZendevioID Is Nothing Then
                Return Nothing
            End If
            Return Me.ItemModel.ConfirmedZendevioID
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = Me.ItemModel.ConfirmedZendevioID
                ' Only the value and its visibility depend on this column, so only those two
                ' notifications are raised on a real change.
                If ChangePropertyValue(Me.ItemModel.ConfirmedZendevioID, value, "ConfirmedZendevioID") Then
                    RaisePropertyChanged("ConfirmedZendevioID")
                    RaisePropertyChanged("ConfirmedZendevioID_Visible")
                End If

                'Make sure Model's modified flag is set
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified receives the value captured before ChangePropertyValue ran.
                PropertyModified("ConfirmedZendevioID", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property ConfirmedZendevioID_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not Me.UserGetLabelDsc("ConfirmedZendevioID", ReturnValue) Then
                'Return Default Value
                ReturnValue = XperiosLanguage.GetLanguageString("ConfirmedZendevioID", "Confirmed Zendevio ID")
            End If
            Return ReturnValue
        End Get
    End Property


    ''' <summary>
    ''' Reports whether an ID is present. The setter goes through the ConfirmedZendevioID setter, so
    ''' its modified flags and notifications apply.
    ''' </summary>
    Public Property ConfirmedZendevioID_IsChecked() As Boolean
        Get
            Return Me.ConfirmedZendevioID IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean
            OldValue = Me.ConfirmedZendevioID IsNot Nothing
            If value Then
                Me.ConfirmedZendevioID = Nothing
            Else
                Me.ConfirmedZendevioID = Nothing
            End If

            'RaisePropertyChanged will already have been raised for the Model Property
            'by the underlying ConfirmedZendevioID Property
            RaisePropertyChanged("ConfirmedZendevioID_IsChecked")
            RaisePropertyChanged("ConfirmedZendevioID_Visible")
            PropertyModified("ConfirmedZendevioID_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same visibility rules as ConfirmedDate: in View mode with Notspecified, an empty ID hides
    ''' the field.
    ''' </summary>
    Public ReadOnly Property ConfirmedZendevioID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ConfirmedZendevioID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.ConfirmedZendevioID Is Nothing Then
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
    ''' Falls back to the localized default when the hook returns an empty string.
    ''' </summary>
    Public ReadOnly Property ConfirmedZendevioID_ToolTip() As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("ConfirmedZendevioID")
            If ReturnValue = "" Then
                'Return Default Value
                ReturnValue = XperiosLanguage.GetLanguageString("ConfirmedZendevioID_ToolTip", "Enter Confirmed Zendevio ID")
            End If
            Return ReturnValue
        End Get
    End Property


#End Region

#Region "LanguageCode Properties"

    <VSEditor("tblTranslationLanguage", "LanguageCode", MaxLength:=5)>
    Public Property LanguageCode() As String
        Get
            ' Design-time placeholder text for the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(LanguageCode Value)"
            End If
            ' Returns Nothing when no model is loaded. The visibility check below treats that the
            ' same as an empty code.
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.LanguageCode
        End Get
        Set(value As String)
            ' Assigning Nothing is silently ignored: the model keeps its value, nothing is flagged
            ' and no notification fires. To clear the code, assign an empty string instead.
            If value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As String = Me.ItemModel.LanguageCode
                ' LanguageCode has no derived companions, so only its own change notification is
                ' raised.
                If ChangePropertyValue(Me.ItemModel.LanguageCode, value, "LanguageCode") Then
                    RaisePropertyChanged("LanguageCode")
                End If

                'Make sure Model's modified flag is set
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Records the pre-change code for PropertyModified after all modified flags are
                ' set.
                PropertyModified("LanguageCode", OldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' The label hook wins when it returns True. Otherwise the localized string is used, with
    ''' "Language Code" as the fallback.
    ''' </summary>
    Public ReadOnly Property LanguageCode_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not Me.UserGetLabelDsc("LanguageCode", ReturnValue) Then
                'Return Default Value
                ReturnValue = XperiosLanguage.GetLanguageString("LanguageCode", "Language Code")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property LanguageCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LanguageCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, comparing a string with "" is True for both Nothing and
                        ' an empty string. Either one hides the field in View mode.
                        If Me.LanguageCode = "" Then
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
    ''' Uses the hook's tooltip unless it is empty.
    ''' </summary>
    Public ReadOnly Property LanguageCode_ToolTip() As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("LanguageCode")
            If ReturnValue = "" Then
                'Return Default Value
                ReturnValue = XperiosLanguage.GetLanguageString("LanguageCode_ToolTip", "Enter Language Code")
            End If
            Return ReturnValue
        End Get
    End Property


#End Region

#Region "Translation Properties"

    ''' <summary>
    ''' Non-nullable Guid column. Unlike the nullable IDs above, it has no _IsChecked companion.
    ''' </summary>
    <VSEditor("tblTranslationLanguage", "Translation")>
    Public Property Translation() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.Translation
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.Translation
                ' Besides its own notification, a real change also raises
                ' Translation_TranslationLK, so anything bound to that name re-reads it.
                If ChangePropertyValue(Me.ItemModel.Translation, value, "Translation") Then
                    RaisePropertyChanged("Translation")
                    RaisePropertyChanged("Translation_TranslationLK")
                End If

                'Make sure Model's modified flag is set
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Reports the pre-change Guid after the model, this item and any attached
                ' collection are marked modified.
                PropertyModified("Translation", OldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' The label hook wins when it returns True. Otherwise the localized default is used.
    ''' </summary>
    Public ReadOnly Property Translation_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not Me.UserGetLabelDsc("Translation", ReturnValue) Then
                'Return Default Value
                ReturnValue = XperiosLanguage.GetLanguageString("Translation", "Translation")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Hide returns False and Show returns True. Notspecified yields True in every view mode,
    ''' because this branch has no empty-value check. Any other enum value returns False.
    ''' </summary>
    Public ReadOnly Property Translation_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Translation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the localized tooltip when the hook returns an empty string.
    ''' </summary>
    Public ReadOnly Property Translation_ToolTip() As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("Translation")
            If ReturnValue = "" Then
                'Return Default Value
                ReturnValue = XperiosLanguage.GetLanguageString("Translation_ToolTip", "Enter Translation")
            End If
            Return ReturnValue
        End Get
    End Property


#End Region

#Region "TranslationLanguage Properties"

    ''' <summary>
    ''' This Guid is the key the parameterless GetItemAsync overload passes to the server, so
    ''' changing it changes which record a reload fetches.
    ''' </summary>
    <VSEditor("tblTranslationLanguage", "TranslationLanguage")>
    Public Property TranslationLanguage() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.TranslationLanguage
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.TranslationLanguage
                ' Only this property's own notification depends on the value, so only it is raised
                ' on a real change.
                If ChangePropertyValue(Me.ItemModel.TranslationLanguage, value, "TranslationLanguage") Then
                    RaisePropertyChanged("TranslationLanguage")
                End If

                'Make sure Model's modified flag is set
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified receives the value read before ChangePropertyValue ran.
                PropertyModified("TranslationLanguage", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property TranslationLanguage_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not Me.UserGetLabelDsc("TranslationLanguage", ReturnValue) Then
                'Return Default Value
                ReturnValue = XperiosLanguage.GetLanguageString("TranslationLanguage", "Translation Language")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Same rules as Translation_Visible: Notspecified shows the field regardless of view mode.
    ''' </summary>
    Public ReadOnly Property TranslationLanguage_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TranslationLanguage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Hook tooltip first, then the localized default when the hook returns an empty string.
    ''' </summary>
    Public ReadOnly Property TranslationLanguage_ToolTip() As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("TranslationLanguage")
            If ReturnValue = "" Then
                'Return Default Value
                ReturnValue = XperiosLanguage.GetLanguageString("TranslationLanguage_ToolTip", "Enter Translation Language")
            End If
            Return ReturnValue
        End Get
    End Property


#End Region

#Region "TranslationLanguageDsc Properties"

    ''' <summary>
    ''' Free-text description column, following the same read and write pattern as LanguageCode.
    ''' </summary>
    <VSEditor("tblTranslationLanguage", "TranslationLanguageDsc", MaxLength:=1000)>
    Public Property TranslationLanguageDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TranslationLanguageDsc Value)"
            End If
            If Me.ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.TranslationLanguageDsc
        End Get
        Set(value As String)
            ' Nothing is ignored here too. An empty string is the only way to clear the
            ' description.
            If value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As String = Me.ItemModel.TranslationLanguageDsc
                If ChangePropertyValue(Me.ItemModel.TranslationLanguageDsc, value, "TranslationLanguageDsc") Then
                    RaisePropertyChanged("TranslationLanguageDsc")
                End If

                'Make sure Model's modified flag is set
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Records the prior description after flagging the model, this item and any
                ' attached collection.
                PropertyModified("TranslationLanguageDsc", OldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' The label hook wins when it returns True. Otherwise the localized default is used.
    ''' </summary>
    Public ReadOnly Property TranslationLanguageDsc_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not Me.UserGetLabelDsc("TranslationLanguageDsc", ReturnValue) Then
                'Return Default Value
                ReturnValue = XperiosLanguage.GetLanguageString("TranslationLanguageDsc", "Translation Language")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property TranslationLanguageDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TranslationLanguageDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and an empty description both compare equal to "", so either
                        ' hides the field in View mode.
                        If Me.TranslationLanguageDsc = "" Then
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
    ''' Falls back to the localized default when the tooltip hook returns an empty string.
    ''' </summary>
    Public ReadOnly Property TranslationLanguageDsc_ToolTip() As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("TranslationLanguageDsc")
            If ReturnValue = "" Then
                'Return Default Value
                ReturnValue = XperiosLanguage.GetLanguageString("TranslationLanguageDsc_ToolTip", "Enter Translation Language")
            End If
            Return ReturnValue
        End Get
    End Property


#End Region

#End Region


    ''' <summary>
    ''' Delegates to the parent collection's root. A standalone item with no collection has no root
    ''' and returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.RootViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fields are assigned before InitialiseViewModel so that initialization sees the parent, model
    ''' and flags. A Nothing ParentCollection is tolerated by the null-conditional read, but Attach
    ''' True then requires a real collection, because VmList.Add is called on it.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As TranslationLanguageViewModelCollection,
                   ByVal Attach As Boolean,
                   ByVal ItemModel As IBaseModel,
                   Optional ByVal LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ByVal ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then
            ' Attaching adds the item to the collection's VmList at construction time, so callers
            ' must not add it again themselves.
            Me.ParentCollection.VmList.Add(Me)
        End If
        ' Fixed type description used by the base class for this kind of item.
        Me.ItemTypeDsc = "TranslationLanguages"
        Me.InitialiseViewModel()
    End Sub


    ''' <summary>
    ''' Returns a new ServerReplyContext without contacting the server when a model is already
    ''' present. Otherwise it loads through the GetItemAsync overload that takes only a dependants
    ''' mask.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel IsNot Nothing Then Return New ServerReplyContext()
        Return Await Me.GetItemAsync(0)
    End Function

    ''' <summary>
    ''' Reloads the current record by passing TranslationLanguage as the ID to the ID-taking
    ''' overload.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await Me.GetItemAsync(Me.TranslationLanguage, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' The mask is stored before the update check, so it is in place for whatever runs later in
    ''' this call.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid,
                                  Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        'Double check to make sure current item is not in the process of being updated
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' Refuses to load while UpdateRequiredAsync reports False, returning a failed context with
        ' an explanatory message. The current model is left untouched.
        If Not Await Me.UpdateRequiredAsync() Then Return New ServerReplyContext With {.Success = False, .ResultInformation = "Currently in the process of updating the data in this View Model"}

        'Load all lookups for this ViewModel
        If Me.ParentCollection Is Nothing Then
            ' Only a standalone item loads its own lookups. Items inside a collection skip this
            ' step.
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Me.BeforeGetItem()
        ' A new proxy is created per call, using this view model's UseMaster setting.
        Dim rs As ServerModelReplyContext(Of TranslationLanguageModel) = Await (New TranslationLanguageProxy(Me.UseMaster, False).GetTranslationLanguageModelAsync(ID))
        If rs.Success Then
            ' The server can report success without returning a record. That case is turned into a
            ' failure with a not-found error naming the ID, and the current model is kept.
            If rs.Model Is Nothing Then
                rs.ResultInformation = ""
                rs.Success = False
                rs.ErrorContext = New ErrorContext(String.Format("TranslationLanguage with ID {0} not found", ID), "", "")
                Return rs.ToServerReplyContext
            End If

            'Set the ViewModel's model to the one that has just been retrieved
            Me.ItemModel = rs.Model
            Await Me.LoadLinkedTablesAsync()

            'Success, Perform After Read
            Await Me.AfterGetItemAsync()

            ' Cleared last, so a freshly loaded item starts unmodified even after the model swap
            ' and the hooks. On a failed fetch, Modified keeps its prior value.
            Me.Modified = False
        End If

        Return rs.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Does no work and returns a new ServerReplyContext.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' Override that performs no loading and returns a new ServerReplyContext. GetItemAsync still
    ''' awaits it after installing the model.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' Each stage short-circuits on failure: before-hook, then server update, then after-hook.
    ''' Modified is cleared only when all three succeed, so a failed save leaves the item dirty.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim rs As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync()
        If Not rs.Success Then Return rs

        ' The whole current model is sent through a new proxy that uses UseMaster.
        rs = Await (New TranslationLanguageProxy(Me.UseMaster, False).UpdateTranslationLanguageModelAsync(Me.ItemModel))
        If Not rs.Success Then Return rs

        rs = Await Me.AfterUpdateUserCodeAsync()
        If rs.Success Then
            Me.Modified = False
        End If
        Return rs
    End Function

    ''' <summary>
    ''' Sets LookupsLoaded and reports True without fetching anything, because this view model has
    ''' no lookups of its own.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        'Set Lookups Loaded Flag to avoid recursion issues because we already call LoadLookups on a referred view model
        'if the calling View Model is a Child of that referred View Model.
        Me.LookupsLoaded = True

        Return Await Task.FromResult(Of Boolean)(True)

    End Function

End Class
