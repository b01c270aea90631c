' Loads the latest release notes and presents each one to the UI as an editable item.
' GetItemsAsync asks a ReleaseNoteProxy for the models, and LoadListAsync rebuilds VmList from the
' reply. Each item view model adds itself to the collection's VmList in its constructor, so
' creating an item with Attach set to True is enough to list it. Item properties read and write
' through ItemModel, and each has label, visibility and tooltip companions that try a user hook
' first and then fall back to a language string. HTMLBody lives only on the view model, and
' HTMLDoc wraps it in a page whose styling depends on the current user's theme.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ReleaseNote_SelectLatestViewModelCollection
    Inherits ListBaseViewModelCollection(Of ReleaseNote_SelectLatestViewModel)

    ''' <summary>
    '''     Creates a Standard (Not Dependent) Collection of ReleaseNote_SelectLatest ViewModels
    ''' </summary>
    Public Sub New()
        ' The standalone form sets no root or parent view model; only the dependent constructor
        ' below does.
        IsDependancyViewModel = False

        Call Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    '''     Creates a Dependent Collection of ReleaseNote_SelectLatest ViewModels
    ''' </summary>
    ''' <param name="RootViewModel">The Root ViewModel of this ViewModel - MUST Implement IUpdateableViewModel</param>
    ''' <param name="ParentViewModel">The Parent ViewModel of this Collection</param>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                   ByVal ParentViewModel As IUpdateableViewModel)

        ' Root and parent are assigned before InitialiseViewModel so that both are already in
        ' place when it runs.
        MyBase.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        ComplexViewModel = False

        Call Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    '''  Creates a New ReleaseNote_SelectLatest ViewModel
    ''' </summary>
    ''' <param name="ReleaseNote_SelectLatestModel">The ReleaseNote_SelectLatest Model</param>
    Public Function Add(ByVal ReleaseNote_SelectLatestModel As ReleaseNote_SelectLatestModel) As ReleaseNote_SelectLatestViewModel
        Dim vm As ReleaseNote_SelectLatestViewModel

        ' Passing True makes the new item add itself to VmList inside its constructor, so Add both
        ' creates and lists the item. Unlike LoadListAsync, it does not call
        ' InitialiseDataloadAsync.
        vm = New ReleaseNote_SelectLatestViewModel(Me, True)

        vm.ItemModel = ReleaseNote_SelectLatestModel

        Return vm
    End Function

    Public Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of ReleaseNote_SelectLatestModel))
        Dim ServerReply As ServerModelListReplyContext(Of ReleaseNote_SelectLatestModel)

        ' The reply is returned to the caller even when it failed, so callers should check Success
        ' themselves.
        ServerReply = Await (New ReleaseNoteProxy(UseMaster, False)).SelectLatestAsync()
        Await Me.LoadListAsync(ServerReply)

        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ReleaseNote_SelectLatestModel)) As Task
        Dim m As ReleaseNote_SelectLatestModel

        ' On a failed reply the existing VmList is left as it was, yet the current record is still
        ' reset below.
        If ServerReply.Success Then
            ' Clearing first stops repeated loads from stacking duplicates. For example, a reply
            ' of three models always leaves exactly three items, in reply order.
            VmList.Clear()

            For Each m In ServerReply.ModelList
                ' No explicit Add is needed because Attach=True appends each item during
                ' construction. Each item's data load is awaited before the next item is built.
                Await (New ReleaseNote_SelectLatestViewModel(Me, True) With {.ItemModel = m}).InitialiseDataloadAsync()
            Next

            ' The list-change notification is raised once after the loop rather than once per
            ' item.
            RaisePropertyChanged("VmList")
        End If

        ' This runs for successful and failed replies alike, moving the current record to the
        ' first item in the list.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

    End Function

End Class

''' <summary>
'''     Handles the Interaction between the User Interface 
'''     and the ReleaseNote_SelectLatest Models
'''     
''' </summary>
''' <remarks>
'''     The Property Codes within this Class can be amended to 
'''     utilise Calculations or Reformatting.
'''</remarks>
Public Class ReleaseNote_SelectLatestViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    '''     References the Parent Collection of this ViewModel
    ''' </summary>
    Public ReadOnly Property ParentCollection() As ReleaseNote_SelectLatestViewModelCollection
        Get
            ' This is Nothing in design mode, because the constructor skips assigning
            ' ParentListCollection there. It throws if the base holds a collection of another
            ' type.
            Return CType(ParentListCollection, ReleaseNote_SelectLatestViewModelCollection)
        End Get
    End Property


    ''' <summary>
    '''     Directly references the Model of this ViewModel
    ''' </summary>
    Public Property ItemModel() As ReleaseNote_SelectLatestModel
        Get
            Return CType(ItemModelBase, ReleaseNote_SelectLatestModel)
        End Get
        Set(ByVal value As ReleaseNote_SelectLatestModel)
            ItemModelBase = value
        End Set
    End Property

#Region " Methods to Reference and Update Model Values "

