' Exposes one issue event row to data-bound UI. Each of the event's own columns gets a value
' property plus _Label, _Visible, _ToolTip and sometimes _Formatted companions, and the IssueID_
' group shows read-only fields of an issue through a separate issue lookup. Each event column
' getter reads the loaded ItemModel first and the lighter lookup row second, while the column
' setters write only ItemModel, so EnsureItemLoadedAsync or GetItemAsync must run before edits
' take effect. Setters flag the model, this item and, when attached, the parent collection as
' modified, then report the old value through PropertyModified. Edit, save and release commands
' arrive as strings in ProcessCommandAsync; saving goes through the parent collection, and a
' release also updates and saves the parent issue, while SaveDataAsync runs the before-update
' hook, the database update, the after-update hook and the sync mirror in that order, stopping at
' the first failure.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Threading

Partial Public Class IssueEventViewModel


    Inherits ListModifyItemBaseViewModel


#Region "Non-Model Column Calculated Parameters"

    ''' <summary>
    ''' Backing field for the ticket lookup that the IssueID_* properties read.
    ''' </summary>
    Private m_IssueID_IssueLK As LKIssueViewModel

#End Region

#Region "Non-Model Dependant ViewModels Storage"

    ''' <summary>
    ''' Set once by LoadAttachmentsAsync and then reused.
    ''' </summary>
    Private m_IssueEventAttachmentViewModelCollection As IssueEventAttachmentViewModelCollection

#End Region

