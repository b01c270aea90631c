' Wraps consultation event session lookup records in view models that a UI can bind to. The
' collection class loads records through ConsultationEventSessionProxy and wraps each one in an
' item view model that points back to the collection. It exposes the full list and a filtered
' view, and when AutoSelect is set it picks the first selectable item after a load. Each item view
' model reads its values from the wrapped model. For its fields it offers a label, a visibility
' flag and, for dates, formatted text. Each of these asks the user hooks first and falls back to
' defaults. An item can also fetch its own model by ID when it has none.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models
Public Class LKConsultationEventSessionViewModelCollection
    Inherits LKBaseViewModelCollection
    ''' <summary>
    ''' Backing store for VMLK; assign it only through the VMLK setter so the CollectionChanged
    ''' handler follows whichever collection is current.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKConsultationEventSessionViewModel)
    ''' <summary>
    ''' A filter that is 36 characters long with a hyphen at index 8 is taken as a GUID in the
    ''' standard 8-4-4-4-12 form and matched against each item's ID text. Any other filter is left
    ''' to GetFilteredLKList, and a Nothing result from it means the whole VMLK list is shown.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKConsultationEventSessionViewModel)
        Get
            ' VMFilteredLK will return all items if LKFilter is blank else returns only the items that are identified by the LKFilter
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                ' filtering by GUID note this works only for guids and not for predicates
                Return VMLK.Where(Function(x As LKConsultationEventSessionViewModel) x.ID.ToString = LKFilter)
            Else
                ' Any exception raised while filtering is swallowed here and turned into Nothing,
                ' so a binding gets no items instead of an error.
                Try
                    If VMLK Is Nothing Then Return Nothing
                    Dim result As IEnumerable(Of LKConsultationEventSessionViewModel) = Me.GetFilteredLKList()
                    If result IsNot Nothing Then Return result Else Return VMLK
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    ''' <summary>
    ''' Replacing the collection moves the change handler from the old instance to the new one. Only
    ''' "VMLK" is announced here, so callers that also need the filtered view refreshed must raise
    ''' "VMFilteredLK" themselves, as LoadLookupItemsAsync does.
    ''' </summary>
    Public Property VMLK() As ObservableCollection(Of LKConsultationEventSessionViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKConsultationEventSessionViewModel))
            ' Detaching from the outgoing collection first stops it from still calling ListChanged
            ' on this view model after it has been replaced.
            If Not m_vmLK Is Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    ''' <summary>
    ''' Handler attached to each assigned collection; its body is empty, so collection edits
    ''' currently trigger nothing here.
    ''' </summary>
    Private Sub ListChanged(sender As Object, e As EventArgs)
        ' can be used to detect changes in the collection
        ' not used at the moment
    End Sub

    ''' <summary>
    ''' The ID must belong to an item in VMLK. With no match, FirstOrDefault gives Nothing and the
    ''' LookupChanged call on it fails.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Predicate is passed unchanged to the proxy, and the reply is handed back to the caller
    ''' whether or not the call succeeded.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim ServerReply = Await New ConsultationEventSessionProxy().ConsultationEventSessionLookupAsync(Predicate)
        ' On failure the list is replaced by an empty collection, so items from an earlier load
        ' are no longer shown.
        If ServerReply.Success = False Then
            VMLK = New ObservableCollection(Of LKConsultationEventSessionViewModel)
        Else
            VMLK = New ObservableCollection(Of LKConsultationEventSessionViewModel)
            ' Each item keeps a reference to this collection through ParentCollection.
            For Each ModelItem In ServerReply.ModelList
                VMLK.Add(New LKConsultationEventSessionViewModel() With {.LKConsultationEventSessionModel = ModelItem, .ParentCollection = Me})
            Next
        End If
        ' Auto-selection runs before "VMFilteredLK" is raised. It picks from the filtered view as
        ' it stands at that moment.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If
        ' ensure that the properties that depend on the collection are updated
        RaisePropertyChanged("VMFilteredLK")
        ' The same reply object the proxy returned goes back to the caller, so its Success flag
        ' can be checked there.
        Return ServerReply
    End Function

    ''' <summary>
    ''' An Index of -1 means "first item that is shown and not archived". Any other Index is a
    ''' position in VMFilteredLK, not in VMLK. If nothing qualifies in the -1 case, Nothing is
    ''' passed on as the current item.
    ''' </summary>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And x.Archive = False).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
End Class
''' <summary>
''' Item view model for one lookup record. It exposes the record's values and the per-field label,
''' visibility and formatting texts used by the UI.
''' </summary>
Public Class LKConsultationEventSessionViewModel
    Inherits LKBaseViewModel
    Implements ILKConsultationEventSessionViewModel

    ''' <summary>
    ''' The model is held in the base class field LKBaseModel. Setting it raises a change only for
    ''' this property name, not for the values derived from it.
    ''' </summary>
    Public Property LKConsultationEventSessionModel As LKConsultationEventSessionModel Implements ILKConsultationEventSessionViewModel.LKConsultationEventSessionModel
        Get
            Return MyBase.LKBaseModel
        End Get
        Set(value As LKConsultationEventSessionModel)
            MyBase.LKBaseModel = value
            RaisePropertyChanged("LKConsultationEventSessionModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID() As Guid
        Get
            ' In design mode or before a model is set, a fixed value is returned without reading
            ' the model, so design surfaces and unloaded items do not fail.
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventSessionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKConsultationEventSessionModel.ID
        End Get
    End Property

    ReadOnly Property ConsultationEventSession_Label() As String
        Get
            ' override the language definition format to set custom title for field
            Dim lanDef = ""
            ' for labels use UserGetLabelDsc
            If UserGetLabelDsc("ConsultationEventSession", lanDef) = False Then
                ' Used only when the user hook supplies no label. The language table is looked up
                ' by key, with the English text as its default.
                lanDef = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
            End If
            Return lanDef
        End Get
    End Property
    ReadOnly Property ConsultationEventSession_Visible() As Boolean
        Get
            ' Hide gives False, while Show and Notspecified give True. Any other enum value falls
            ' through to the final False.
            Select Case UserCodeCheckVisibility("ConsultationEventSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property ConsultationEvent() As Guid Implements ILKConsultationEventSessionViewModel.ConsultationEvent
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventSessionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKConsultationEventSessionModel.ConsultationEvent
        End Get
    End Property

    ReadOnly Property ConsultationEvent_Label() As String
        Get
            ' override the language definition format to set custom title for field
            Dim lanDef = ""
            ' for labels use UserGetLabelDsc
            If UserGetLabelDsc("ConsultationEvent", lanDef) = False Then
                lanDef = XperiosLanguage.GetLanguageString("ConsultationEvent", "Consultation Event")
            End If
            Return lanDef
        End Get
    End Property
    ReadOnly Property ConsultationEvent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property TeacherID() As Guid Implements ILKConsultationEventSessionViewModel.TeacherID
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventSessionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKConsultationEventSessionModel.TeacherID
        End Get
    End Property

    ReadOnly Property TeacherID_Label() As String
        Get
            ' override the language definition format to set custom title for field
            Dim lanDef = ""
            ' for labels use UserGetLabelDsc
            If UserGetLabelDsc("TeacherID", lanDef) = False Then
                lanDef = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return lanDef
        End Get
    End Property
    ReadOnly Property TeacherID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property FromDate() As Date Implements ILKConsultationEventSessionViewModel.FromDate
        Get
            ' Like the other value properties, this skips the model in design mode or when no
            ' model is set.
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventSessionModel Is Nothing Then Return "01-Jan-2000"
            Return LKConsultationEventSessionModel.FromDate
        End Get
    End Property
    ReadOnly Property FromDate_Formatted() As String
        Get
            ' override the UI formatting function here
            ' define using Format(value, format)
            Dim lanDef = ""
            ' use UserGetFormattedValue to check if there is format supplied
            If UserGetFormattedValue("FromDate", lanDef) = False Then
                ' Used only when no user format is supplied. It gives a two-digit day, the month
                ' abbreviation of the current UI culture and a two-digit year, joined by hyphens.
                lanDef = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
            End If
            Return lanDef
        End Get
    End Property
    ReadOnly Property FromDate_Label() As String
        Get
            ' override the language definition format to set custom title for field
            Dim lanDef = ""
            ' for labels use UserGetLabelDsc
            If UserGetLabelDsc("FromDate", lanDef) = False Then
                lanDef = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return lanDef
        End Get
    End Property
    ReadOnly Property FromDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Without an explicit setting, the field is shown only when the date differs
                    ' from the default Date value, so a date that was never filled in stays
                    ' hidden.
                    If FromDate = Nothing Then Return False Else Return True
                Case Else : Return False
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property ToDate() As Date Implements ILKConsultationEventSessionViewModel.ToDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventSessionModel Is Nothing Then Return "01-Jan-2000"
            Return LKConsultationEventSessionModel.ToDate
        End Get
    End Property
    ReadOnly Property ToDate_Formatted() As String
        Get
            ' override the UI formatting function here
            ' define using Format(value, format)
            Dim lanDef = ""
            ' use UserGetFormattedValue to check if there is format supplied
            If UserGetFormattedValue("ToDate", lanDef) = False Then
                lanDef = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
            End If
            Return lanDef
        End Get
    End Property
    ReadOnly Property ToDate_Label() As String
        Get
            ' override the language definition format to set custom title for field
            Dim lanDef = ""
            ' for labels use UserGetLabelDsc
            If UserGetLabelDsc("ToDate", lanDef) = False Then
                lanDef = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return lanDef
        End Get
    End Property
    ReadOnly Property ToDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as FromDate_Visible: an unset ToDate is hidden unless a user hook
                    ' says Show.
                    If ToDate = Nothing Then Return False Else Return True
                Case Else : Return False
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property LastNotification() As Nullable(Of Date) Implements ILKConsultationEventSessionViewModel.LastNotification
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventSessionModel Is Nothing Then Return "01-Jan-2000"
            ' Returns the stored value when the record has one. A record without a notification
            ' gives Nothing rather than a default date.
            If LKConsultationEventSessionModel IsNot Nothing AndAlso LKConsultationEventSessionModel.LastNotification IsNot Nothing Then
                Return LKConsultationEventSessionModel.LastNotification
            Else
                Return Nothing
            End If
        End Get
    End Property
    ReadOnly Property LastNotification_Formatted() As String
        Get
            ' override the UI formatting function here
            ' define using Format(value, format)
            Dim lanDef = ""
            ' use UserGetFormattedValue to check if there is format supplied
            If UserGetFormattedValue("LastNotification", lanDef) = False Then
                ' When there is no notification date and no user format, the text stays blank
                ' instead of formatting a missing value.
                If LastNotification IsNot Nothing Then
                    lanDef = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastNotification)
                End If
            End If
            Return lanDef
        End Get
    End Property
    ReadOnly Property LastNotification_Label() As String
        Get
            ' override the language definition format to set custom title for field
            Dim lanDef = ""
            ' for labels use UserGetLabelDsc
            If UserGetLabelDsc("LastNotification", lanDef) = False Then
                lanDef = XperiosLanguage.GetLanguageString("LastNotification", "Last Notification")
            End If
            Return lanDef
        End Get
    End Property
    ReadOnly Property LastNotification_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified the field is hidden whenever there is no notification
                    ' date.
                    If LastNotification Is Nothing Then Return False Else Return True
                Case Else : Return False
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The display text comes from the base class's GetDisplayName.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return MyBase.GetDisplayName
        End Get
    End Property

    ''' <summary>
    ''' Fetches the model only when none is set. An already loaded model is kept even if its ID
    ''' differs from the one passed in.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If LKConsultationEventSessionModel Is Nothing Then
            Dim ServerReply = Await New ConsultationEventSessionProxy().ConsultationEventSessionLookupItemAsync(ID)
            ' On failure the model stays unset, and the proxy's reply is converted and returned so
            ' the caller sees the failure.
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext
            LKConsultationEventSessionModel = ServerReply.Model
        End If
        ' Both the success path and the already-loaded path return a new, default
        ' ServerReplyContext.
        Return New ServerReplyContext
    End Function

End Class