#Region " Item_ID "

    ''' <summary>
    '''     References or Updates the row identifier for the ReleaseNote_SelectLatest in the database
    ''' </summary>
    <VSEditor("tblReleaseNote", "ReleaseNote")>
    Public Property ReleaseNote() As Guid
        Get
            ' In design mode a fixed placeholder is returned so the designer can render without a
            ' model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel Is Nothing Then
                    ' Returning Nothing from a Guid property yields the default Guid value, not a
                    ' null.
                    Return Nothing
                Else
                    Return ItemModel.ReleaseNote
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                ' The previous value is captured before the change so that PropertyModified
                ' receives the old value.
                Dim currentValue As Guid = ItemModel.ReleaseNote

                If ChangePropertyValue(ItemModel.ReleaseNote, value, "ReleaseNote") Then
                    RaisePropertyChanged("ReleaseNote")
                End If

                ' The model and the modified flags are set even when ChangePropertyValue reports
                ' no change.
                ItemModel.MarkAsModified()
                ' Only attached items flag their parent collection; items built with Attach=False
                ' never touch it.
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True

                Call Me.PropertyModified("ReleaseNote", currentValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ReleaseNote_Label() As String
        Get
            Dim labelDsc As String = ""

            ' A user-supplied label wins; otherwise the language lookup is used, with the English
            ' text as its default.
            If Not Me.UserGetLabelDsc("ReleaseNote", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ReleaseNote", "Release Note")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ReleaseNote_Visible() As Boolean
        Get
            ' Any enum value outside the three handled cases hides the field.
            Select Case Me.UserCodeCheckVisibility("ReleaseNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This If has an empty body, so Notspecified always ends by showing the field.
                    If ViewMode = ViewModeEnum.InputMode Then
                    End If

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReleaseNote_ToolTip() As String
        Get
            Dim tooltip As String

            tooltip = Me.UserDefinedToolTip("ReleaseNote")

            ' In VB a Nothing string also equals "", so a missing user tooltip falls back too.
            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("ReleaseNote_ToolTip", "Enter Release Note")
            End If

            Return tooltip
        End Get
    End Property

#End Region

#Region " ReleaseNoteDate "

    ''' <summary>
    '''     Returns the formatted Release Note Date for the ReleaseNote_SelectLatest
    ''' </summary>
    Public ReadOnly Property ReleaseNoteDate_Formatted() As String
        Get
            'Returns a SHORT date (dd-MMM-yy)
            Dim formattedDate As String = ""

            ' A user formatter wins. Otherwise the date is shown as a two-digit day, the month
            ' name abbreviated by the current UI culture, and a two-digit year.
            If Not Me.UserGetFormattedValue("ReleaseNoteDate", formattedDate) Then
                formattedDate = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReleaseNoteDate)
            End If

            Return formattedDate
        End Get
    End Property


    <VSEditor("tblReleaseNote", "ReleaseNoteDate")>
    Public Property ReleaseNoteDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' The string literal is converted to Date implicitly, using the current culture.
                Return "01-Jan-2000"
            Else
                If ItemModel Is Nothing Then
                    ' Nothing becomes the default Date, which the visibility check below treats as
                    ' unset.
                    Return Nothing
                Else
                    Return ItemModel.ReleaseNoteDate
                End If
            End If
        End Get
        Set(ByVal value As Date)
            If ItemModel IsNot Nothing Then
                ' Date and DateTime are the same type, so no conversion is lost here.
                Dim currentValue As DateTime = ItemModel.ReleaseNoteDate

                If ChangePropertyValue(ItemModel.ReleaseNoteDate, value, "ReleaseNoteDate") Then
                    RaisePropertyChanged("ReleaseNoteDate")
                    ' The formatted text derives from the date, so its binding must be notified
                    ' too.
                    RaisePropertyChanged("ReleaseNoteDate_Formatted")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True

                Call Me.PropertyModified("ReleaseNoteDate", currentValue, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' A user-supplied label wins over the language default.
    ''' </summary>
    Public ReadOnly Property ReleaseNoteDate_Label() As String
        Get
            Dim labelDsc As String = ""

            If Not Me.UserGetLabelDsc("ReleaseNoteDate", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ReleaseNoteDate", "Release Note Date")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ReleaseNoteDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReleaseNoteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewOnly mode an unset date, or an item with no model, hides the field.
                    ' In other modes the field is shown.
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        If ReleaseNoteDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An empty or Nothing user tooltip falls back to the language text.
    ''' </summary>
    Public ReadOnly Property ReleaseNoteDate_ToolTip() As String
        Get
            Dim tooltip As String

            tooltip = Me.UserDefinedToolTip("ReleaseNoteDate")

            If tooltip = "" Then
                tooltip = XperiosLanguage.GetLanguageString("ReleaseNoteDate_ToolTip", "Enter Release Note Date")
            End If

            Return tooltip
        End Get
    End Property


#End Region

#Region " ReleaseNoteDsc "

    ''' <summary>
    '''     References or Updates the Description for the ReleaseNote_SelectLatest in the database
    ''' </summary>
    <VSEditor("tblReleaseNote", "ReleaseNoteDsc", MaxLength:=20)>
    Public Property ReleaseNoteDsc() As String
        Get
            ' In design mode a placeholder string is returned so bound controls show something.
            If Bootstrapper.IsDesignMode Then
                Return "(ReleaseNoteDsc Value)"
            Else
                If ItemModel Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.ReleaseNoteDsc
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored completely: no change, no modified flags and no
            ' PropertyModified call. An empty string is still written.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim currentValue As String = ItemModel.ReleaseNoteDsc

                    ' The old value was captured just above, so PropertyModified gets it after the
                    ' change.
                    If ChangePropertyValue(ItemModel.ReleaseNoteDsc, value, "ReleaseNoteDsc") Then
                        RaisePropertyChanged("ReleaseNoteDsc")
                    End If

                    ItemModel.MarkAsModified()
                    ' Only attached items flag their parent collection as modified.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True

                    Call Me.PropertyModified("ReleaseNoteDsc", currentValue, True)

                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ReleaseNoteDsc_Label() As String
        Get
            Dim labelDsc As String = ""

            If Not Me.UserGetLabelDsc("ReleaseNoteDsc", labelDsc) Then
                ' The default label text is the same as the ReleaseNote label's default.
                labelDsc = XperiosLanguage.GetLanguageString("ReleaseNoteDsc", "Release Note")
            End If

            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ReleaseNoteDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReleaseNoteDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ViewOnly Then
                        ' Because Nothing equals "" in VB, a null or empty description is hidden
                        ' in ViewOnly mode.
                        If ReleaseNoteDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReleaseNoteDsc_ToolTip() As String
        Get
            Dim tooltip As String

            tooltip = Me.UserDefinedToolTip("ReleaseNoteDsc")

            If tooltip = "" Then
                ' A missing user tooltip falls back to the language string.
                tooltip = XperiosLanguage.GetLanguageString("ReleaseNoteDsc_ToolTip", "Enter Release Note")
            End If

            Return tooltip
        End Get
    End Property

#End Region

#End Region

#Region " Override Functions to expose the RootViewModel "

    ''' <summary>
    '''     Returns the Root ViewModel of the ViewModel Tree.
    ''' </summary>
    ''' <value>
    '''     The Root ViewModel
    ''' </value>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            ' The root is resolved through the parent collection, so an item with no parent, as in
            ' design mode, has no root.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

#End Region

#Region " Available Overrides to Suit Business Requirements "

    ''' <summary>
    '''     Creates an instance of a single ReleaseNote_SelectLatest ViewModel
    ''' </summary>
    ''' <param name="ParentCollection">The ViewModel Collection that manages this ViewModel</param>
    ''' <param name="Attach">Whether this ViewModel is added to the Parent Collection</param>
    Public Sub New(ByVal ParentCollection As ReleaseNote_SelectLatestViewModelCollection, ByVal Attach As Boolean)
        ' In design mode no parent link is made and Attached is left unset.
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Attached = Attach

            ' The item is added to VmList before InitialiseViewModel runs, so it is already listed
            ' when initialisation starts.
            If Attach Then _
                Me.ParentCollection.VmList.Add(Me)
        End If

        ' ItemTypeDsc is set in every mode, including design mode.
        ItemTypeDsc = "ReleaseNote_SelectLatests"

        Call Me.InitialiseViewModel()
    End Sub

    Private m_HTMLBody As String

    Public Property HTMLBody As String
        Get
            Return m_HTMLBody
        End Get
        Set(value As String)
            ' An empty property name is passed here, and both notifications are raised by hand.
            ' HTMLDoc is included because it is built from HTMLBody. The value is not written to
            ' ItemModel and sets no modified flags.
            If ChangePropertyValue(m_HTMLBody, value, "") Then
                RaisePropertyChanged("HTMLBody")
                RaisePropertyChanged("HTMLDoc")
            End If
        End Set
    End Property


    ''' <summary>
    ''' base object containing a fully formed HTML document, expecting a Theme parameter to be set for Dark/Light mode
    ''' binds to the HTMLBody to present
    ''' </summary>
    Public ReadOnly Property HTMLDoc As String
        Get
            'return a full HTML page for this model with a dark / or light theme applied.

            If Not (XperiosViewModel.CurrentUserModel.Theme = "Dark") Then
                ' Every theme other than exactly "Dark" gets the unstyled page, with HTMLBody
                ' inserted unchanged.
                Return "<!DOCTYPE><HTML><body>" & Me.HTMLBody & "</body></HTML>"
            Else
                ' The dark theme inlines a background and text colour into a head style block
                ' around the same body.
                Return "<!DOCTYPE><HTML><head><style>body {Background-Color: #363535; color: #e8e8e8}</style></head><body>" & Me.HTMLBody & "</body></HTML>"
            End If
        End Get
    End Property

#End Region

End Class
