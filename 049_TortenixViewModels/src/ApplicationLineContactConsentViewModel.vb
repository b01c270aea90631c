Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ReportEngine
Imports System.Threading
Imports Zendevio.Models.VSTypes
Imports Tortenix.DataProxy

''' <summary>
''' ApplicationLineContactConsent View Model class
''' </summary>
Public Class ApplicationLineContactConsentViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"

    ''' <summary>
    ''' Setting this through the property also sets ParentListCollection, so do not assign the field
    ''' directly.
    ''' </summary>
    Private m_ParentCollection As ApplicationLineContactConsentViewModelCollection
    ''' <summary>
    ''' Gets the Parent View Model Collection for this View Model Item
    ''' </summary>
    ''' <value>ApplicationLineContactConsentViewModelCollection</value>
    Public Property ParentCollection As ApplicationLineContactConsentViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As ApplicationLineContactConsentViewModelCollection)
            ' The empty name passed here means ChangePropertyValue raises no notification of its
            ' own. The explicit ParentCollection notification and the ParentListCollection update
            ' happen only when the reference actually changes.
            If ChangePropertyValue(Of ApplicationLineContactConsentViewModelCollection)(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                Me.ParentListCollection = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Model associated with this Item View Model
    ''' </summary>
    ''' <value>ApplicationLineContactConsentModel</value>
    Public Shadows Property ItemModel As Models.ApplicationLineContactConsentModel
        Get
            ' ItemModelBase is typed in the base class, so this shadowing property exposes it as
            ' the specific model type.
            Return Me.ItemModelBase
        End Get
        Set(value As Models.ApplicationLineContactConsentModel)
            Me.ItemModelBase = value
        End Set
    End Property

#Region " Properties ApplicationLineContactConsent and associated label"

    ''' <summary>
    ''' Gets the ApplicationLineContactConsent value of the Item Model
    ''' </summary>
    ''' <value>Guid</value>
    <VSEditor("tblApplicationLineContactConsent", "ApplicationLineContactConsent")>
    Public Property ApplicationLineContactConsent As Guid
        Get
            ' At design time a fixed empty Guid is shown, so the designer never touches ItemModel.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.ApplicationLineContactConsent
                Else
                    ' Nothing for a Guid is Guid.Empty, so a missing model reads the same as an
                    ' unset key.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' The getter tolerates a missing model, but the setter reads ItemModel unguarded, so a
            ' model must be loaded before any assignment.
            Dim oldValue As Guid = ItemModel.ApplicationLineContactConsent
            ' Capture the old value first, because ChangePropertyValue writes the new value into
            ' the model field.
            If ChangePropertyValue(Of Guid)(ItemModel.ApplicationLineContactConsent, value, "ApplicationLineContactConsent") Then
                RaisePropertyChanged("ApplicationLineContactConsent")
            End If
            ' These steps sit outside the If, so assigning the same value still marks the model,
            ' the item and an attached parent collection as modified.
            ItemModel.MarkAsModified()
            ' A detached item never flags its parent collection.
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            ' PropertyModified receives the value captured before the change, not the current one.
            PropertyModified(Of Guid)("ApplicationLineContactConsent", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Text to use as a label to associate with the ApplicationLineContactConsent property 
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property ApplicationLineContactConsent_Label As String
        Get
            Dim name As String = ""

            ' A user-supplied label takes precedence over the text lookup. The second argument to
            ' GetTextString is the default text.
            If UserGetLabelDsc("ApplicationLineContactConsent", name) Then
                Return name
            End If
            Return EnsembleViewModel.GetTextString("ApplicationLineContactConsent", "Application Line Contact Consent")
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the associated ApplicationLineContactConsent property input
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property ApplicationLineContactConsent_Visible As Boolean
        Get
            ' Only the user visibility hook can hide this field. The default is visible in both
            ' read-only and editable mode.
            Dim mode As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ApplicationLineContactConsent")
            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityOn
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            ' This is reached only for enum values not handled above, which are hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the ToolTip associated with this property
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property ApplicationLineContactConsent_ToolTip As String
        Get
            Dim ToolTip As String
            ToolTip = UserDefinedToolTip("ApplicationLineContactConsent")
            ' An empty user tooltip falls back to the fixed prompt text.
            If ToolTip = "" Then ToolTip = "Enter ApplicationLineContactConsent"
            Return ToolTip
        End Get
    End Property

#End Region

#Region " Properties ApplicationLine and associated label"

    ''' <summary>
    ''' Gets the ApplicationLine value of the Item Model
    ''' </summary>
    ''' <value>Guid</value>
    <VSEditor("tblApplicationLineContactConsent", "ApplicationLine")>
    Public Property ApplicationLine As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.ApplicationLine
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            Dim oldValue As Guid = ItemModel.ApplicationLine
            If ChangePropertyValue(Of Guid)(ItemModel.ApplicationLine, value, "ApplicationLine") Then
                RaisePropertyChanged("ApplicationLine")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Guid)("ApplicationLine", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Text to use as a label to associate with the ApplicationLine property 
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property ApplicationLine_Label As String
        Get
            Dim name As String = ""

            If UserGetLabelDsc("ApplicationLine", name) Then
                Return name
            End If
            Return EnsembleViewModel.GetTextString("ApplicationLine", "Application Line")
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the associated ApplicationLine property input
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property ApplicationLine_Visible As Boolean
        Get
            Dim mode As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ApplicationLine")
            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityOn
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the ToolTip associated with this property
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property ApplicationLine_ToolTip As String
        Get
            Dim ToolTip As String
            ToolTip = UserDefinedToolTip("ApplicationLine")
            If ToolTip = "" Then ToolTip = "Enter ApplicationLine"
            Return ToolTip
        End Get
    End Property

#End Region

#Region " Properties ConsentQuestion and associated label"

    ''' <summary>
    ''' Gets the ConsentQuestion value of the Item Model
    ''' </summary>
    ''' <value>Guid</value>
    <VSEditor("tblApplicationLineContactConsent", "ConsentQuestion")>
    Public Property ConsentQuestion As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.ConsentQuestion
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            Dim oldValue As Guid = ItemModel.ConsentQuestion
            If ChangePropertyValue(Of Guid)(ItemModel.ConsentQuestion, value, "ConsentQuestion") Then
                RaisePropertyChanged("ConsentQuestion")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Guid)("ConsentQuestion", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Text to use as a label to associate with the ConsentQuestion property 
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property ConsentQuestion_Label As String
        Get
            Dim name As String = ""

            If UserGetLabelDsc("ConsentQuestion", name) Then
                Return name
            End If
            Return EnsembleViewModel.GetTextString("ConsentQuestion", "Consent Question")
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the associated ConsentQuestion property input
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property ConsentQuestion_Visible As Boolean
        Get
            Dim mode As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ConsentQuestion")
            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityOn
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the ToolTip associated with this property
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property ConsentQuestion_ToolTip As String
        Get
            Dim ToolTip As String
            ToolTip = UserDefinedToolTip("ConsentQuestion")
            If ToolTip = "" Then ToolTip = "Enter ConsentQuestion"
            Return ToolTip
        End Get
    End Property

#End Region

#Region " Properties ConsentDate and associated label"

    ''' <summary>
    ''' Gets the ConsentDate formatted value 
    ''' </summary>
    ''' <value>String</value>
    Public ReadOnly Property ConsentDate_Formatted As String
        Get
            Dim Value As String = ""
            ' A user formatting hook wins. Without it, a null date gives an empty string.
            If Not UserGetFormattedValue("ConsentDate", Value) Then
                If (ConsentDate.HasValue) Then
                    ' Month names follow CurrentUICulture. For example, 5 March 2024 under an
                    ' English UI culture gives "05-Mar-24".
                    Value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate)
                End If
            End If
            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Gets the ConsentDate value of the Item Model
    ''' </summary>
    ''' <value>DateTime</value>
    <VSEditor("tblApplicationLineContactConsent", "ConsentDate")>
    Public Property ConsentDate As DateTime?
        Get
            If Bootstrapper.isDesignMode Then
                ' This returns a fixed placeholder date, converted from the string, for the
                ' designer.
                Return "01-Jan-2000"
            Else
                If Not ItemModel Is Nothing Then
                    ' A null model value and a missing model both give Nothing, which the checkbox
                    ' reads as unchecked.
                    If ItemModel.ConsentDate.HasValue Then
                        Return ItemModel.ConsentDate
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As DateTime?)
            Dim oldValue As DateTime? = ItemModel.ConsentDate
            If ChangePropertyValue(Of DateTime?)(ItemModel.ConsentDate, value, "ConsentDate") Then
                RaisePropertyChanged("ConsentDate")
                ' The formatted text depends on ConsentDate, so bindings to it must be told to
                ' refresh as well.
                RaisePropertyChanged("ConsentDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of DateTime?)("ConsentDate", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Text to use as a label to associate with the ConsentDate property 
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property ConsentDate_Label As String
        Get
            Dim name As String = ""

            If UserGetLabelDsc("ConsentDate", name) Then
                Return name
            End If
            Return EnsembleViewModel.GetTextString("ConsentDate", "Consent Date")
        End Get
    End Property

    ''' <summary>
    ''' Gets the ConsentDate null value flag 
    ''' </summary>
    ''' <value>Boolean</value>
    Public Property ConsentDate_IsChecked As Boolean
        Get
            ' The checkbox state is derived from the date rather than stored separately.
            Return ConsentDate.HasValue
        End Get
        Set(value As Boolean)
            ' Read before assigning, because the assignments below change HasValue.
            Dim oldValue As Boolean = ConsentDate.HasValue
            If Not value Then
                ConsentDate = Nothing
            Else
                ' Checking always sets today's date with the time stripped. Checking while a date
                ' already exists replaces that date.
                ConsentDate = DateTime.Now.Date
            End If
            RaisePropertyChanged("ConsentDate_IsChecked")
            ' Read-only visibility depends on whether a date exists, so toggling must refresh it.
            RaisePropertyChanged("ConsentDate_Visible")
            PropertyModified(Of Boolean)("ConsentDate_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Gets the visibility of the associated ConsentDate property input
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property ConsentDate_Visible As Boolean
        Get
            Dim mode As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ConsentDate")
            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityOn
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
                        ' In read-only mode an empty date is hidden, while editable mode always
                        ' shows the input.
                        Return If(ConsentDate.HasValue, True, False)
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the ToolTip associated with this property
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property ConsentDate_ToolTip As String
        Get
            Dim ToolTip As String
            ToolTip = UserDefinedToolTip("ConsentDate")
            If ToolTip = "" Then ToolTip = "Enter ConsentDate"
            Return ToolTip
        End Get
    End Property

#End Region

#Region " Properties ConsentGiven and associated label"

    ''' <summary>
    ''' Gets the ConsentGiven value of the Item Model
    ''' </summary>
    ''' <value>Boolean</value>
    <VSEditor("tblApplicationLineContactConsent", "ConsentGiven")>
    Public Property ConsentGiven As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If Not ItemModel Is Nothing Then
                    Return ItemModel.ConsentGiven
                Else
                    ' Nothing for a Boolean is False, so a missing model reads as consent not
                    ' given.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = ItemModel.ConsentGiven
            If ChangePropertyValue(Of Boolean)(ItemModel.ConsentGiven, value, "ConsentGiven") Then
                RaisePropertyChanged("ConsentGiven")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified(Of Boolean)("ConsentGiven", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Gets the Text to use as a label to associate with the ConsentGiven property 
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property ConsentGiven_Label As String
        Get
            Dim name As String = ""

            If UserGetLabelDsc("ConsentGiven", name) Then
                Return name
            End If
            Return EnsembleViewModel.GetTextString("ConsentGiven", "Consent Given")
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of the associated ConsentGiven property input
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public ReadOnly Property ConsentGiven_Visible As Boolean
        Get
            Dim mode As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ConsentGiven")
            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityOn
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the ToolTip associated with this property
    ''' </summary>
    ''' <returns>String</returns>
    Public ReadOnly Property ConsentGiven_ToolTip As String
        Get
            Dim ToolTip As String
            ToolTip = UserDefinedToolTip("ConsentGiven")
            If ToolTip = "" Then ToolTip = "Enter ConsentGiven"
            Return ToolTip
        End Get
    End Property

#End Region


    Public ReadOnly Property FormWidth As Integer
        Get
            ' Any width of zero or less from the user hook falls back to 800.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get
            ' Any height of zero or less from the user hook falls back to 300.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 300
        End Get
    End Property

    ''' <summary>
    ''' Gets the Parent Record Card View Model associated with the item.
    ''' </summary>
    ''' <value>IRecordCardBaseViewModel</value>
    Public ReadOnly Property ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel
        Get
            ' A detached item without a collection has no parent record card and yields Nothing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    ''' <summary>
    ''' Gets the Parent Container View Model associated with the item.
    ''' </summary>
    ''' <value>IContainerViewModel</value>
    Public ReadOnly Property ParentContainerViewModel As Core.ViewModels.IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The collection is assigned before Attached. The item is added to the collection's list only
    ''' when attaching.
    ''' </summary>
    Public Sub New(ParentCollection As ApplicationLineContactConsentViewModelCollection, Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then Me.ParentCollection.vmList.Add(Me)
        ' Initialisation runs last, after the parent link exists.
        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0
        ItemTypeDsc = "ApplicationLineContactConsents"
        ' The menu toolbar is not built at design time.
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub

#Region "Overridden Methods"

    ''' <summary>
    ''' Loads any Linked Tables into this View Model
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub LoadLinkedTables()
        ' Linked tables should be loaded at this point
    End Sub

    ''' <summary>
    ''' Gets the Design Time Model
    ''' </summary>
    ''' <value>ApplicationLineContactConsentModel</value>
    Public Overloads Shared ReadOnly Property ApplicationLineContactConsentViewModel_DesignMode As ApplicationLineContactConsentViewModel
        Get
            ' Return a default Item with placeholder
            Dim vm As New ApplicationLineContactConsentViewModel(New ApplicationLineContactConsentViewModelCollection, True)
            ' This is an empty model so designer bindings resolve without a server.
            Dim model As New ApplicationLineContactConsentModel()
            vm.ItemModelBase = model
            Return vm
        End Get
    End Property

    ''' <summary>
    ''' Gets the named item from the relevent server into a Model Class which is then loaded into the Item View Model
    ''' </summary>
    ''' <param name="ID">The ID of the Item to load</param>
    ''' <param name="IncludeDependantsMask">Bitwise ORed flag to indicate which additional tables are to be loaded</param>
    ''' <returns>Server Reply as a ServerReplyContext</returns>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Set the ID first, because the overload below reads Me.ID for the fetch.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Gets the Item from the relevent server into a Model Class which is then loaded into the Item View Model
    ''' </summary>
    ''' <param name="IncludeDependantsMask">Bitwise ORed flag to indicate which additional tables are to be loaded</param>
    ''' <returns>Server Reply as a ServerReplyContext</returns>
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' An item inside a collection is fetched only when UpdateRequired says so. Otherwise an
        ' empty reply is returned without calling the proxy.
        If UpdateRequired() OrElse ParentCollection Is Nothing Then
            ' Lookups are loaded once per instance and then reused on later fetches.
            If Not LookupsLoaded Then
                LookupsLoaded = Await LoadLookups()
            End If
            BeforeGetItem()

            Dim host = New ApplicationLineContactConsentProxy()

            Me.IncludeDependantsMask = IncludeDependantsMask
            Me.ID = ID
            Dim msgReply As ServerModelReplyContext(Of ApplicationLineContactConsentModel) = Await host.GetApplicationLineContactConsentAsync(ID, False)
            If msgReply.Success Then
                ' The proxy can report success with no model. Here that becomes a failure with a
                ' not-found error naming the ID.
                If msgReply.Model Is Nothing Then
                    msgReply.ResultInformation = ""
                    msgReply.Success = False
                    msgReply.ErrorContext = New ErrorContext(String.Format("ApplicationLineContactConsent with ID {0} not found", Me.ID), "", "")
                    Return msgReply.ToServerReplyContext
                End If
                ' The model is replaced only on success, so a failed fetch leaves the previous
                ' model in place.
                Me.ItemModel = msgReply.Model
                Me.LoadLinkedTables()
                Me.AfterGetItem()
                ' An empty property name tells bindings that every property may have changed.
                RaisePropertyChanged("")
                ' Cleared last, so changes made while loading linked tables or in AfterGetItem do
                ' not leave a fresh item marked modified.
                Me.Modified = False
            End If
            Return msgReply.ToServerReplyContext
        End If
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Saves the current Item into the server from Item Model
    ''' </summary>
    ''' <returns>Server Reply as a ServerReplyContext</returns>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Each stage runs only if the previous one succeeded, and the first failing reply is
        ' returned.
        Dim msgReply As ServerReplyContext = Me.OKToSave()
        If msgReply.Success Then
            msgReply = Await BeforeUpdateUserCode()
            If msgReply.Success Then
                Dim host = New ApplicationLineContactConsentProxy()

                ' The whole ItemModel is sent, whichever fields changed.
                msgReply = Await host.UpdateApplicationLineContactConsentAsync(Me.ItemModel, False)
                If msgReply.Success Then
                    msgReply = Await AfterUpdateUserCode()
                    If msgReply.Success Then
                        ' Modified is cleared only when the after-update hook also succeeds. If
                        ' that hook fails, the server has already been updated but the item stays
                        ' modified.
                        Me.Modified = False
                    End If
                End If
            End If
        End If
        Return msgReply
    End Function

    ''' <summary>
    ''' Loads all lookups into this View Model
    ''' </summary>
    ''' <returns>True if successfully load lookups</returns>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' This view model has no lookups to load, so it always reports success.
        LookupsLoaded = True
        Return Await Task.FromResult(Of Boolean)(True)
    End Function

#End Region

End Class
