' Presents one task record to a bound UI as read-only properties. Most fields come as a set of
' properties: the value, a label, a visibility flag, and for dates and the task type a formatted
' text. Values are read from the model held in the inherited LKBaseModel. When the designer is
' running or no model is loaded, they return placeholders instead. Labels, formatted text and
' visibility first ask inherited per-field hooks, keyed by the field name as a string, and fall
' back to a language lookup or built-in rules. EnsureItemLoadedAsync fills the model through a
' proxy lookup only when none is set.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' The value properties carry Implements clauses for the interface. The label, visibility and
''' formatted properties exist only on this class, for binding.
''' </summary>
Public Class LKTaskItemViewModel

    Inherits LKBaseViewModel
    Implements ILKTaskItemViewModel

    ''' <summary>
    ''' Typed access to the model stored in the base class. Whatever is assigned to LKBaseModel must
    ''' be a LKTaskItemModel or Nothing for this getter to succeed.
    ''' </summary>
    Public Property LKTaskItemModel As LKTaskItemModel Implements ILKTaskItemViewModel.LKTaskItemModel
        Get
            ' CType passes Nothing through unchanged, which is what lets every value getter test
            ' for a missing model.
            Return CType(LKBaseModel, LKTaskItemModel)
        End Get
        Set(value As LKTaskItemModel)
            LKBaseModel = value
            ' Only the LKTaskItemModel name is raised here. The value properties re-read the model
            ' each time they are accessed.
            RaisePropertyChanged("LKTaskItemModel")
        End Set
    End Property


    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested first, so the designer gets a fixed GUID and never reads a
            ' model.
            If Bootstrapper.IsDesignMode OrElse Me.LKTaskItemModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKTaskItemModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property TaskItem_Label As String
        Get
            Dim d As String = ""
            ' Label pattern used by every _Label property: when the hook returns True, the text it
            ' left in d wins. Otherwise the language lookup runs with the field name as key and
            ' the English text as default.
            If UserGetLabelDsc("TaskItem", d) = True Then
                Return d
            End If
            Return XperiosLanguage.GetLanguageString("TaskItem", "Task Item")
        End Get
    End Property

    Public ReadOnly Property TaskItem_Visible As Boolean
        Get
            ' Visibility pattern used by every _Visible property: Hide gives False, Show gives
            ' True, Notspecified applies the field's own default, and any other enum value hides.
            Dim r = UserCodeCheckVisibility("TaskItem")
            Select Case r
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Under Notspecified this field always shows, unlike the data fields below, which
                ' hide when their value is empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Not nullable, so a loaded model always yields some GUID here, and RaisedByContactID_Visible
    ''' has no empty-value check.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID As Guid Implements ILKTaskItemViewModel.RaisedByContactID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTaskItemModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKTaskItemModel.RaisedByContactID
            End If
        End Get
    End Property

    Public ReadOnly Property RaisedByContactID_Label As String
        Get
            Dim d As String = ""
            If UserGetLabelDsc("RaisedByContactID", d) = True Then
                Return d
            End If
            Return XperiosLanguage.GetLanguageString("RaisedByContactID", "Raised By Contact ID")
        End Get
    End Property

    Public ReadOnly Property RaisedByContactID_Visible As Boolean
        Get
            Dim r = UserCodeCheckVisibility("RaisedByContactID")
            Select Case r
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RaisedDate As Date Implements ILKTaskItemViewModel.RaisedDate
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTaskItemModel Is Nothing Then
                ' Design-time sample date, built from text by CDate.
                Return CDate("01-Jan-2000")
            Else
                Return Me.LKTaskItemModel.RaisedDate
            End If
        End Get
    End Property

    Public ReadOnly Property RaisedDate_Formatted As String
        Get
            Dim d As String = ""
            ' When the formatting hook returns True, its text replaces the built-in date format.
            If UserGetFormattedValue("RaisedDate", d) = True Then
                Return d
            End If
            ' Formatted with the current UI culture as a two-digit day, an abbreviated month name
            ' from that culture and a two-digit year.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RaisedDate)
        End Get
    End Property

    Public ReadOnly Property RaisedDate_Label As String
        Get
            Dim d As String = ""
            If UserGetLabelDsc("RaisedDate", d) = True Then
                Return d
            End If
            Return XperiosLanguage.GetLanguageString("RaisedDate", "Raised Date")
        End Get
    End Property

    Public ReadOnly Property RaisedDate_Visible As Boolean
        Get
            Dim r = UserCodeCheckVisibility("RaisedDate")
            Select Case r
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For a Date, Nothing is the type's default value. A raised date that was
                    ' never set therefore hides under Notspecified, while the design-time sample
                    ' shows.
                    If Me.RaisedDate = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RelatesToContactID As Guid? Implements ILKTaskItemViewModel.RelatesToContactID
        Get
            ' Design mode or a missing model returns a non-null placeholder wrapped as Guid?. Only
            ' a loaded model without a value reaches the Nothing return.
            If Bootstrapper.IsDesignMode OrElse Me.LKTaskItemModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.LKTaskItemModel IsNot Nothing Then
                    If LKTaskItemModel.RelatesToContactID.HasValue = True Then
                        Return Me.LKTaskItemModel.RelatesToContactID
                    End If
                End If
                ' An empty Guid? here is what makes RelatesToContactID_Visible hide the field
                ' under Notspecified.
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property RelatesToContactID_Label As String
        Get
            Dim d As String = ""
            If UserGetLabelDsc("RelatesToContactID", d) = True Then
                Return d
            End If
            Return XperiosLanguage.GetLanguageString("RelatesToContactID", "Relates To Contact ID")
        End Get
    End Property

    Public ReadOnly Property RelatesToContactID_Visible As Boolean
        Get
            Dim r = UserCodeCheckVisibility("RelatesToContactID")
            Select Case r
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no loaded model this property returns the placeholder, not Nothing, so
                    ' the field still shows under Notspecified.
                    If Me.RelatesToContactID Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID As Guid? Implements ILKTaskItemViewModel.CompletedByContactID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTaskItemModel Is Nothing Then
                ' Same placeholder rule as RelatesToContactID. An empty value only comes from a
                ' loaded model whose CompletedByContactID has no value.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.LKTaskItemModel IsNot Nothing Then
                    If LKTaskItemModel.CompletedByContactID.HasValue = True Then
                        Return Me.LKTaskItemModel.CompletedByContactID
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_Label As String
        Get
            Dim d As String = ""
            If UserGetLabelDsc("CompletedByContactID", d) = True Then
                Return d
            End If
            Return XperiosLanguage.GetLanguageString("CompletedByContactID", "Completed By Contact ID")
        End Get
    End Property

    Public ReadOnly Property CompletedByContactID_Visible As Boolean
        Get
            Dim r = UserCodeCheckVisibility("CompletedByContactID")
            Select Case r
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.CompletedByContactID Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CompletedDate As Date? Implements ILKTaskItemViewModel.CompletedDate
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTaskItemModel Is Nothing Then
                ' A missing model yields the sample date rather than Nothing, so
                ' CompletedDate_Formatted shows a date even before loading.
                Return CDate("01-Jan-2000")
            Else
                If Me.LKTaskItemModel IsNot Nothing Then
                    If LKTaskItemModel.CompletedDate.HasValue = True Then
                        Return Me.LKTaskItemModel.CompletedDate
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property CompletedDate_Formatted As String
        Get
            Dim d As String = ""
            If UserGetFormattedValue("CompletedDate", d) = True Then
                Return d
            End If
            ' The format runs only when a date exists, giving the same culture-based pattern as
            ' RaisedDate_Formatted. An uncompleted task gets an empty string rather than a
            ' formatted default date.
            If Me.CompletedDate.HasValue = True Then
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CompletedDate)
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property CompletedDate_Label As String
        Get
            Dim d As String = ""
            If UserGetLabelDsc("CompletedDate", d) = True Then
                Return d
            End If
            Return XperiosLanguage.GetLanguageString("CompletedDate", "Completed Date")
        End Get
    End Property

    Public ReadOnly Property CompletedDate_Visible As Boolean
        Get
            Dim r = UserCodeCheckVisibility("CompletedDate")
            Select Case r
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified the field hides until the task has a completion date on a
                    ' loaded model.
                    If Me.CompletedDate Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AssignedToContactID As Guid? Implements ILKTaskItemViewModel.AssignedToContactID
        Get
            ' Same pattern as the other optional contact IDs. The field is empty only on a loaded
            ' model whose AssignedToContactID has no value.
            If Bootstrapper.IsDesignMode OrElse Me.LKTaskItemModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.LKTaskItemModel IsNot Nothing Then
                    If LKTaskItemModel.AssignedToContactID.HasValue = True Then
                        Return Me.LKTaskItemModel.AssignedToContactID
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AssignedToContactID_Label As String
        Get
            Dim d As String = ""
            If UserGetLabelDsc("AssignedToContactID", d) = True Then
                Return d
            End If
            Return XperiosLanguage.GetLanguageString("AssignedToContactID", "Assigned To Contact ID")
        End Get
    End Property

    Public ReadOnly Property AssignedToContactID_Visible As Boolean
        Get
            Dim r = UserCodeCheckVisibility("AssignedToContactID")
            Select Case r
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An unassigned task on a loaded model hides this field unless the hook says
                    ' Show.
                    If Me.AssignedToContactID Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TaskType As Integer Implements ILKTaskItemViewModel.TaskType
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTaskItemModel Is Nothing Then
                ' Nothing converted to Integer is 0, so design mode and a missing model both read
                ' as code 0. TaskType_Formatted shows that code as Generic.
                Return Nothing
            Else
                Return Me.LKTaskItemModel.TaskType
            End If
        End Get
    End Property

    Public ReadOnly Property TaskType_Formatted As String
        Get
            Dim d As String = ""
            If UserGetFormattedValue("TaskType", d) = True Then
                Return d
            End If
            ' Maps the stored code to fixed text: 0 gives "Generic" and 1 gives "SLAAmendment".
            ' Any other code, for example 2, falls through to an empty string. These texts do not
            ' go through the language lookup.
            Select Case Me.TaskType
                Case 0
                    Return "Generic"
                Case 1
                    Return "SLAAmendment"
            End Select
            Return ""
        End Get
    End Property

    Public ReadOnly Property TaskType_Label As String
        Get
            Dim d As String = ""
            If UserGetLabelDsc("TaskType", d) = True Then
                Return d
            End If
            Return XperiosLanguage.GetLanguageString("TaskType", "Task Type")
        End Get
    End Property

    Public ReadOnly Property TaskType_Visible As Boolean
        Get
            Dim r = UserCodeCheckVisibility("TaskType")
            Select Case r
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Code 0 is the valid Generic type, so under Notspecified only a missing model
                    ' hides the field.
                    If Me.LKTaskItemModel Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TaskType_Generic_Visible As Boolean
        Get
            ' Each task type option has its own hook key, built from the field name and the option
            ' name. The default under Notspecified is shown, whatever the current TaskType value
            ' is.
            Dim r = UserCodeCheckVisibility("TaskType_Generic")
            Select Case r
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TaskType_SLAAmendment_Visible As Boolean
        Get
            Dim r = UserCodeCheckVisibility("TaskType_SLAAmendment")
            Select Case r
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TaskDsc As String Implements ILKTaskItemViewModel.TaskDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTaskItemModel Is Nothing Then
                ' Placeholder text so the designer shows something where the description goes.
                Return "(TaskDsc Value)"
            Else
                Return Me.LKTaskItemModel.TaskDsc
            End If
        End Get
    End Property

    Public ReadOnly Property TaskDsc_Label As String
        Get
            Dim d As String = ""
            If UserGetLabelDsc("TaskDsc", d) = True Then
                Return d
            End If
            ' The default English label here is "Task", not a spelled-out field name.
            Return XperiosLanguage.GetLanguageString("TaskDsc", "Task")
        End Get
    End Property

    Public ReadOnly Property TaskDsc_Visible As Boolean
        Get
            Dim r = UserCodeCheckVisibility("TaskDsc")
            Select Case r
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB string equality treats Nothing as equal to "". A description that is
                    ' either missing or empty hides the field.
                    If Me.TaskDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Notes As String Implements ILKTaskItemViewModel.Notes
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKTaskItemModel Is Nothing Then
                ' Design-time placeholder, which also makes Notes_Visible show the field in the
                ' designer.
                Return "(Notes Value)"
            Else
                Return Me.LKTaskItemModel.Notes
            End If
        End Get
    End Property

    Public ReadOnly Property Notes_Label As String
        Get
            Dim d As String = ""
            If UserGetLabelDsc("Notes", d) = True Then
                Return d
            End If
            Return XperiosLanguage.GetLanguageString("Notes", "Notes")
        End Get
    End Property

    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Dim r = UserCodeCheckVisibility("Notes")
            Select Case r
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with TaskDsc, a Nothing or empty note hides the field under Notspecified.
                    If Me.Notes = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The display name comes from the inherited GetDisplayName rather than from any task
            ' field.
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Loads the model only when none is set. If a model is already present, the ID argument is
    ''' ignored and a new ServerReplyContext is returned without a server call, even when the IDs
    ''' differ. On a failed lookup the model stays Nothing and the proxy reply is returned as a
    ''' ServerReplyContext, so callers should check that result before reading values.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If Me.LKTaskItemModel Is Nothing Then
            ' A new proxy is created for each load, and the lookup is awaited before the model is
            ' touched.
            Dim reply = Await New TaskItemProxy().TaskItemLookupItemAsync(ID)
            If reply.Success = False Then Return reply.ToServerReplyContext
            ' Assigning through the property stores the model in LKBaseModel and raises the
            ' LKTaskItemModel change, so bound views learn the model has arrived.
            Me.LKTaskItemModel = reply.Model
        End If
        ' The same fresh context is returned after a successful load and when the model was
        ' already present.
        Return New ServerReplyContext()
    End Function

End Class