#Region "Default Properties"

    ''' <summary>
    ''' CType throws if the base collection is of another type.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As IssueEventViewModelCollection
        Get
            ' Returns Nothing when the item was built without a collection, because CType passes
            ' Nothing through. RootViewModel and GetItemAsync test for that case, and the setters
            ' touch the collection only when Attached is True.
            Return CType(Me.ParentListCollection, IssueEventViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' The setter writes the base storage, so ItemModel and ItemModelBase always refer to the same
    ''' object.
    ''' </summary>
    Public Shadows Property ItemModel As IssueEventModel
        Get
            ' Gives Nothing until a model is assigned, either by the constructor or by
            ' GetItemAsync. Every column getter tests this before trying the lookup row, and every
            ' column setter exits while it is Nothing.
            Return CType(Me.ItemModelBase, IssueEventModel)
        End Get
        Set(value As IssueEventModel)
            ' GetItemAsync installs the fetched row through this setter. No change notification is
            ' raised here, so bindings refresh through the per-column notifications or through the
            ' base class.
            Me.ItemModelBase = value
        End Set
    End Property

#End Region

#Region "Editable Properties"

    ''' <summary>
    ''' A user-defined format wins. Otherwise the code is mapped to a label. Nothing, "" and unknown
    ''' codes all give "".
    ''' </summary>
    Public ReadOnly Property EventType_Formatted As String
        Get

            ' Result is handed to UserGetFormattedValue, and only when that call does not return
            ' True does the code mapping below decide the text.
            Dim Result As String = ""

            If Not UserGetFormattedValue(NameOf(EventType), Result) = True Then

                ' EventType is read through its getter, so a row known only from the lookup is
                ' labelled as well. In design mode the getter returns "H", which maps to "Help
                ' Desk Post".
                Select Case EventType

                    ' In Visual Basic a string compares equal to Nothing when it is empty, so this
                    ' case catches "" as well.
                    Case Nothing
                        Result = ""
                    Case "H"
                        Result = "Help Desk Post"
                    Case "P"
                        Result = "Private Note"
                    Case "S"
                        Result = "SharedNote"
                    Case "U"
                        Result = "User Post"
                    Case Else
                        Result = ""
                End Select

            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' The attribute binds the editor to the EventType column of tblIssueEvent with a one-character
    ''' limit, which is the length of every code mapped in EventType_Formatted.
    ''' </summary>
    <VSEditor("tblIssueEvent", "EventType", MaxLength:=1)>
    Public Property EventType As String
        Get

            ' In design mode each getter returns a sample value so the designer can show
            ' something. Data is never read in that mode.
            If Bootstrapper.IsDesignMode Then
                Return "H"
            End If

            ' The loaded model takes priority. The lookup row is read only when no full model is
            ' loaded.
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.EventType
            ElseIf Not Me.LKIssueEventViewModel Is Nothing Then
                ' The column is named by a literal string, so renaming the property leaves this
                ' key unchanged; the lookup column must keep the name "EventType".
                Return Me.LKIssueEventViewModel.GetValue(Of String)("EventType")
            End If

            ' Reached only when there is neither a model nor a lookup.
            Return Nothing

        End Get
        Set(Value As String)

            Dim PreviousValue As String

            ' A Nothing value is ignored, so the type cannot be cleared through this setter.
            If Value Is Nothing Then
                Exit Property
            End If

            ' Without a loaded model the assignment is dropped silently. Load the item first with
            ' EnsureItemLoadedAsync.
            If Me.ItemModel Is Nothing Then
                Exit Property
            End If

            ' Captured before the change so PropertyModified receives the old value.
            PreviousValue = Me.ItemModel.EventType

            ' Notifications fire only when ChangePropertyValue reports a change. The formatted
            ' text depends on the code, so it is raised too.
            If Me.ChangePropertyValue(Me.ItemModel.EventType, Value, NameOf(EventType)) Then
                Me.RaisePropertyChanged(NameOf(EventType))
                Me.RaisePropertyChanged(NameOf(EventType_Formatted))
            End If

            ' These steps run even when the value did not change, so assigning the same value
            ' still marks the row and its collection as modified.
            Me.ItemModel.MarkAsModified()

            ' The collection is flagged only for attached items. A detached item has no collection
            ' to flag.
            If Me.Attached Then Me.ParentCollection.Modified = True
            ' Set after the collection flag. This item's flag stays True until GetItemAsync or a
            ' successful SaveDataAsync clears it.
            Me.Modified = True

            ' Runs last, after every flag is set, with the name and the value captured before the
            ' assignment. When the same code is assigned again, the old and new values are equal,
            ' but the call still happens.
            Me.PropertyModified(NameOf(EventType), PreviousValue)

        End Set
    End Property

    ''' <summary>
    ''' For the event's own columns the override key and the language key are the same name. The
    ''' IssueID_ group further down uses the prefixed property name for the override and the bare
    ''' column name for the language string.
    ''' </summary>
    Public ReadOnly Property EventType_Label As String
        Get
            Dim Result As String = ""

            ' A user-defined label wins. Otherwise the language string keyed by the property name
            ' is used, with the English text as its fallback.
            If Not UserGetLabelDsc(NameOf(EventType), Result) = True Then
                Result = XperiosLanguage.GetLanguageString(NameOf(EventType), "Event Type")
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from UserCodeCheckVisibility wins. Without one, the field is hidden
    ''' in view mode when empty, including Nothing, and shown in every other mode. Unknown results
    ''' hide it.
    ''' </summary>
    Public ReadOnly Property EventType_Visible As Boolean
        Get

            ' The override at the end of this class handles only Sentiment, so for EventType the
            ' base class decides between Hide, Show and Notspecified.
            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(EventType))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only ViewMode tests the value. Edit, search and any other mode show the
                    ' field whatever it holds.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In Visual Basic a Nothing string equals "", so a row with neither a
                        ' model nor a lookup value is hidden here too.
                        If EventType = "" Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            ' Every Select branch above returns, so this line is only a fallback that keeps the
            ' getter returning a value on all paths.
            Return False

        End Get
    End Property


    ''' <summary>
    ''' The key is the property name plus "_HelpDeskPost". Overrides must test this exact string.
    ''' With no override the option is shown.
    ''' </summary>
    Public ReadOnly Property EventType_HelpDeskPost_Visible As Boolean
        Get

            ' Like the other per-option _Visible properties, this never reads EventType itself.
            ' The result depends only on the override for the suffixed key.
            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(EventType) & "_HelpDeskPost")

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Key suffix "_PrivateNote". With no override the option is shown.
    ''' </summary>
    Public ReadOnly Property EventType_PrivateNote_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(EventType) & "_PrivateNote")

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Key suffix "_SharedNote". With no override the option is shown.
    ''' </summary>
    Public ReadOnly Property EventType_SharedNote_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(EventType) & "_SharedNote")

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Key suffix "_UserPost". With no override the option is shown.
    ''' </summary>
    Public ReadOnly Property EventType_UserPost_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(EventType) & "_UserPost")

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins. An empty result falls back to the language key
    ''' "&lt;property&gt;_ToolTip".
    ''' </summary>
    Public ReadOnly Property EventType_ToolTip As String
        Get

            ' UserDefinedToolTip is overridden below only for Sentiment, so this call reaches the
            ' base class with the key "EventType".
            Dim Result As String = UserDefinedToolTip(NameOf(EventType))

            ' The fallback is keyed by the tooltip property's own name, "EventType_ToolTip", not
            ' by the column name used for the label.
            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(EventType_ToolTip), "Issue Event Type")

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' Raised by the IssueEventDateTime setter whenever the date changes, so the text follows each
    ''' edit.
    ''' </summary>
    Public ReadOnly Property IssueEventDateTime_Formatted As String
        Get

            Dim Result As String = ""

            If Not UserGetFormattedValue(NameOf(IssueEventDateTime), Result) = True Then
                ' The day, abbreviated month and two-digit year follow the UI culture, so the
                ' month name changes with the user's language.
                Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", IssueEventDateTime)
            End If

            Return Result

        End Get
    End Property

    <VSEditor("tblIssueEvent", "IssueEventDateTime")>
    Public Property IssueEventDateTime As Date
        Get

            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.IssueEventDateTime
            ElseIf Not Me.LKIssueEventViewModel Is Nothing Then
                ' Reads the lookup's IssueEventDateTime column as a Date. The column has the same
                ' name on the model and on the lookup.
                Return Me.LKIssueEventViewModel.GetValue(Of Date)("IssueEventDateTime")
            End If

            ' Nothing converts to the default Date, the same value IssueEventDateTime_Visible
            ' treats as empty.
            Return Nothing


        End Get
        Set(Value As Date)

            ' There is no Nothing guard as in the string setters. A Date parameter always carries
            ' a value, and assigning Nothing passes the default Date.
            If Me.ItemModel Is Nothing Then
                Exit Property
            End If

            Dim PreviousValue As Date = Me.ItemModel.IssueEventDateTime

            If Me.ChangePropertyValue(Me.ItemModel.IssueEventDateTime, Value, NameOf(IssueEventDateTime)) Then
                Me.RaisePropertyChanged(NameOf(IssueEventDateTime))
                ' The formatted text depends on the date, so it is raised together with the value.
                Me.RaisePropertyChanged(NameOf(IssueEventDateTime_Formatted))
            End If

            ' Marked on every call that passes the model guard, even when the date is the same as
            ' before.
            Me.ItemModel.MarkAsModified()

            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            Me.PropertyModified(NameOf(IssueEventDateTime), PreviousValue)

        End Set
    End Property

    Public ReadOnly Property IssueEventDateTime_Label As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueEventDateTime), Result) = True Then
                Result = XperiosLanguage.GetLanguageString(NameOf(IssueEventDateTime), "Issue Event Date Time")
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' Same rule as EventType_Visible, with the empty test done against the default Date, which is
    ''' also what the getter returns without a model or lookup.
    ''' </summary>
    Public ReadOnly Property IssueEventDateTime_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueEventDateTime))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Compares with the default Date, so an unset date hides the field in view
                        ' mode.
                        If IssueEventDateTime = Nothing Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Same fallback chain as EventType_ToolTip, keyed by "IssueEventDateTime_ToolTip" for the
    ''' language string.
    ''' </summary>
    Public ReadOnly Property IssueEventDateTime_ToolTip As String
        Get

            Dim Result As String = UserDefinedToolTip(NameOf(IssueEventDateTime))

            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(IssueEventDateTime_ToolTip), "Enter Issue Event Date Time")

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' The editor limits input to 4000 characters. The setter itself does not check the length.
    ''' </summary>
    <VSEditor("tblIssueEvent", "IssueEventDetail", MaxLength:=4000)>
    Public Property IssueEventDetail As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(IssueEventDetail Value)"
            End If

            ' The model is read first. A row that has only a lookup reads the lookup's
            ' IssueEventDetail column instead.
            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.IssueEventDetail
            ElseIf Not Me.LKIssueEventViewModel Is Nothing Then
                Return Me.LKIssueEventViewModel.GetValue(Of String)("IssueEventDetail")
            End If

            Return Nothing


        End Get
        Set(Value As String)

            Dim PreviousValue As String

            ' A Nothing value is ignored, so the detail can be set to "" but not to Nothing.
            If Value Is Nothing Then
                Exit Property
            End If

            If Me.ItemModel Is Nothing Then
                Exit Property
            End If

            ' Read only after both guards pass, so no old value is captured when the assignment is
            ' dropped.
            PreviousValue = Me.ItemModel.IssueEventDetail

            If Me.ChangePropertyValue(Me.ItemModel.IssueEventDetail, Value, NameOf(IssueEventDetail)) Then
                ' Only the value itself is raised; the detail has no formatted companion.
                Me.RaisePropertyChanged(NameOf(IssueEventDetail))
            End If

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            Me.PropertyModified(NameOf(IssueEventDetail), PreviousValue)

        End Set
    End Property

    Public ReadOnly Property IssueEventDetail_Label As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueEventDetail), Result) = True Then
                Result = XperiosLanguage.GetLanguageString(NameOf(IssueEventDetail), "Issue Event Detail")
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' Hides the detail in view mode when it is "" or Nothing. The setter accepts "" but ignores
    ''' Nothing, so an emptied detail is always "".
    ''' </summary>
    Public ReadOnly Property IssueEventDetail_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueEventDetail))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If IssueEventDetail = "" Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property IssueEventDetail_ToolTip As String
        Get

            Dim Result As String = UserDefinedToolTip(NameOf(IssueEventDetail))

            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(IssueEventDetail_ToolTip), "Enter Issue Event Detail")

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' The event's own key. The parameterless GetItemAsync fetches by this value, and
    ''' UpdateLKDataAsync and LoadAttachmentsAsync use it as well.
    ''' </summary>
    <VSEditor("tblIssueEvent", "IssueEventID")>
    Public Property IssueEventID As System.Guid
        Get

            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.IssueEventID
            ElseIf Not Me.LKIssueEventViewModel Is Nothing Then
                ' The lookup row stores the event key under the column "ID", not "IssueEventID".
                Return Me.LKIssueEventViewModel.GetValue(Of Guid)("ID")
            End If

            Return Nothing


        End Get
        Set(Value As System.Guid)

            ' Changing the key is allowed once a model is loaded. Later fetches, attachment loads
            ' and sync calls all use the new value.
            If Me.ItemModel Is Nothing Then
                Exit Property
            End If

            Dim PreviousValue As System.Guid = Me.ItemModel.IssueEventID

            If Me.ChangePropertyValue(Me.ItemModel.IssueEventID, Value, NameOf(IssueEventID)) Then
                Me.RaisePropertyChanged(NameOf(IssueEventID))
            End If

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            Me.PropertyModified(NameOf(IssueEventID), PreviousValue)

        End Set
    End Property

    Public ReadOnly Property IssueEventID_Label As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueEventID), Result) = True Then
                Result = XperiosLanguage.GetLanguageString(NameOf(IssueEventID), "Issue Event ID")
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' With no override the ID is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property IssueEventID_Visible As Boolean
        Get

            ' With no override, both branches of the ViewMode Select return True, so the mode does
            ' not change the result. A mode-specific rule would go into one of those two branches.
            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueEventID))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.SearchMode, TortenixCoreEnums.ViewModeEnum.LookupSearchMode
                        Return True

                    Case Else
                        Return True

                    End Select

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property IssueEventID_ToolTip As String
        Get

            Dim Result As String = UserDefinedToolTip(NameOf(IssueEventID))

            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(IssueEventID_ToolTip), "Enter Issue Event ID")

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' Stored on this event row. The IssueID_ properties below read a separate issue lookup rather
    ''' than this value.
    ''' </summary>
    <VSEditor("tblIssueEvent", "IssueID")>
    Public Property IssueID As System.Guid
        Get

            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.IssueID
            ElseIf Not Me.LKIssueEventViewModel Is Nothing Then
                ' Read from the lookup's IssueID column when only the lookup row is present.
                Return Me.LKIssueEventViewModel.GetValue(Of Guid)("IssueID")
            End If

            Return Nothing


        End Get
        Set(Value As System.Guid)

            If Me.ItemModel Is Nothing Then
                Exit Property
            End If

            Dim PreviousValue As System.Guid = Me.ItemModel.IssueID

            If Me.ChangePropertyValue(Me.ItemModel.IssueID, Value, NameOf(IssueID)) Then
                Me.RaisePropertyChanged(NameOf(IssueID))
                ' Also notifies the name "IssueID_IssueIDLK" so bindings on that name refresh when
                ' the ticket changes.
                Me.RaisePropertyChanged(NameOf(IssueID) & "_IssueIDLK")
            End If

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            ' The previous key goes to PropertyModified after all the modified flags are set.
            Me.PropertyModified(NameOf(IssueID), PreviousValue)

        End Set
    End Property

    Public ReadOnly Property IssueID_Label As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID), Result) = True Then
                Result = XperiosLanguage.GetLanguageString(NameOf(IssueID), "Issue ID")
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' Shown in every mode when there is no override, since both ViewMode branches return True.
    ''' </summary>
    Public ReadOnly Property IssueID_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.SearchMode, TortenixCoreEnums.ViewModeEnum.LookupSearchMode
                        Return True

                    Case Else
                        Return True

                    End Select

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property IssueID_ToolTip As String
        Get

            Dim Result As String = UserDefinedToolTip(NameOf(IssueID))

            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(IssueID_ToolTip), "Enter Issue ID")

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' The editor caps input at 50 characters; the setter itself does not check the length.
    ''' </summary>
    <VSEditor("tblIssueEvent", "RaisedByName", MaxLength:=50)>
    Public Property RaisedByName As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(RaisedByName Value)"
            End If

            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.RaisedByName
            ElseIf Not Me.LKIssueEventViewModel Is Nothing Then
                Return Me.LKIssueEventViewModel.GetValue(Of String)("RaisedByName")
            End If

            Return Nothing


        End Get
        Set(Value As String)

            Dim PreviousValue As String

            ' Nothing is ignored, so the name can be emptied only by assigning "".
            If Value Is Nothing Then
                Exit Property
            End If

            If Me.ItemModel Is Nothing Then
                Exit Property
            End If

            PreviousValue = Me.ItemModel.RaisedByName

            If Me.ChangePropertyValue(Me.ItemModel.RaisedByName, Value, NameOf(RaisedByName)) Then
                Me.RaisePropertyChanged(NameOf(RaisedByName))
            End If

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            Me.PropertyModified(NameOf(RaisedByName), PreviousValue)

        End Set
    End Property

    Public ReadOnly Property RaisedByName_Label As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(RaisedByName), Result) = True Then
                Result = XperiosLanguage.GetLanguageString(NameOf(RaisedByName), "Raised By Name")
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' Hides the name in view mode when it is "" or Nothing, by the same string comparison as
    ''' EventType_Visible.
    ''' </summary>
    Public ReadOnly Property RaisedByName_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(RaisedByName))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If RaisedByName = "" Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property RaisedByName_ToolTip As String
        Get

            Dim Result As String = UserDefinedToolTip(NameOf(RaisedByName))

            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(RaisedByName_ToolTip), "Enter Raised By Name")

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' The event's own nullable ID column. IssueID_RaisedByZendevioID, further down, reads a
    ''' separate value from the issue lookup.
    ''' </summary>
    <VSEditor("tblIssueEvent", "RaisedByZendevioID")>
    Public Property RaisedByZendevioID As System.Nullable(Of System.Guid)
        Get

            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Returns Nothing explicitly when the stored value is empty, so an empty value is
            ' never passed through as a Guid.
            If Not Me.ItemModel Is Nothing Then
                If Me.ItemModel.RaisedByZendevioID.HasValue Then
                    Return Me.ItemModel.RaisedByZendevioID
                Else
                    Return Nothing
                End If
            ElseIf Not Me.LKIssueEventViewModel Is Nothing Then
                ' Read as a nullable Guid, so this branch returns the same type as the model
                ' branch.
                Return Me.LKIssueEventViewModel.GetValue(Of System.Nullable(Of Guid))("RaisedByZendevioID")
            End If

            Return Nothing


        End Get
        Set(Value As System.Nullable(Of System.Guid))

            ' Unlike the string setters, there is no Nothing guard, so assigning Nothing clears
            ' the ID. RaisedByZendevioID_IsChecked relies on that when the box is unticked.
            If Me.ItemModel Is Nothing Then
                Exit Property
            End If

            Dim PreviousValue As System.Nullable(Of System.Guid) = Me.ItemModel.RaisedByZendevioID

            If Me.ChangePropertyValue(Me.ItemModel.RaisedByZendevioID, Value, NameOf(RaisedByZendevioID)) Then
                Me.RaisePropertyChanged(NameOf(RaisedByZendevioID))
                ' Visibility in view mode depends on HasValue, so it is re-raised with the value.
                Me.RaisePropertyChanged(NameOf(RaisedByZendevioID) & "_Visible")
            End If

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            Me.PropertyModified(NameOf(RaisedByZendevioID), PreviousValue)

        End Set
    End Property

    Public ReadOnly Property RaisedByZendevioID_Label As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(RaisedByZendevioID), Result) = True Then
                Result = XperiosLanguage.GetLanguageString(NameOf(RaisedByZendevioID), "Raised By Zendevio ID")
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' A checkbox view of RaisedByZendevioID. Its getter reports HasValue, and its setter can only
    ''' clear the ID; it never creates one.
    ''' </summary>
    Public Property RaisedByZendevioID_IsChecked As Boolean
        Get
            ' Checked exactly when an ID is present.
            Return Me.RaisedByZendevioID.HasValue

        End Get
        Set(ByVal value As Boolean)
            ' Captured first, so PropertyModified receives the checked state from before this
            ' call.
            Dim PreviousIsChecked As Boolean = Me.RaisedByZendevioID.HasValue

            If value = False Then
                ' Goes through the RaisedByZendevioID setter, so the model and the collection are
                ' flagged, and nothing happens while ItemModel is Nothing.
                Me.RaisedByZendevioID = Nothing
            Else
                ' Ticking keeps the stored ID; only an empty box stays empty.
                If Not Me.RaisedByZendevioID.HasValue Then Me.RaisedByZendevioID = Nothing
            End If

            ' Both notifications are raised on every call, whatever the value, because this setter
            ' does not check whether anything changed.
            RaisePropertyChanged(NameOf(RaisedByZendevioID_IsChecked))
            RaisePropertyChanged(NameOf(RaisedByZendevioID) & "_Visible")

            ' Records the IsChecked name. When the RaisedByZendevioID setter ran above, it has
            ' already recorded its own change under its own name.
            Me.PropertyModified(NameOf(RaisedByZendevioID_IsChecked), PreviousIsChecked)

        End Set
    End Property

    ''' <summary>
    ''' In view mode the test is HasValue, so an ID cleared through the checkbox hides the field.
    ''' </summary>
    Public ReadOnly Property RaisedByZendevioID_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(RaisedByZendevioID))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In view mode the field is hidden while no ID is set.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Not RaisedByZendevioID.HasValue Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property RaisedByZendevioID_ToolTip As String
        Get

            Dim Result As String = UserDefinedToolTip(NameOf(RaisedByZendevioID))

            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(RaisedByZendevioID_ToolTip), "Enter Raised By Zendevio ID")

            Return Result

        End Get
    End Property

    Public ReadOnly Property Sentiment_Formatted As String
        Get

            Dim Result As String = ""

            If Not UserGetFormattedValue(NameOf(Sentiment), Result) = True Then
                ' No format provider is passed, so the decimal separator follows the current
                ' culture. For example, 50.5 is shown as "50.5" or "50,5".
                Result = String.Format("{0}", Sentiment)
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' The value is compared with fixed bounds elsewhere in this class: UserCodeCheckVisibility
    ''' hides 0 or less, and SentimentFillColour picks its band by comparing with 34 and 68.
    ''' </summary>
    <VSEditor("tblIssueEvent", "Sentiment")>
    Public Property Sentiment As Decimal
        Get

            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, which is above 0 and so shown, and which falls in the
                ' first band of SentimentFillColour.
                Return 1
            End If

            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.Sentiment
            ElseIf Not Me.LKIssueEventViewModel Is Nothing Then
                ' Read from the lookup's Sentiment column when no model is loaded.
                Return Me.LKIssueEventViewModel.GetValue(Of Decimal)("Sentiment")
            End If

            ' Nothing converts to 0, which UserCodeCheckVisibility treats as hidden.
            Return Nothing


        End Get
        Set(Value As Decimal)

            ' A Decimal cannot be Nothing, so only the model guard is needed.
            If Me.ItemModel Is Nothing Then
                Exit Property
            End If

            Dim PreviousValue As Decimal = Me.ItemModel.Sentiment

            If Me.ChangePropertyValue(Me.ItemModel.Sentiment, Value, NameOf(Sentiment)) Then
                Me.RaisePropertyChanged(NameOf(Sentiment))
                Me.RaisePropertyChanged(NameOf(Sentiment_Formatted))
            End If

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            Me.PropertyModified(NameOf(Sentiment), PreviousValue)

        End Set
    End Property

    Public ReadOnly Property Sentiment_Label As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(Sentiment), Result) = True Then
                Result = XperiosLanguage.GetLanguageString(NameOf(Sentiment), "Sentiment")
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' For Sentiment the override below returns Hide for 0 or less and Notspecified otherwise,
    ''' never Show. For example, Sentiment 12 in view mode reaches the Notspecified branch and is
    ''' shown, while Sentiment -3 is hidden in every mode.
    ''' </summary>
    Public ReadOnly Property Sentiment_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Sentiment))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Zero equals Nothing here. That case is already hidden by
                        ' UserCodeCheckVisibility before this branch is reached.
                        If Sentiment = Nothing Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property Sentiment_ToolTip As String
        Get

            ' For Sentiment the override below supplies the language string keyed
            ' "Sentiment_ToolTip", with the range text as its fallback.
            Dim Result As String = UserDefinedToolTip(NameOf(Sentiment))

            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(Sentiment_ToolTip), "Enter Sentiment")

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' Stored as a Boolean, so an unset value or a missing row cannot be told apart from False.
    ''' </summary>
    <VSEditor("tblIssueEvent", "Vote")>
    Public Property Vote As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            If Not Me.ItemModel Is Nothing Then
                Return Me.ItemModel.Vote
            ElseIf Not Me.LKIssueEventViewModel Is Nothing Then
                Return Me.LKIssueEventViewModel.GetValue(Of Boolean)("Vote")
            End If

            ' Nothing converts to False.
            Return Nothing


        End Get
        Set(Value As Boolean)

            ' A Boolean cannot be Nothing, so only the model guard is needed.
            If Me.ItemModel Is Nothing Then
                Exit Property
            End If

            Dim PreviousValue As Boolean = Me.ItemModel.Vote

            If Me.ChangePropertyValue(Me.ItemModel.Vote, Value, NameOf(Vote)) Then
                Me.RaisePropertyChanged(NameOf(Vote))
            End If

            Me.ItemModel.MarkAsModified()

            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True

            ' The old vote goes to PropertyModified after all the flags are set.
            Me.PropertyModified(NameOf(Vote), PreviousValue)

        End Set
    End Property

    Public ReadOnly Property Vote_Label As String
        Get
            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(Vote), Result) = True Then
                Result = XperiosLanguage.GetLanguageString(NameOf(Vote), "Vote")
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' With no override the vote is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property Vote_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(Vote))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.SearchMode, TortenixCoreEnums.ViewModeEnum.LookupSearchMode
                        Return True

                    Case Else
                        Return True

                    End Select

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property Vote_ToolTip As String
        Get

            Dim Result As String = UserDefinedToolTip(NameOf(Vote))

            If Result = "" Then Result = XperiosLanguage.GetLanguageString(NameOf(Vote_ToolTip), "Enter Vote")

            Return Result

        End Get
    End Property


#End Region

#Region "Non-Editable Properties"


    ''' <summary>
    ''' CType throws if the base lookup is of another type.
    ''' </summary>
    Public Shadows ReadOnly Property LKIssueEventViewModel As LKIssueEventViewModel
        Get
            Return CType(Me.LKViewModel, LKIssueEventViewModel)
        End Get
    End Property

    ''' <summary>
    ''' A detached item has no root view model.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' Tested first, so a detached item returns Nothing instead of failing on the
            ' collection.
            If Me.ParentCollection Is Nothing Then Return Nothing

            ' The root comes from the collection, so every item in one collection reports the same
            ' root. LoadAttachmentsAsync passes it on to the attachment collection.
            Return Me.ParentCollection.RootViewModel

        End Get
    End Property

    ''' <summary>
    ''' The collection may be Nothing. In that case Attach must be False, because attaching adds the
    ''' item to ParentCollection.VmList.
    ''' </summary>
    Public Sub New(ParentCollection As IssueEventViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)

        ' Stored through the base property, which the typed ParentCollection reads back with a
        ' cast.
        Me.ParentListCollection = ParentCollection
        ' The null-conditional lets a detached item be built without a collection. Its parent view
        ' model is then Nothing.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        ' May be Nothing. The column getters then use the lookup row, and the setters ignore
        ' assignments until a model is fetched.
        Me.ItemModelBase = ItemModel
        ' May be Nothing. When ItemModel is also Nothing, the column getters return Nothing or the
        ' type's default.
        Me.LKViewModel = LKViewModel
        ' Attached decides both the VmList add below and whether the setters flag ParentCollection
        ' as modified.
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' All fields are set before the item is added, so the collection never holds a half-built
        ' item.
        If Attach Then
            ' VmList.Add runs before ItemTypeDsc and InitialiseViewModel, so the collection
            ' already holds the item while those steps run.
            Me.ParentCollection.VmList.Add(Me)
        End If

        Me.ItemTypeDsc = "IssueEvents"

        ' Initialisation runs last, after every field and ItemTypeDsc are in place.
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Installs an empty lookup model, replacing any lookup passed to the constructor. The getters
    ''' then fall back to a row with no values instead of Nothing.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()

        Dim FinalVM As LKIssueEventViewModel

        FinalVM = New LKIssueEventViewModel With {
            .LKIssueEventModel = New LKIssueEventModel
            }

        ' LKIssueEventViewModel casts this object, so after this call the second branch of every
        ' column getter has a lookup to read whenever ItemModel is Nothing.
        Me.LKViewModel = FinalVM

    End Sub

#Region "LKIssueViewModel Properties"

    ''' <summary>
    ''' Everything in this region is read-only and comes from the issue lookup, never from the
    ''' event's own model, so SaveDataAsync and UpdateLKDataAsync do not send these values.
    ''' </summary>
    <VSEditor("tblIssue", "IssueSummary", MaxLength:=100)>
    Public ReadOnly Property IssueID_IssueSummary As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(IssueSummary Value)"
            End If

            ' Returns Nothing while the ticket lookup is not available.
            Return Me.IssueID_IssueLK?.IssueSummary

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueSummary_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_IssueSummary), Result) = True Then
                ' The language key is the bare column name, while the override key is the prefixed
                ' property name.
                Result = XperiosLanguage.GetLanguageString("IssueSummary", "Issue Summary")
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' A missing lookup gives Nothing, which compares equal to "", so the summary is hidden in view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property IssueID_IssueSummary_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueSummary))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If IssueID_IssueSummary = "" Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property


    <VSEditor("tblIssue", "IssueNo")>
    Public ReadOnly Property IssueID_IssueNo As Integer
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Falls back to 0 without a ticket lookup. IssueID_IssueNo_Visible then hides the
            ' number in view mode.
            Return If(Me.IssueID_IssueLK?.IssueNo, 0)

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueNo_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_IssueNo), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("IssueNo", "Issue No")
            End If

            Return Result

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueNo_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueNo))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' An Integer equals Nothing when it is 0, so both a missing lookup and a
                        ' number of 0 hide the field.
                        If IssueID_IssueNo = Nothing Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Nullable, so a missing lookup gives Nothing through the null-conditional, with no fallback
    ''' value.
    ''' </summary>
    <VSEditor("tblIssue", "CustomerID")>
    Public ReadOnly Property IssueID_CustomerID As System.Nullable(Of Guid)
        Get

            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Me.IssueID_IssueLK?.CustomerID

        End Get
    End Property

    Public ReadOnly Property IssueID_CustomerID_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_CustomerID), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("CustomerID", "Customer ID")
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' Uses HasValue, so a missing lookup hides the field in view mode.
    ''' </summary>
    Public ReadOnly Property IssueID_CustomerID_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_CustomerID))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Not IssueID_CustomerID.HasValue Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property


    <VSEditor("tblIssue", "IssueDateTime")>
    Public ReadOnly Property IssueID_IssueDateTime As Date
        Get

            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' Falls back to Date.MinValue, which equals Nothing, so a missing lookup hides the
            ' date in view mode.
            Return If(Me.IssueID_IssueLK?.IssueDateTime, Date.MinValue)

        End Get
    End Property

    ''' <summary>
    ''' Unlike IssueID_ResolvedDate_Formatted, there is no empty check here. Without a lookup, the
    ''' fallback minimum date is formatted instead of returning "".
    ''' </summary>
    Public ReadOnly Property IssueID_IssueDateTime_Formatted As String
        Get

            Dim Result As String = ""

            If Not UserGetFormattedValue(NameOf(IssueID_IssueDateTime), Result) = True Then
                Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", IssueID_IssueDateTime)
            End If

            Return Result

        End Get
    End Property


    Public ReadOnly Property IssueID_IssueDateTime_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_IssueDateTime), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("IssueDateTime", "Issue Date Time")
            End If

            Return Result

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueDateTime_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueDateTime))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If IssueID_IssueDateTime = Nothing Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    <VSEditor("tblIssue", "LastUpdateDateTime")>
    Public ReadOnly Property IssueID_LastUpdateDateTime As Date
        Get

            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' Falls back to Date.MinValue, which equals Nothing and hides the date in view mode.
            Return If(Me.IssueID_IssueLK?.LastUpdateDateTime, Date.MinValue)

        End Get
    End Property

    ''' <summary>
    ''' Without a lookup, this formats the fallback minimum date, like
    ''' IssueID_IssueDateTime_Formatted.
    ''' </summary>
    Public ReadOnly Property IssueID_LastUpdateDateTime_Formatted As String
        Get

            Dim Result As String = ""

            If Not UserGetFormattedValue(NameOf(IssueID_LastUpdateDateTime), Result) = True Then
                Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", IssueID_LastUpdateDateTime)
            End If

            Return Result

        End Get
    End Property


    Public ReadOnly Property IssueID_LastUpdateDateTime_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_LastUpdateDateTime), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("LastUpdateDateTime", "Last Update Date Time")
            End If

            Return Result

        End Get
    End Property

    Public ReadOnly Property IssueID_LastUpdateDateTime_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_LastUpdateDateTime))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If IssueID_LastUpdateDateTime = Nothing Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    <VSEditor("tblIssue", "IssueStatus", MaxLength:=1)>
    Public ReadOnly Property IssueID_IssueStatus As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "A"
            End If

            ' Nothing without a lookup. Both the formatted text and the view-mode visibility treat
            ' that as empty.
            Return Me.IssueID_IssueLK?.IssueStatus

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueStatus_Formatted As String
        Get

            Dim Result As String = ""

            If Not UserGetFormattedValue(NameOf(IssueID_IssueStatus), Result) = True Then

                ' Case Nothing also matches "". Codes not listed give "".
                Select Case IssueID_IssueStatus

                    Case Nothing
                        Result = ""
                    ' Ten codes are mapped. For example, "W" gives "Awaiting Development", and "D"
                    ' gives "InDevelopment".
                    Case "A"
                        Result = "Awaiting Software Release"
                    Case "C"
                        Result = "Closed"
                    Case "D"
                        Result = "InDevelopment"
                    Case "F"
                        Result = "Feature Request"
                    Case "H"
                        Result = "With Help Desk"
                    Case "N"
                        Result = "RequiresConsultation"
                    Case "R"
                        Result = "Resolved"
                    Case "T"
                        Result = "With A Team"
                    Case "U"
                        Result = "With User"
                    Case "W"
                        Result = "Awaiting Development"
                    Case Else
                        Result = ""
                End Select

            End If

            Return Result

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueStatus_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_IssueStatus), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("IssueStatus", "Issue Status")
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' Hides the status in view mode when the code is "" or Nothing. The test is on the raw code,
    ''' not on the mapped text, so an unmapped code stays visible with an empty label.
    ''' </summary>
    Public ReadOnly Property IssueID_IssueStatus_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueStatus))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If IssueID_IssueStatus = "" Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' The per-status keys are the property name plus the suffix shown. Overrides must use these
    ''' exact suffixes, which do not always match the formatted labels.
    ''' </summary>
    Public ReadOnly Property IssueID_IssueStatus_AwaitRelease_Visible As Boolean
        Get

            ' None of the per-status _Visible properties read the current status. Each depends
            ' only on the override for its suffixed key and is shown when there is none.
            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueStatus) & "_AwaitRelease")

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueStatus_Closed_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueStatus) & "_Closed")

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueStatus_InDevelopment_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueStatus) & "_InDevelopment")

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueStatus_FeatureRequest_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueStatus) & "_FeatureRequest")

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueStatus_HelpDesk_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueStatus) & "_HelpDesk")

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueStatus_RequiresConsultation_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueStatus) & "_RequiresConsultation")

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueStatus_Resolved_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueStatus) & "_Resolved")

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueStatus_WithTeam_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueStatus) & "_WithTeam")

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueStatus_WithUser_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueStatus) & "_WithUser")

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueStatus_AwaitingDevelopment_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueStatus) & "_AwaitingDevelopment")

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    <VSEditor("tblIssue", "IssueSeverity")>
    Public ReadOnly Property IssueID_IssueSeverity As Guid
        Get

            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Falls back to Guid.Empty without a ticket lookup.
            Return If(Me.IssueID_IssueLK?.IssueSeverity, Guid.Empty)

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueSeverity_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_IssueSeverity), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("IssueSeverity", "Issue Severity")
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' Without an override, the severity key is shown in every mode. Its readable text is
    ''' IssueID_IssueSeverityDsc.
    ''' </summary>
    Public ReadOnly Property IssueID_IssueSeverity_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueSeverity))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.SearchMode, TortenixCoreEnums.ViewModeEnum.LookupSearchMode
                        Return True

                    Case Else
                        Return True

                    End Select

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    <VSEditor("tblIssue", "IssueClassification")>
    Public ReadOnly Property IssueID_IssueClassification As System.Nullable(Of Guid)
        Get

            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Me.IssueID_IssueLK?.IssueClassification

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueClassification_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_IssueClassification), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("IssueClassification", "Issue Classification")
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' Hides the classification in view mode when it has no value, which includes a missing lookup.
    ''' </summary>
    Public ReadOnly Property IssueID_IssueClassification_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueClassification))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Not IssueID_IssueClassification.HasValue Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    <VSEditor("tblIssue", "IssueTeam")>
    Public ReadOnly Property IssueID_IssueTeam As System.Nullable(Of Guid)
        Get

            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Me.IssueID_IssueLK?.IssueTeam

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueTeam_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_IssueTeam), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("IssueTeam", "Issue Team")
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' Uses HasValue like the classification, so a missing lookup or an unset team both hide the
    ''' field in view mode.
    ''' </summary>
    Public ReadOnly Property IssueID_IssueTeam_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueTeam))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Not IssueID_IssueTeam.HasValue Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' The issue's value from the lookup, which can differ from this event's own RaisedByZendevioID
    ''' column.
    ''' </summary>
    <VSEditor("tblIssue", "RaisedByZendevioID")>
    Public ReadOnly Property IssueID_RaisedByZendevioID As System.Nullable(Of Guid)
        Get

            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Me.IssueID_IssueLK?.RaisedByZendevioID

        End Get
    End Property

    Public ReadOnly Property IssueID_RaisedByZendevioID_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_RaisedByZendevioID), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("RaisedByZendevioID", "Raised By Zendevio ID")
            End If

            Return Result

        End Get
    End Property

    Public ReadOnly Property IssueID_RaisedByZendevioID_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_RaisedByZendevioID))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Not IssueID_RaisedByZendevioID.HasValue Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property


    ''' <summary>
    ''' The issue's raiser name, read from the lookup. The event's own RaisedByName is a separate,
    ''' editable column.
    ''' </summary>
    <VSEditor("tblIssue", "RaisedByName", MaxLength:=50)>
    Public ReadOnly Property IssueID_RaisedByName As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(RaisedByName Value)"
            End If

            Return Me.IssueID_IssueLK?.RaisedByName

        End Get
    End Property

    Public ReadOnly Property IssueID_RaisedByName_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_RaisedByName), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("RaisedByName", "Raised By Name")
            End If

            Return Result

        End Get
    End Property

    Public ReadOnly Property IssueID_RaisedByName_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_RaisedByName))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If IssueID_RaisedByName = "" Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Read-only here, so the attribute's 255-character limit is only editor metadata for this
    ''' property.
    ''' </summary>
    <VSEditor("tblIssue", "RaisedByEmail", MaxLength:=255)>
    Public ReadOnly Property IssueID_RaisedByEmail As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(RaisedByEmail Value)"
            End If

            Return Me.IssueID_IssueLK?.RaisedByEmail

        End Get
    End Property

    Public ReadOnly Property IssueID_RaisedByEmail_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_RaisedByEmail), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("RaisedByEmail", "Raised By Email")
            End If

            Return Result

        End Get
    End Property

    Public ReadOnly Property IssueID_RaisedByEmail_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_RaisedByEmail))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If IssueID_RaisedByEmail = "" Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    <VSEditor("tblIssue", "IssueArea")>
    Public ReadOnly Property IssueID_IssueArea As Guid
        Get

            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Falls back to Guid.Empty without a ticket lookup.
            Return If(Me.IssueID_IssueLK?.IssueArea, Guid.Empty)

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueArea_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_IssueArea), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("IssueArea", "Issue Area")
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' Without an override, the area key is shown in every mode. Its readable text is
    ''' IssueID_IssueAreaDsc.
    ''' </summary>
    Public ReadOnly Property IssueID_IssueArea_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueArea))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.SearchMode, TortenixCoreEnums.ViewModeEnum.LookupSearchMode
                        Return True

                    Case Else
                        Return True

                    End Select

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    ''' <summary>
    ''' Nullable, so no fallback value is needed. Nothing means either no date or no lookup.
    ''' </summary>
    <VSEditor("tblIssue", "ResolvedDate")>
    Public ReadOnly Property IssueID_ResolvedDate As System.Nullable(Of Date)
        Get

            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return Me.IssueID_IssueLK?.ResolvedDate

        End Get
    End Property

    Public ReadOnly Property IssueID_ResolvedDate_Formatted As String
        Get

            Dim Result As String = ""

            If Not UserGetFormattedValue(NameOf(IssueID_ResolvedDate), Result) = True Then
                ' No date gives "". A value present is formatted like the other dates, with the UI
                ' culture.
                If IssueID_ResolvedDate.HasValue Then
                    ' The nullable is passed as it is. A nullable that holds a value boxes as its
                    ' Date, so the same day, month and year pattern applies.
                    Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", IssueID_ResolvedDate)
                End If
            End If

            Return Result

        End Get
    End Property


    Public ReadOnly Property IssueID_ResolvedDate_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_ResolvedDate), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("ResolvedDate", "Resolved Date")
            End If

            Return Result

        End Get
    End Property

    Public ReadOnly Property IssueID_ResolvedDate_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_ResolvedDate))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Not IssueID_ResolvedDate.HasValue Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    <VSEditor("tblIssue", "AllocatedToContactID")>
    Public ReadOnly Property IssueID_AllocatedToContactID As System.Nullable(Of Guid)
        Get

            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Me.IssueID_IssueLK?.AllocatedToContactID

        End Get
    End Property

    Public ReadOnly Property IssueID_AllocatedToContactID_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_AllocatedToContactID), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("AllocatedToContactID", "Allocated To Contact ID")
            End If

            Return Result

        End Get
    End Property

    Public ReadOnly Property IssueID_AllocatedToContactID_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_AllocatedToContactID))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Uses HasValue, so a missing lookup or an unallocated issue both hide the
                        ' field in view mode.
                        If Not IssueID_AllocatedToContactID.HasValue Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    <VSEditor("tblIssue", "Rating")>
    Public ReadOnly Property IssueID_Rating As Byte
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Falls back to 0 without a ticket lookup.
            Return If(Me.IssueID_IssueLK?.Rating, CByte(0))

        End Get
    End Property

    Public ReadOnly Property IssueID_Rating_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_Rating), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("Rating", "Rating")
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' Without an override, the rating is shown in every mode, even when it is the 0 fallback.
    ''' </summary>
    Public ReadOnly Property IssueID_Rating_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_Rating))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.SearchMode, TortenixCoreEnums.ViewModeEnum.LookupSearchMode
                        Return True

                    Case Else
                        Return True

                    End Select

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    Public ReadOnly Property IssueID_Archive_Label As String
        Get

            Dim Result As String = ""

            ' Uses a literal key rather than NameOf. Overrides must match "IssueID_Archive"
            ' exactly.
            If Not UserGetLabelDsc("IssueID_Archive", Result) = True Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return Result

        End Get
    End Property

    Public ReadOnly Property IssueID_Archive_Visible As Boolean
        Get

            ' Uses the same literal key as the label, so one override name controls both.
            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("IssueID_Archive")

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.SearchMode, TortenixCoreEnums.ViewModeEnum.LookupSearchMode
                        Return True

                    Case Else
                        Return True

                    End Select

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

#End Region

#Region "IssueLK related LK Properties"

    ''' <summary>
    ''' The label's English text matches IssueID_IssueSeverity's, but its language key is
    ''' "IssueSeverityDsc", so the two labels can be translated separately.
    ''' </summary>
    <VSEditor("tblIssueSeverity", "IssueSeverityDsc", MaxLength:=50)>
    Public ReadOnly Property IssueID_IssueSeverityDsc As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(IssueSeverityDsc Value)"
            End If

            Return Me.IssueID_IssueLK?.IssueSeverityDsc

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueSeverityDsc_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_IssueSeverityDsc), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("IssueSeverityDsc", "Issue Severity")
            End If

            Return Result

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueSeverityDsc_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueSeverityDsc))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If IssueID_IssueSeverityDsc = "" Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property


    <VSEditor("tblIssueSeverity", "IssueSeverityImportance")>
    Public ReadOnly Property IssueID_IssueSeverityImportance As Byte
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Falls back to 0 without a ticket lookup.
            Return If(Me.IssueID_IssueLK?.IssueSeverityImportance, CByte(0))

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueSeverityImportance_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_IssueSeverityImportance), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("IssueSeverityImportance", "Issue Severity Importance")
            End If

            Return Result

        End Get
    End Property

    ''' <summary>
    ''' Shown in every mode without an override, including the 0 fallback from the getter.
    ''' </summary>
    Public ReadOnly Property IssueID_IssueSeverityImportance_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueSeverityImportance))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    Case TortenixCoreEnums.ViewModeEnum.SearchMode, TortenixCoreEnums.ViewModeEnum.LookupSearchMode
                        Return True

                    Case Else
                        Return True

                    End Select

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    <VSEditor("tblIssueArea", "IssueAreaDsc", MaxLength:=30)>
    Public ReadOnly Property IssueID_IssueAreaDsc As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(IssueAreaDsc Value)"
            End If

            Return Me.IssueID_IssueLK?.IssueAreaDsc

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueAreaDsc_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_IssueAreaDsc), Result) = True Then
                ' The English text matches IssueID_IssueArea's label, under its own language key
                ' "IssueAreaDsc".
                Result = XperiosLanguage.GetLanguageString("IssueAreaDsc", "Issue Area")
            End If

            Return Result

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueAreaDsc_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueAreaDsc))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If IssueID_IssueAreaDsc = "" Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    <VSEditor("tblIssueClassification", "IssueClassificationDsc", MaxLength:=30)>
    Public ReadOnly Property IssueID_IssueClassificationDsc As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(IssueClassificationDsc Value)"
            End If

            Return Me.IssueID_IssueLK?.IssueClassificationDsc

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueClassificationDsc_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_IssueClassificationDsc), Result) = True Then
                ' The English text matches IssueID_IssueClassification's label, under its own
                ' language key "IssueClassificationDsc".
                Result = XperiosLanguage.GetLanguageString("IssueClassificationDsc", "Issue Classification")
            End If

            Return Result

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueClassificationDsc_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueClassificationDsc))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If IssueID_IssueClassificationDsc = "" Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    <VSEditor("tblIssueTeam", "IssueTeamDsc", MaxLength:=30)>
    Public ReadOnly Property IssueID_IssueTeamDsc As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(IssueTeamDsc Value)"
            End If

            Return Me.IssueID_IssueLK?.IssueTeamDsc

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueTeamDsc_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_IssueTeamDsc), Result) = True Then
                ' The English text matches IssueID_IssueTeam's label, under its own language key
                ' "IssueTeamDsc".
                Result = XperiosLanguage.GetLanguageString("IssueTeamDsc", "Issue Team")
            End If

            Return Result

        End Get
    End Property

    Public ReadOnly Property IssueID_IssueTeamDsc_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_IssueTeamDsc))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If IssueID_IssueTeamDsc = "" Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

#End Region

#Region "ContactID Related Properties"

    <VSEditor("tblContact", "CustomerName", MaxLength:=100)>
    Public ReadOnly Property IssueID_CustomerName As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If

            ' Nothing without a lookup, and then hidden in view mode by the empty test below.
            Return Me.IssueID_IssueLK?.CustomerName

        End Get
    End Property

    Public ReadOnly Property IssueID_CustomerName_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_CustomerName), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("CustomerName", "Customer Name")
            End If

            Return Result

        End Get
    End Property

    Public ReadOnly Property IssueID_CustomerName_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_CustomerName))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If IssueID_CustomerName = "" Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

    <VSEditor("", "AllocatedToName", MaxLength:=61)>
    Public ReadOnly Property IssueID_AllocatedToName As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(AllocatedToName Value)"
            End If

            Return Me.IssueID_IssueLK?.AllocatedToName

        End Get
    End Property

    Public ReadOnly Property IssueID_AllocatedToName_Label As String
        Get

            Dim Result As String = ""

            If Not UserGetLabelDsc(NameOf(IssueID_AllocatedToName), Result) = True Then
                Result = XperiosLanguage.GetLanguageString("AllocatedToName", "Allocated To Name")
            End If

            Return Result

        End Get
    End Property

    Public ReadOnly Property IssueID_AllocatedToName_Visible As Boolean
        Get

            Dim VisibleResult As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueID_AllocatedToName))

            Select Case VisibleResult

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If IssueID_AllocatedToName = "" Then
                            Return False

                        Else
                            Return True

                        End If

                    Else
                        Return True

                    End If

                Case Else
                    Return False

            End Select

            Return False

        End Get
    End Property

#End Region

    ''' <summary>
    ''' The edit button shows only for the assistance manager mode, on an item whose state is not
    ''' Unchanged, and only against the master database. ParentCollection is dereferenced, so the
    ''' item must belong to a collection.
    ''' </summary>
    Public ReadOnly Property EditIssueEvent_Visible As Boolean
        Get
            ' AndAlso stops at the first false test, so the operation mode and the object state
            ' are checked before the current customer model is read.
            If Me.ParentCollection.OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager AndAlso Me.ObjectState <> DataEnums.ObjectStateEnum.Unchanged AndAlso XperiosViewModel.CurrentCustomerModel.IsMasterDatabase Then
                Return True
            Else
                Return False

            End If

        End Get

    End Property

    ''' <summary>
    ''' Release is offered only while editing a private note, "P".
    ''' </summary>
    Public ReadOnly Property ReleaseIssueEvent_Visible As Boolean
        Get
            ' EventType is read through its getter, so a lookup-only row with "P" passes too.
            ' Outside edit mode the button is never shown.
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Me.EventType = "P" Then
                Return True
            Else
                Return False

            End If

        End Get

    End Property

    Public ReadOnly Property SaveIssueEvent_Visible As Boolean
        Get
            ' Re-raised by ViewModeChanged, since the answer depends only on the mode.
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then Return True
            Return False

        End Get

    End Property

    ''' <summary>
    ''' Picks a background by band using strict less-than. For example, 33.9 gives Contrast3, 34
    ''' gives Contrast5, 67.99 gives Contrast5, and 68 gives Contrast1. Zero and negative values
    ''' fall in the first band.
    ''' </summary>
    Public ReadOnly Property SentimentFillColour As TortenixCoreEnums.StandardColoursEnum
        Get

            If Me.Sentiment < 34 Then
                Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast3
            ElseIf Me.Sentiment < 68 Then
                Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast5
            Else
                Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast1

            End If

        End Get
    End Property


    ''' <summary>
    ''' Maps the event type code to an icon name. Nothing, "" and codes not listed here, such as
    ''' "S", give an empty name.
    ''' </summary>
    Public ReadOnly Property EventTypeIconName As String
        Get

            ' The codes here are not the same set as in EventType_Formatted. For example, "P"
            ' gives the icon "IssueEventProgress" here but the label "Private Note" there, and "C"
            ' has an icon but no label.
            Select Case EventType
                Case Nothing
                    Return ""
                Case "U"
                    Return "IssueEventAcknowledged"
                Case "C"
                    Return "IssueEventPost"
                Case "H"
                    Return "Assistance"
                Case "N"
                    Return "IssueEventNote"
                Case "P"
                    Return "IssueEventProgress"
                Case "T"
                    Return "IssueEventTransfer"
                Case Else
                    Return ""
            End Select

        End Get
    End Property

    Public Property IssueEventAttachmentViewModelCollection As IssueEventAttachmentViewModelCollection
        Get
            ' Nothing until LoadAttachmentsAsync creates the collection on its first run.
            Return m_IssueEventAttachmentViewModelCollection
        End Get
        Set(value As IssueEventAttachmentViewModelCollection)
            ' Raises the change only when a different collection is assigned.
            If Me.ChangePropertyValue(m_IssueEventAttachmentViewModelCollection, value) Then

                RaisePropertyChanged(NameOf(IssueEventAttachmentViewModelCollection))

            End If
        End Set
    End Property

#End Region

#Region "Model Interface Functions"


#End Region

#Region "Base & overidable functions"


#End Region

#Region "Properties"


    ''' <summary>
    ''' Sentiment is hidden whenever its value is 0 or less. A positive value falls back to the
    ''' default rule, and every other property is left to the base class. For example, Sentiment 0
    ''' is hidden in every mode, and Sentiment 12 is visible.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum

        ' Names are matched exactly against the plain property name, so suffixed keys never reach
        ' the Sentiment case.
        Select Case PropertyName

            Case NameOf(Sentiment)
                ' Reads the Sentiment getter, so in design mode the value 1 gives Notspecified.
                ' Without a model or lookup, the value is 0 and gives Hide.
                If Me.Sentiment > 0 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If

            Case Else

                ' Every other name, including suffixed keys such as "EventType_HelpDeskPost" and
                ' the literal "IssueID_Archive", is decided by the base class.
                Return MyBase.UserCodeCheckVisibility(PropertyName)

        End Select

    End Function

    ''' <summary>
    ''' Supplies the first-choice text for every _ToolTip property. An empty result makes that
    ''' property fall back to its own language key.
    ''' </summary>
    Public Overrides Function UserDefinedToolTip(PropertyName As String) As String

        Select Case PropertyName

            ' This tooltip always comes from the language string. The "Enter Sentiment" fallback
            ' in Sentiment_ToolTip is used only when that string comes back empty.
            Case NameOf(Sentiment)
                Return XperiosLanguage.GetLanguageString("Sentiment_ToolTip", "1 - Very Negative, 100 - Very Positive")

            Case Else
                Return MyBase.UserDefinedToolTip(PropertyName)

        End Select

    End Function


#End Region

#Region "Standard Funtionality"

    ''' <summary>
    ''' The save and release buttons depend on the view mode, so their visibility is re-raised
    ''' before the base class handles the change.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()

        RaisePropertyChanged(NameOf(ReleaseIssueEvent_Visible))
        RaisePropertyChanged(NameOf(SaveIssueEvent_Visible))

        ' The base handler runs after the two notifications.
        MyBase.ViewModeChanged()

    End Sub

    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        ' An item that is already loaded is not fetched again. The caller gets an empty default
        ' reply.
        If Not Me.ItemModel Is Nothing Then Return New ServerReplyContext

        ' Delegates to the parameterless GetItemAsync, which takes the ID from IssueEventID, and
        ' so from the lookup row when no model is loaded.
        Return Await GetItemAsync()

    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' When ItemModel is Nothing, the ID comes from the lookup row's "ID" column through the
        ' IssueEventID getter.
        Return Await GetItemAsync(Me.IssueEventID, IncludeDependantsMask)

    End Function

    ''' <summary>
    ''' Loads one event by ID into ItemModel. It returns the fetch result, which is also the failure
    ''' reply when the event is missing.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Dim ItemModelReplyContext As ServerModelReplyContext(Of IssueEventModel)

        ' The mask is stored before UpdateRequiredAsync, so that check and the later steps see the
        ' requested dependants.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, a new default reply is returned and the current model is
        ' left as it is.
        If Await Me.UpdateRequiredAsync() = False Then
            Return New ServerReplyContext

        End If

        ' Lookups are loaded here only when the item has no parent collection.
        If Me.ParentCollection Is Nothing Then
            ' LoadLookupsAsync in this class only sets the flag and returns True, so this
            ' assignment sets LookupsLoaded to True.
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        ' BeforeGetItem runs after any lookup load and before the server call.
        Me.BeforeGetItem()

        ' The proxy is built with this item's UseMaster flag, the same setting SaveDataAsync uses
        ' for its proxy.
        ItemModelReplyContext = Await New IssueEventProxy(Me.UseMaster, False).GetIssueEventModelAsync(ID)

        ' A failed fetch is returned as is, before ItemModel is touched.
        If ItemModelReplyContext.Success = False Then
            ' The failure reply is converted without change, so its error context reaches the
            ' caller.
            Return ItemModelReplyContext.ToServerReplyContext

        End If

        ' A successful call that finds no event is turned into a failure with a not-found error,
        ' and any result text is cleared.
        If ItemModelReplyContext.Model Is Nothing Then
            ItemModelReplyContext.ResultInformation = ""
            ItemModelReplyContext.Success = False
            ' The message embeds the requested ID, so the caller can see which event was missing.
            ItemModelReplyContext.ErrorContext = New ErrorContext($"IssueEvent with ID {ID} not found")
            Return ItemModelReplyContext.ToServerReplyContext

        End If

        ' The model is assigned before the linked-table and after-get steps so both of them work
        ' on the loaded row.
        Me.ItemModel = ItemModelReplyContext.Model

        Dim LoadLinkedReplyContext As ServerReplyContext

        ' The replies from this step and the next are not checked. The value returned reflects
        ' only the model fetch.
        LoadLinkedReplyContext = Await Me.LoadLinkedTablesAsync

        Dim AfterGetItemReplyContext As ServerReplyContext = Await Me.AfterGetItemAsync()

        ' Cleared last so a freshly loaded item starts unmodified after all the loading steps.
        Me.Modified = False

        ' The reply reflects only the model fetch. By this point Modified has already been
        ' cleared.
        Return ItemModelReplyContext.ToServerReplyContext


    End Function

    ''' <summary>
    ''' Checks which tables need to be loaded in this view and retrieves them from the server.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' No linked tables are fetched. A new default reply is returned.
        Dim ReplyContext As ServerReplyContext = Await Task.FromResult(New ServerReplyContext())

        Return ReplyContext


    End Function

    ''' <summary>
    ''' Checks which tables need to be loaded in this view and retrieves them from the server.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' No linked tables are fetched. GetItemAsync does not check this reply.
        Dim ReplyContext As ServerReplyContext = Await Task.FromResult(New ServerReplyContext())

        Return ReplyContext


    End Function

    ''' <summary>
    ''' Saves this event, runs the update hooks, then pushes the change to the sync store. The first
    ''' failure is returned and the later steps are skipped.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim ReplyContext As ServerReplyContext

        ' The before-update hook can stop the save before anything reaches the server.
        ReplyContext = Await Me.BeforeUpdateUserCodeAsync()

        If ReplyContext.Success = False Then
            Return ReplyContext

        End If

        ' One proxy serves both the update and the sync step below, so it stays open until the
        ' sync call finishes.
        Using DataProxy As New IssueEventProxy(Me.UseMaster, False)

            ' ItemModel is sent without a Nothing check, so a model must already be loaded when
            ' SaveDataAsync runs.
            ReplyContext = Await DataProxy.UpdateIssueEventModelAsync(Me.ItemModel)

            If ReplyContext.Success = False Then
                Return ReplyContext

            End If

            ' The after-update hook runs only once the row has been stored. A failure here is
            ' returned, but the stored row is not rolled back.
            ReplyContext = Await Me.AfterUpdateUserCodeAsync

            If ReplyContext.Success = False Then
                Return ReplyContext

            End If

            ' Modified is cleared only after both the update and the after-update hook have
            ' succeeded.
            Me.Modified = False

            ' The result of the sync step is not checked. The reply returned is the one from the
            ' after-update hook.
            Await Me.UpdateLKDataAsync(DataProxy)

        End Using


        ' On full success this is the after-update hook's reply, not the server update's.
        Return ReplyContext

    End Function


    ''' <summary>
    ''' Mirrors this event to the sync store. It builds a fresh model from the current property
    ''' values for added or modified rows, and sends the ID alone for deleted rows. Rows that are
    ''' neither are not sent. ItemModel must not be Nothing because it is read directly.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(IssueEventProxy As IssueEventProxy) As Task

        ' WasAddedOrModified is tested before WasDeleted, so the update branch is taken whenever
        ' that flag is set.
        If Me.ItemModel.WasAddedOrModified = True Then
            ' A separate model is built here rather than sending ItemModel, so only these nine
            ' fields go to the sync call.
            Dim UpdateLKModel As New IssueEventModel With {
                    .IssueEventID = Me.IssueEventID,
                    .IssueID = Me.IssueID,
                    .RaisedByZendevioID = Me.RaisedByZendevioID,
                    .RaisedByName = Me.RaisedByName,
                    .IssueEventDetail = Me.IssueEventDetail,
                    .IssueEventDateTime = Me.IssueEventDateTime,
                    .EventType = Me.EventType,
                    .Sentiment = Me.Sentiment,
                    .Vote = Me.Vote
                }

            ' The fields are read through the getters, which return the model's values here
            ' because ItemModel was read on the line that chose this branch.
            Await IssueEventProxy.UpdateIssueEventToSyncAsync(True, UpdateLKModel)

        ElseIf Me.ItemModel.WasDeleted Then

            ' Only the ID is sent for a deleted row.
            Await IssueEventProxy.DeleteIssueEventToSyncAsync(True, Me.IssueEventID)

        End If


    End Function

    ''' <summary>
    ''' There are no lookups to load. The flag is set and the function always returns True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        Me.LookupsLoaded = True

        Return Await Task.FromResult(True)

    End Function

    ''' <summary>
    ''' Creates and loads the attachment collection only on the first call. Later calls only refresh
    ''' the parent's previous/next attachment visibility.
    ''' </summary>
    Public Async Function LoadAttachmentsAsync(OperationMode As TortenixEnums.AssistanceOperationModeEnum) As Task
        Dim ReplyContext As ServerReplyContext


        If Me.IssueEventAttachmentViewModelCollection Is Nothing Then
            ' The collection is given the root view model and this item as its owner, and its
            ' parent is set right after.
            Me.IssueEventAttachmentViewModelCollection = New IssueEventAttachmentViewModelCollection(OperationMode, Me.RootViewModel, Me)
            Me.IssueEventAttachmentViewModelCollection.ParentViewModel = Me

            Dim UseMaster As Boolean

            ' UseMaster is True for every operation mode except AssistanceManager.
            UseMaster = Not (OperationMode = TortenixEnums.AssistanceOperationModeEnum.AssistanceManager)

            ' Set before the load call, so the attachments are fetched from the chosen source.
            Me.IssueEventAttachmentViewModelCollection.UseMaster = UseMaster

            ' The attachments are selected by this event's ID, so the ID must be available from
            ' the model or the lookup before the call.
            ReplyContext = Await Me.IssueEventAttachmentViewModelCollection.LoadLookupEventAttachmentsAsync(Me.IssueEventID)

            ' On failure the error is shown and the navigation notifications are skipped. The
            ' collection stays assigned, so later calls do not load it again.
            If ReplyContext.Success = False Then
                DisplayErrorMessage("Get Attachments", ReplyContext.ErrorContext)
                Exit Function

            End If
        End If

        ' ParentCollection is used directly here, so the item must belong to a collection.
        Me.ParentCollection.RaisePropertyChanged(NameOf(Me.ParentCollection.PreviousAttachmentVisible))
        ' Both notifications run on every call that does not fail the load, including later calls
        ' that skip the load.
        Me.ParentCollection.RaisePropertyChanged(NameOf(Me.ParentCollection.NextAttachmentVisible))


    End Function

    ''' <summary>
    ''' Dispatches the three event commands by exact, case-sensitive string match. Every path then
    ''' passes the same parameter on to the base handler, except a failed event or ticket save
    ''' during a release, which returns early.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As Task(Of CommandReplyContext)

        ' Assigned only in the release branch.
        Dim Issue As IssueViewModel

        ' Commands that match none of the three strings skip all branches and go straight to the
        ' base handler.
        If CStr(Param) = "EditIssueEvent" Then

            ' Edit toggles the mode. Leaving edit mode this way saves nothing.
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                ' Switching back to view mode does not reload the model, so unsaved edits stay in
                ' ItemModel.
                Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
            Else
                ' Before entering edit mode the full model is loaded. Every setter exits silently
                ' while ItemModel is Nothing, so edits made on a row that exists only as a lookup
                ' would be lost without this step.
                Dim LoadReplyContext As ServerReplyContext = Await Me.EnsureItemLoadedAsync()
                If LoadReplyContext.Success = False Then
                    ' On a failed load the mode is left unchanged.
                    DisplayErrorMessage("Edit Issue Event", LoadReplyContext.ErrorContext)
                Else
                    Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
                End If
            End If


        ElseIf CStr(Param) = "SaveIssueEvent" Then

            ' The state is set explicitly, so the list update below treats this item as changed no
            ' matter what the setters did.
            Me.ObjectState = DataEnums.ObjectStateEnum.Modified
            ' The edited text is copied into the lookup row too, so the list row matches the saved
            ' detail.
            Me.LKIssueEventViewModel.LKIssueEventModel.IssueEventDetail = Me.IssueEventDetail

            ' The lookup row was dereferenced just above, so a lookup must be present for this
            ' command.
            Dim ReplyContext As ServerReplyContext

            ' The save goes through the parent collection with UpdateParent, not through
            ' SaveDataAsync on this item alone.
            ReplyContext = Await Me.ParentCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.UpdateParent)

            If ReplyContext.Success = False Then
                DisplayErrorMessage("Save Issue Event", ReplyContext.ErrorContext)
            Else
                ' Edit mode is left only on success. On failure the user stays in edit mode with
                ' the edits still in place.
                Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
            End If

        ElseIf CStr(Param) = "ReleaseIssueEvent" Then


            ' Releasing turns the entry into a help-desk post, "H". The setter below ignores the
            ' value while ItemModel is Nothing. Release is offered only in edit mode, and the edit
            ' command loads the model before entering that mode.
            Me.ObjectState = DataEnums.ObjectStateEnum.Modified
            Me.EventType = "H"
            ' The lookup row is changed as well, so the list shows the new type without a reload.
            Me.LKIssueEventViewModel.LKIssueEventModel.EventType = "H"

            Dim ReplyContext As ServerReplyContext

            ' Same save path as the SaveIssueEvent command.
            ReplyContext = Await Me.ParentCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.UpdateParent)

            If ReplyContext.Success = False Then
                DisplayErrorMessage("Save Issue Event", ReplyContext.ErrorContext)
                ' Returns before the issue is touched, so a failed event save leaves the issue
                ' status unchanged.
                Return New CommandReplyContext(False)

            Else
                Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode

            End If

            ' The parent view model must be an IssueViewModel. CType throws for any other type,
            ' and Nothing fails on the next line.
            Issue = CType(Me.ParentCollection.ParentViewModel, IssueViewModel)
            ' The ticket is loaded first so the status change below has a model to write to.
            Await Issue.EnsureItemLoadedAsync()
            ' "U" is shown as "With User" by IssueID_IssueStatus_Formatted.
            Issue.IssueStatus = "U"

            ' A new IssueProxy is created for this single update and disposed straight after it.
            Using DataProxy As New IssueProxy()
                ReplyContext = Await DataProxy.UpdateIssueModelAsync(Issue.ItemModel)
            End Using

            If ReplyContext.Success = False Then
                ' The message title comes from the language key "SaveIssueEdit", with the English
                ' text as its fallback.
                DisplayErrorMessage(XperiosLanguage.GetLanguageString("SaveIssueEdit", "Save Issue Edit's"), ReplyContext.ErrorContext)
                ' On failure the list refresh and the base command handler are both skipped.
                Return New CommandReplyContext(False)

            End If

            ' The ticket list and its tile counts are rebuilt so they show the new status.
            Issue.ParentCollection.RefreshCollectionList()
            Issue.ParentCollection.CalculateTileStatistics()

        End If

        ' Edit, a successful save and a successful release all end here and pass the same
        ' parameter on.
        Return Await MyBase.ProcessCommandAsync(Param)

    End Function


#End Region

End Class
