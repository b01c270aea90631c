' Wraps one remission-evidence row for data binding. Each field property reads from the loaded
' item model, falls back to the lookup view model when no model is loaded, and returns a
' placeholder in design mode. The companion _Label, _Visible, _ToolTip and _Formatted properties
' ask user code for an override before using built-in defaults. Field setters write into the item
' model, then flag the model, this view model and, when attached, the parent collection as
' modified. The RequestConnectionID key is resolved against a request-connection lookup list,
' which is taken from the parent collection when there is one, and the resolved entry feeds a
' block of read-only projected columns. Data operations load the row through the
' remission-evidence proxy, loading lookups first when the row has no collection, and save it
' through the same proxy followed by a sync update or delete.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Single row of the remission-evidence list. Modified tracking, user-code hooks, view mode and
''' change notification are reached through ListModifyItemBaseViewModel members called on Me. This
''' class adds the typed fields, their display helpers, the request-connection lookup and the load
''' and save calls for this table.
''' </summary>
Public Class RequestConnectionRemissionEvidenceViewModel
    Inherits ListModifyItemBaseViewModel
#Region "Properties"
    Public ReadOnly Property ParentCollection As RequestConnectionRemissionEvidenceViewModelCollection
        Get
            ' Typed view of the base ParentListCollection. CType yields Nothing for a row built
            ' without a collection, and throws if a collection of another type was stored there.
            Return CType(Me.ParentListCollection, RequestConnectionRemissionEvidenceViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase, the same storage the constructor fills. Each field getter
    ''' tests this for Nothing before falling back to the lookup view model, and each field setter
    ''' does nothing while it is Nothing.
    ''' </summary>
    Public Property ItemModel As RequestConnectionRemissionEvidenceModel
        Get
            Return CType(Me.ItemModelBase, RequestConnectionRemissionEvidenceModel)
        End Get
        Set(value As RequestConnectionRemissionEvidenceModel)
            ' Writes the base storage directly, so assigning here raises no change notification
            ' and sets no modified flag of its own.
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Display text for DateEvidenceProvided; it is raised together with the date by the date
    ''' setter, so bindings on the text refresh when the date changes.
    ''' </summary>
    Public ReadOnly Property DateEvidenceProvided_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' A user-code formatter gets the first say: it returns False when it does not handle
            ' the field, and only then is the default pattern applied.
            If Not Me.UserGetFormattedValue("DateEvidenceProvided", formattedValue) Then
                ' The pattern gives a two-digit day, the UI culture's abbreviated month name and a
                ' two-digit year, joined by hyphens. When neither model nor lookup is present the
                ' getter yields DateTime.MinValue, so the text is built from that default rather
                ' than left blank.
                formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateEvidenceProvided)
            End If
            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties the property to its table and column. The getter tries, in
    ''' order, design mode, the loaded model, the lookup row and a default value; every own field of
    ''' this row uses the same order.
    ''' </summary>
    <VSEditor("tblRequestConnectionRemissionEvidence", "DateEvidenceProvided")>
    Public Property DateEvidenceProvided As DateTime
        Get
            ' Design mode is tested first, so designer previews return a fixed placeholder date
            ' without reading the model or the lookup.
            If Bootstrapper.IsDesignMode Then
                Return CType("01-Jan-2000", DateTime)
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DateEvidenceProvided
            ElseIf Me.LKRequestConnectionRemissionEvidenceViewModel IsNot Nothing Then
                Return Me.LKRequestConnectionRemissionEvidenceViewModel.GetValue(Of DateTime)("DateEvidenceProvided")
            Else
                ' DateTime.MinValue is also the VB default for Date, which is what the read-only
                ' visibility check compares against with = Nothing.
                Return DateTime.MinValue
            End If
        End Get
        Set(value As DateTime)
            ' Assignments made before a model is loaded are dropped without notice. No null check
            ' on the value is needed because DateTime is a value type.
            If Me.ItemModel IsNot Nothing Then
                ' Captured before the write so that PropertyModified receives the previous value.
                Dim OldValue As DateTime = Me.ItemModel.DateEvidenceProvided
                ' Notifications fire only when ChangePropertyValue reports a change. The
                ' _Formatted name is raised as well, because its text is derived from this value.
                If Me.ChangePropertyValue(Me.ItemModel.DateEvidenceProvided, value, "DateEvidenceProvided") Then
                    Me.RaisePropertyChanged("DateEvidenceProvided")
                    Me.RaisePropertyChanged("DateEvidenceProvided_Formatted")
                End If
                ' The steps from here run even when the assignment left the value unchanged, so
                ' re-assigning the current date still flags the model, this view model and, if
                ' attached, the parent collection as modified.
                Me.ItemModel.MarkAsModified()
                ' Only rows added to the collection's VmList in the constructor push the flag up
                ' to the collection.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Called last, after every modified flag is set, so the hook sees this row already
                ' marked as modified.
                Me.PropertyModified("DateEvidenceProvided", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DateEvidenceProvided_Label As String
        Get
            Dim LabelDsc As String = ""
            ' A label from user code wins when UserGetLabelDsc returns True. Otherwise the
            ' language table is asked for the column-name key, with the English text as the
            ' fallback.
            If Not Me.UserGetLabelDsc("DateEvidenceProvided", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DateEvidenceProvided", "Date Evidence Provided")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property DateEvidenceProvided_Visible As Boolean
        Get
            ' User code can force Hide or Show. When it answers Notspecified, read-only mode hides
            ' an empty value and every other view mode shows the field. Any other answer hides it.
            ' All the _Visible properties of this class follow this rule.
            Select Case Me.UserCodeCheckVisibility("DateEvidenceProvided")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' = Nothing on a DateTime compares with DateTime.MinValue, so a date
                            ' that was never set is hidden in read-only mode while any real date
                            ' is shown.
                            If Me.DateEvidenceProvided = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DateEvidenceProvided_ToolTip As String
        Get
            ' A tooltip from user code is used unless it is empty. In VB a Nothing string also
            ' equals "", so a missing override falls through to the language table as well.
            Dim ToolTipDsc As String = Me.UserDefinedToolTip("DateEvidenceProvided")
            If ToolTipDsc = "" Then
                ' Tooltip keys carry a _ToolTip suffix, which keeps them apart from the label key
                ' that uses the bare column name.
                ToolTipDsc = XperiosLanguage.GetLanguageString("DateEvidenceProvided_ToolTip", "Enter Date Evidence Provided")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' MaxLength is metadata carried by the attribute; the setter below neither truncates the value
    ''' nor checks its length.
    ''' </summary>
    <VSEditor("tblRequestConnectionRemissionEvidence", "FileExtension", MaxLength:=10)>
    Public Property FileExtension As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time text names the column, so a designer preview shows which field
                ' is bound where.
                Return "(FileExtension Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.FileExtension
            ElseIf Me.LKRequestConnectionRemissionEvidenceViewModel IsNot Nothing Then
                Return Me.LKRequestConnectionRemissionEvidenceViewModel.GetValue(Of String)("FileExtension")
            Else
                ' With neither model nor lookup the value is Nothing, which the read-only
                ' visibility check treats the same as an empty string.
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored rather than stored: assigning Nothing neither changes the model
            ' nor marks anything modified, so clearing the field takes an empty string.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim OldValue As String = Me.ItemModel.FileExtension
                If Me.ChangePropertyValue(Me.ItemModel.FileExtension, value, "FileExtension") Then
                    Me.RaisePropertyChanged("FileExtension")
                End If
                ' As in the date setter, the flags below are set even when ChangePropertyValue
                ' found the value unchanged.
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("FileExtension", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FileExtension_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("FileExtension", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("FileExtension", "File Extension")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property FileExtension_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FileExtension")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' VB string equality treats Nothing and "" as equal, so both a missing
                            ' and an empty extension hide the field in read-only mode.
                            If Me.FileExtension = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FileExtension_ToolTip As String
        Get
            Dim ToolTipDsc As String = Me.UserDefinedToolTip("FileExtension")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("FileExtension_ToolTip", "Enter File Extension")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Same read and write pattern as FileExtension, with a larger MaxLength in the editor
    ''' metadata.
    ''' </summary>
    <VSEditor("tblRequestConnectionRemissionEvidence", "LinkURL", MaxLength:=255)>
    Public Property LinkURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LinkURL Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.LinkURL
            ElseIf Me.LKRequestConnectionRemissionEvidenceViewModel IsNot Nothing Then
                ' The lookup column name matches the property name here; only the key property
                ' further down reads a column under a different name.
                Return Me.LKRequestConnectionRemissionEvidenceViewModel.GetValue(Of String)("LinkURL")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Same null filter as the other string setters: a Nothing value leaves the stored link
            ' and all modified flags untouched.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim OldValue As String = Me.ItemModel.LinkURL
                If Me.ChangePropertyValue(Me.ItemModel.LinkURL, value, "LinkURL") Then
                    Me.RaisePropertyChanged("LinkURL")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("LinkURL", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LinkURL_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("LinkURL", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("LinkURL", "Link URL")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property LinkURL_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LinkURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' A link that is Nothing or empty is hidden in read-only mode; in the
                            ' other view modes the field stays visible so it can be filled in.
                            If Me.LinkURL = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LinkURL_ToolTip As String
        Get
            Dim ToolTipDsc As String = Me.UserDefinedToolTip("LinkURL")
            If ToolTipDsc = "" Then
                ' Used only when user code returns no tooltip of its own for this field.
                ToolTipDsc = XperiosLanguage.GetLanguageString("LinkURL_ToolTip", "Enter Link URL")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Text column read from the model, then from the lookup; the setter follows the same rules as
    ''' the other string fields.
    ''' </summary>
    <VSEditor("tblRequestConnectionRemissionEvidence", "MediaType", MaxLength:=255)>
    Public Property MediaType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MediaType Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.MediaType
            ElseIf Me.LKRequestConnectionRemissionEvidenceViewModel IsNot Nothing Then
                Return Me.LKRequestConnectionRemissionEvidenceViewModel.GetValue(Of String)("MediaType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Only a non-Nothing value reaches the model, so a binding that pushes Nothing cannot
            ' wipe the media type.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim OldValue As String = Me.ItemModel.MediaType
                If Me.ChangePropertyValue(Me.ItemModel.MediaType, value, "MediaType") Then
                    Me.RaisePropertyChanged("MediaType")
                End If
                ' Marks the underlying model as modified; UpdateLKDataAsync later reads
                ' WasAddedOrModified from the model when deciding whether to send a sync update.
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("MediaType", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MediaType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("MediaType", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property MediaType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MediaType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Read-only screens hide the media type when it is Nothing or empty;
                            ' user code can still force it with Show.
                            If Me.MediaType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MediaType_ToolTip As String
        Get
            Dim ToolTipDsc As String = Me.UserDefinedToolTip("MediaType")
            If ToolTipDsc = "" Then
                ' The fallback tooltip comes from the language table under the _ToolTip key, with
                ' English text as the default.
                ToolTipDsc = XperiosLanguage.GetLanguageString("MediaType_ToolTip", "Enter Media Type")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Description text of the evidence; same three-way read and null-filtered write as the other
    ''' string fields.
    ''' </summary>
    <VSEditor("tblRequestConnectionRemissionEvidence", "RemissionEvidenceDsc", MaxLength:=255)>
    Public Property RemissionEvidenceDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RemissionEvidenceDsc Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.RemissionEvidenceDsc
            ElseIf Me.LKRequestConnectionRemissionEvidenceViewModel IsNot Nothing Then
                Return Me.LKRequestConnectionRemissionEvidenceViewModel.GetValue(Of String)("RemissionEvidenceDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing description is ignored; an empty string is stored, and it then counts as
            ' empty for read-only visibility.
            If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
                Dim OldValue As String = Me.ItemModel.RemissionEvidenceDsc
                If Me.ChangePropertyValue(Me.ItemModel.RemissionEvidenceDsc, value, "RemissionEvidenceDsc") Then
                    Me.RaisePropertyChanged("RemissionEvidenceDsc")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("RemissionEvidenceDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RemissionEvidenceDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RemissionEvidenceDsc", LabelDsc) Then
                ' The language key keeps the Dsc suffix of the column name, while the English
                ' fallback text drops it.
                LabelDsc = XperiosLanguage.GetLanguageString("RemissionEvidenceDsc", "Remission Evidence")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RemissionEvidenceDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RemissionEvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' An empty or Nothing description hides the field only in read-only
                            ' mode.
                            If Me.RemissionEvidenceDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RemissionEvidenceDsc_ToolTip As String
        Get
            Dim ToolTipDsc As String = Me.UserDefinedToolTip("RemissionEvidenceDsc")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("RemissionEvidenceDsc_ToolTip", "Enter Remission Evidence")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Foreign key to the request connection. Its value selects which lookup entry the
    ''' RequestConnectionID_* projections read from.
    ''' </summary>
    <VSEditor("tblRequestConnectionRemissionEvidence", "RequestConnectionID")>
    Public Property RequestConnectionID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed parsed Guid rather than reading the model or lookup.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.RequestConnectionID
            ElseIf Me.LKRequestConnectionRemissionEvidenceViewModel IsNot Nothing Then
                Return Me.LKRequestConnectionRemissionEvidenceViewModel.GetValue(Of Guid)("RequestConnectionID")
            Else
                ' Return Nothing in a Guid property yields the Guid default value.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' As with the date, no value check is needed for a Guid, but the assignment is dropped
            ' while no model is loaded.
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.RequestConnectionID
                If Me.ChangePropertyValue(Me.ItemModel.RequestConnectionID, value, "RequestConnectionID") Then
                    ' Clearing the cached lookup entry makes
                    ' RequestConnectionID_RequestConnectionLK search the list again for the new ID
                    ' on its next read. Without it, the projected columns would keep reading the
                    ' entry of the previous connection.
                    Me.m_RequestConnectionID_RequestConnectionLK = Nothing
                    Me.RaisePropertyChanged("RequestConnectionID")
                    ' Raised so that bindings on the resolved entry read it again and trigger that
                    ' fresh search.
                    Me.RaisePropertyChanged("RequestConnectionID_RequestConnectionLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("RequestConnectionID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestConnectionID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("RequestConnectionID", "Request Connection ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_Visible As Boolean
        Get
            ' No read-only branch here: the key has no empty value tested by this code, so in
            ' Notspecified mode it is shown in every view mode.
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_ToolTip As String
        Get
            Dim ToolTipDsc As String = Me.UserDefinedToolTip("RequestConnectionID")
            If ToolTipDsc = "" Then
                ' Used when user code supplies no tooltip; the key follows the same _ToolTip
                ' suffix rule as every other field.
                ToolTipDsc = XperiosLanguage.GetLanguageString("RequestConnectionID_ToolTip", "Enter Request Connection ID")
            End If
            Return ToolTipDsc
        End Get
    End Property

    ''' <summary>
    ''' Primary key of this evidence row. The parameterless GetItemAsync loads by it, and
    ''' UpdateLKDataAsync sends it with both the sync update and the sync delete.
    ''' </summary>
    <VSEditor("tblRequestConnectionRemissionEvidence", "RequestConnectionRemissionEvidence")>
    Public Property RequestConnectionRemissionEvidence As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.RequestConnectionRemissionEvidence
            ElseIf Me.LKRequestConnectionRemissionEvidenceViewModel IsNot Nothing Then
                ' The lookup row exposes the key under the column name "ID", not under the
                ' property name used everywhere else.
                Return Me.LKRequestConnectionRemissionEvidenceViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Setting the key marks the row modified like any other field; no cached value depends
            ' on it, so nothing is reset here.
            If Me.ItemModel IsNot Nothing Then
                Dim OldValue As Guid = Me.ItemModel.RequestConnectionRemissionEvidence
                If Me.ChangePropertyValue(Me.ItemModel.RequestConnectionRemissionEvidence, value, "RequestConnectionRemissionEvidence") Then
                    Me.RaisePropertyChanged("RequestConnectionRemissionEvidence")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("RequestConnectionRemissionEvidence", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestConnectionRemissionEvidence_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionRemissionEvidence", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("RequestConnectionRemissionEvidence", "Request Connection Remission Evidence")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionRemissionEvidence_Visible As Boolean
        Get
            ' Shown in every view mode unless user code answers Hide or some value other than Show
            ' or Notspecified.
            Select Case Me.UserCodeCheckVisibility("RequestConnectionRemissionEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestConnectionRemissionEvidence_ToolTip As String
        Get
            Dim ToolTipDsc As String = Me.UserDefinedToolTip("RequestConnectionRemissionEvidence")
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString("RequestConnectionRemissionEvidence_ToolTip", "Enter Request Connection Remission Evidence")
            End If
            Return ToolTipDsc
        End Get
    End Property

    Public ReadOnly Property LKRequestConnectionRemissionEvidenceViewModel As LKRequestConnectionRemissionEvidenceViewModel
        Get
            ' Typed view of the base LKViewModel, which is set from the constructor argument or
            ' replaced by InitLookupViewModel. CType yields Nothing when no lookup is set, which
            ' the field getters test for.
            Return CType(Me.LKViewModel, LKRequestConnectionRemissionEvidenceViewModel)
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' A row with no collection has no root to delegate to, so Nothing is returned instead
            ' of dereferencing a missing parent.
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.RootViewModel
            End If
        End Get
    End Property

#End Region
#Region "Constructors/Destructors"
    ''' <summary>
    ''' The collection may be Nothing for a stand-alone row, but Attach must then be False, because
    ''' the attach step dereferences ParentCollection. Optional arguments default to no lookup view
    ''' model and a non-complex view model.
    ''' </summary>
    Public Sub New(ParentCollection As RequestConnectionRemissionEvidenceViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        ' The ?. operator keeps a stand-alone row from throwing here; its ParentViewModel is
        ' simply left as Nothing.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        'Assign DataModel in creator call to ensure setting of ORIG state
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        ' Stored before any setter can run, because every setter reads Attached to decide whether
        ' to flag the collection.
        Me.Attached = Attach
        MyBase.ComplexViewModel = ComplexViewModel
        If Attach Then
            ' Attaching registers this row in the collection's VmList; a detached row keeps its
            ' parent reference but is not listed there.
            Me.ParentCollection.VmList.Add(Me)
        End If
        ' Fixed item-type text for the base class to use.
        Me.ItemTypeDsc = "RequestConnectionRemissionEvidences"
        ' Runs last, so the base initialisation sees the model, lookup, parent, attach flag and
        ' item type already in place.
        Me.InitialiseViewModel()
    End Sub

#End Region
#Region "Methods"

    ''' <summary>
    ''' Override that installs a new lookup view model holding a new, empty lookup model, replacing
    ''' whatever LKViewModel held before. The getters' lookup fallback then reads from that empty
    ''' model.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim LKVM As New LKRequestConnectionRemissionEvidenceViewModel
        LKVM.LKRequestConnectionRemissionEvidenceModel = New LKRequestConnectionRemissionEvidenceModel
        Me.LKViewModel = LKVM
    End Sub

#End Region
#Region "One to One LK Lists"
    ''' <summary>
    ''' Own lookup list, returned only for rows without a parent collection; rows with a collection
    ''' read the collection's list instead.
    ''' </summary>
    Private m_RequestConnectionLK As List(Of LKRequestConnectionViewModel)
    Public Property RequestConnectionLK As List(Of LKRequestConnectionViewModel)
        Get
            ' Rows with a collection read its list. This matches GetItemAsync, which loads lookups
            ' only for rows that have no collection.
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.RequestConnectionLK
            Else
                Return Me.m_RequestConnectionLK
            End If
        End Get
        Set(value As List(Of LKRequestConnectionViewModel))
            ' The setter always writes the private field, so on a row with a collection an
            ' assigned list is stored but the getter keeps returning the collection's list. The
            ' change is reported under the name "RequestConnection".
            If Me.ChangePropertyValue(Me.m_RequestConnectionLK, value, "") Then
                Me.RaisePropertyChanged("RequestConnection")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableRequestConnectionLK As List(Of LKRequestConnectionViewModel)
        Get
            ' A list from GetAvailableLK takes priority. When it yields Nothing, the full lookup
            ' list is narrowed by FilterLookup under the name "RequestConnection", and with no
            ' lookup list at all the result is Nothing.
            Dim ReturnList As IEnumerable(Of LKRequestConnectionViewModel) = GetAvailableLK(Of LKRequestConnectionViewModel)()
            If ReturnList IsNot Nothing Then
                ' ToList copies the sequence into a new List, so each read hands out a fresh list.
                Return ReturnList.ToList
            ElseIf Me.RequestConnectionLK IsNot Nothing Then
                Return Me.FilterLookup("RequestConnection", Me.RequestConnectionLK)
            Else
                Return Nothing
            End If
        End Get
    End Property


    ''' <summary>
    ''' Cached lookup entry matching the current RequestConnectionID; the RequestConnectionID setter
    ''' resets it to Nothing.
    ''' </summary>
    Private m_RequestConnectionID_RequestConnectionLK As LKRequestConnectionViewModel
    Public Property RequestConnectionID_RequestConnectionLK As LKRequestConnectionViewModel
        Get
            ' Resolved lazily: the search runs only while the cache is empty and a lookup list
            ' exists. If the lookups are not loaded yet, Nothing is returned and nothing is
            ' cached, so a read after LoadLookupsAsync still finds the entry.
            If Me.m_RequestConnectionID_RequestConnectionLK Is Nothing Then
                If Me.RequestConnectionLK IsNot Nothing Then
                    ' Matches on ID. Example: with RequestConnectionID X and a list whose second
                    ' entry has ID X, the first read stores that entry and later reads return it
                    ' directly. If no entry has ID X, FirstOrDefault gives Nothing and the search
                    ' is repeated on every read.
                    Me.m_RequestConnectionID_RequestConnectionLK = Me.RequestConnectionLK.FirstOrDefault(Function(lkItem As LKRequestConnectionViewModel) Me.RequestConnectionID.Equals(lkItem.ID))
                End If
            End If
            Return Me.m_RequestConnectionID_RequestConnectionLK
        End Get
        Set(value As LKRequestConnectionViewModel)
            ' Selecting an entry writes its ID straight into the item model; selecting Nothing
            ' writes Nothing to that field.
            If value IsNot Nothing Then
                ItemModel.RequestConnectionID = value.ID
            Else
                ItemModel.RequestConnectionID = Nothing
            End If
        End Set
    End Property

#End Region
#Region "One to One LK Columns"

    ''' <summary>
    ''' Read-only projections of the resolved request-connection entry. Each reads through
    ''' RequestConnectionID_RequestConnectionLK with ?., so an ID that matches no entry gives
    ''' Nothing for string and nullable columns. Design mode returns placeholder text naming the
    ''' column.
    ''' </summary>
    <VSEditor("tblRequestConnection", "RequestConnectionStatus", MaxLength:=1)>
    Public ReadOnly Property RequestConnectionID_RequestConnectionStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RequestConnectionStatus Value)"
            Else
                Return Me.RequestConnectionID_RequestConnectionLK?.RequestConnectionStatus
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_RequestConnectionStatus_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The user-override key carries the RequestConnectionID_ prefix, while the language
            ' key is the bare column name, so the language entry is found by the column name
            ' alone.
            If Not Me.UserGetLabelDsc("RequestConnectionID_RequestConnectionStatus", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("RequestConnectionStatus", "Request Connection Status")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_RequestConnectionStatus_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_RequestConnectionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' An unresolved entry (Nothing) and an empty status both hide this
                            ' column in read-only mode.
                            If Me.RequestConnectionID_RequestConnectionStatus = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid, so an unresolved entry stays distinguishable from a real value: ?. yields
    ''' Nothing here rather than a default Guid.
    ''' </summary>
    <VSEditor("tblRequestConnection", "PupilID")>
    Public ReadOnly Property RequestConnectionID_PupilID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.RequestConnectionID_RequestConnectionLK?.PupilID
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_PupilID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_PupilID", LabelDsc) Then
                ' Same prefix split as the other projected labels: the override is keyed with the
                ' RequestConnectionID_ prefix, the language text by column name.
                LabelDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_PupilID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Is Nothing on a nullable tests for a missing value, so only an
                            ' unresolved entry or a missing pupil ID hides the column in read-only
                            ' mode.
                            If Me.RequestConnectionID_PupilID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "ContactID")>
    Public ReadOnly Property RequestConnectionID_ContactID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A nullable Guid read from the resolved entry; Nothing when the connection ID
                ' matches no lookup entry.
                Return Me.RequestConnectionID_RequestConnectionLK?.ContactID
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_ContactID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_ContactID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_ContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Hidden in read-only mode only when no contact value is available;
                            ' every other view mode shows it.
                            If Me.RequestConnectionID_ContactID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "SchoolID")>
    Public ReadOnly Property RequestConnectionID_SchoolID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Same nullable projection as the contact and pupil columns, read from the cached
                ' lookup entry.
                Return Me.RequestConnectionID_RequestConnectionLK?.SchoolID
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_SchoolID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_SchoolID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_SchoolID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' A missing school value hides the column in read-only mode, and only
                            ' there.
                            If Me.RequestConnectionID_SchoolID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "TeacherID")>
    Public ReadOnly Property RequestConnectionID_TeacherID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reads the teacher value from the resolved entry; it changes only after the cache
                ' is reset by a new RequestConnectionID.
                Return Me.RequestConnectionID_RequestConnectionLK?.TeacherID
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_TeacherID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_TeacherID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_TeacherID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Read-only screens drop the column when no teacher value is
                            ' available.
                            If Me.RequestConnectionID_TeacherID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Long text column; the large MaxLength is editor metadata, since this projection has no
    ''' setter.
    ''' </summary>
    <VSEditor("tblRequestConnection", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property RequestConnectionID_DietaryNeeds As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DietaryNeeds Value)"
            Else
                ' Nothing when no entry is resolved or the entry has no dietary text.
                Return Me.RequestConnectionID_RequestConnectionLK?.DietaryNeeds
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_DietaryNeeds_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_DietaryNeeds", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_DietaryNeeds_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Blank or missing dietary text hides the column in read-only mode.
                            If Me.RequestConnectionID_DietaryNeeds = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "SpecialAccess", MaxLength:=10000)>
    Public ReadOnly Property RequestConnectionID_SpecialAccess As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SpecialAccess Value)"
            Else
                ' Text from the resolved entry; as a projection it cannot be edited through this
                ' view model.
                Return Me.RequestConnectionID_RequestConnectionLK?.SpecialAccess
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_SpecialAccess_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_SpecialAccess", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SpecialAccess", "Special Access")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_SpecialAccess_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_SpecialAccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' String comparison with "" covers Nothing too, so the column
                            ' disappears in read-only mode whenever there is no text.
                            If Me.RequestConnectionID_SpecialAccess = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property RequestConnectionID_MedicalNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MedicalNotes Value)"
            Else
                ' Medical text read from the same cached entry as the other projections.
                Return Me.RequestConnectionID_RequestConnectionLK?.MedicalNotes
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_MedicalNotes_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_MedicalNotes", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_MedicalNotes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Empty or missing notes hide the column only in read-only mode.
                            If Me.RequestConnectionID_MedicalNotes = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "FirstName", MaxLength:=30)>
    Public ReadOnly Property RequestConnectionID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                ' Design mode shows the column name as placeholder text; at run time the name
                ' comes from the resolved entry.
                Return Me.RequestConnectionID_RequestConnectionLK?.FirstName
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_FirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_FirstName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Unresolved entries and blank first names both hide the column in
                            ' read-only mode; in the other view modes it is shown even when empty.
                            If Me.RequestConnectionID_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "LastName", MaxLength:=30)>
    Public ReadOnly Property RequestConnectionID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                ' Last name from the resolved entry; Nothing while the lookups are not loaded or
                ' the ID matches nothing.
                Return Me.RequestConnectionID_RequestConnectionLK?.LastName
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_LastName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_LastName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Same read-only rule as the first name: Nothing or empty hides the
                            ' column.
                            If Me.RequestConnectionID_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "Email", MaxLength:=30)>
    Public ReadOnly Property RequestConnectionID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                ' Email text from the resolved entry; the MaxLength is metadata only here.
                Return Me.RequestConnectionID_RequestConnectionLK?.Email
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_Email_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_Email", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' No email text means no column in read-only mode.
                            If Me.RequestConnectionID_Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean projection; the design-time value and visibility differ from the text columns.
    ''' </summary>
    <VSEditor("tblRequestConnection", "SEND")>
    Public ReadOnly Property RequestConnectionID_SEND As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Return Nothing in a Boolean property gives False, so the designer preview shows
                ' an unchecked value.
                Return Nothing
            Else
                Return Me.RequestConnectionID_RequestConnectionLK?.SEND
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_SEND_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_SEND", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SEND", "SEND")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_SEND_Visible As Boolean
        Get
            ' Boolean columns have no read-only branch, because False is a value rather than an
            ' empty one; only user code can hide them.
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_SEND")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "LookedAfterChild")>
    Public ReadOnly Property RequestConnectionID_LookedAfterChild As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview value is False, the Boolean default.
                Return Nothing
            Else
                Return Me.RequestConnectionID_RequestConnectionLK?.LookedAfterChild
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_LookedAfterChild_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_LookedAfterChild", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_LookedAfterChild_Visible As Boolean
        Get
            ' Shown in every view mode unless user code decides otherwise, like the other Boolean
            ' projections.
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "SchoolYearOffset")>
    Public ReadOnly Property RequestConnectionID_SchoolYearOffset As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer preview shows the value 1.
                Return 1
            Else
                Return Me.RequestConnectionID_RequestConnectionLK?.SchoolYearOffset
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_SchoolYearOffset_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_SchoolYearOffset", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_SchoolYearOffset_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' = Nothing on an Integer compares with 0, so in read-only mode an
                            ' offset of 0 is hidden while 1 or -1 is shown.
                            If Me.RequestConnectionID_SchoolYearOffset = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text column with a MaxLength of one in the editor metadata.
    ''' </summary>
    <VSEditor("tblRequestConnection", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property RequestConnectionID_BeenInCare As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(BeenInCare Value)"
            Else
                Return Me.RequestConnectionID_RequestConnectionLK?.BeenInCare
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_BeenInCare_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_BeenInCare", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_BeenInCare_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Empty or Nothing hides the column in read-only mode.
                            If Me.RequestConnectionID_BeenInCare = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property RequestConnectionID_TimeInCare As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TimeInCare Value)"
            Else
                ' Text read from the resolved entry.
                Return Me.RequestConnectionID_RequestConnectionLK?.TimeInCare
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_TimeInCare_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_TimeInCare", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_TimeInCare_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Blank text hides the column only when the view is read-only.
                            If Me.RequestConnectionID_TimeInCare = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "YoungCarer")>
    Public ReadOnly Property RequestConnectionID_YoungCarer As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview shows False.
                Return Nothing
            Else
                Return Me.RequestConnectionID_RequestConnectionLK?.YoungCarer
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_YoungCarer_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_YoungCarer", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_YoungCarer_Visible As Boolean
        Get
            ' No read-only test for this Boolean; it is visible unless user code hides it.
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "EthnicGroup")>
    Public ReadOnly Property RequestConnectionID_EthnicGroup As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nullable Guid from the resolved entry; Nothing means either no entry or no
                ' value.
                Return Me.RequestConnectionID_RequestConnectionLK?.EthnicGroup
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_EthnicGroup_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_EthnicGroup", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_EthnicGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_EthnicGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' A missing value hides the column in read-only mode.
                            If Me.RequestConnectionID_EthnicGroup Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "DOB")>
    Public ReadOnly Property RequestConnectionID_DOB As Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed placeholder date, converted from text.
                Return CType("01-Jan-2000", DateTime)
            Else
                Return Me.RequestConnectionID_RequestConnectionLK?.DOB
            End If
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_DOB_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not Me.UserGetFormattedValue("RequestConnectionID_DOB", formattedValue) Then
                ' Unlike the other formatted properties, a missing date of birth leaves the text
                ' empty instead of formatting a default date.
                If Me.RequestConnectionID_DOB.HasValue Then
                    ' Same pattern as the other formatted dates: two-digit day, the UI culture's
                    ' short month name and a two-digit year.
                    formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.RequestConnectionID_DOB)
                Else
                    'do nothing
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_DOB_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_DOB", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_DOB_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Nullable date, so only a missing value hides the column in read-only
                            ' mode.
                            If Me.RequestConnectionID_DOB Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property RequestConnectionID_NationalityCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(NationalityCode Value)"
            Else
                ' Three-character code column per the editor metadata; read-only here.
                Return Me.RequestConnectionID_RequestConnectionLK?.NationalityCode
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_NationalityCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_NationalityCode", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_NationalityCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Empty or missing code hides the column in read-only mode.
                            If Me.RequestConnectionID_NationalityCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "Gender")>
    Public ReadOnly Property RequestConnectionID_Gender As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nullable Guid projection; Nothing when no entry is resolved.
                Return Me.RequestConnectionID_RequestConnectionLK?.Gender
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_Gender_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_Gender", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_Gender_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Hidden in read-only mode only when there is no value.
                            If Me.RequestConnectionID_Gender Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property RequestConnectionID_Pronouns As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Pronouns Value)"
            Else
                ' Text from the resolved entry.
                Return Me.RequestConnectionID_RequestConnectionLK?.Pronouns
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_Pronouns_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_Pronouns", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_Pronouns_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_Pronouns")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Nothing or empty text hides the column in read-only mode.
                            If Me.RequestConnectionID_Pronouns = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property RequestConnectionID_GenderSelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(GenderSelfIdentify Value)"
            Else
                ' Text from the resolved entry, like the other self-identify column.
                Return Me.RequestConnectionID_RequestConnectionLK?.GenderSelfIdentify
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_GenderSelfIdentify_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_GenderSelfIdentify", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_GenderSelfIdentify_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Same empty-text rule as the other string projections.
                            If Me.RequestConnectionID_GenderSelfIdentify = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property RequestConnectionID_EthnicitySelfIdentify As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EthnicitySelfIdentify Value)"
            Else
                ' Text from the resolved entry.
                Return Me.RequestConnectionID_RequestConnectionLK?.EthnicitySelfIdentify
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_EthnicitySelfIdentify_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_EthnicitySelfIdentify", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_EthnicitySelfIdentify_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_EthnicitySelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Read-only screens drop the column when the text is blank or missing.
                            If Me.RequestConnectionID_EthnicitySelfIdentify = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "RelationshipType")>
    Public ReadOnly Property RequestConnectionID_RelationshipType As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nullable Guid projection of the relationship column.
                Return Me.RequestConnectionID_RequestConnectionLK?.RelationshipType
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_RelationshipType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_RelationshipType", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("RelationshipType", "Relationship Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_RelationshipType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Only a missing value hides it in read-only mode.
                            If Me.RequestConnectionID_RelationshipType Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "RequestDateTime")>
    Public ReadOnly Property RequestConnectionID_RequestDateTime As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CType("01-Jan-2000", DateTime)
            Else
                ' Plain DateTime projection, unlike the nullable date of birth.
                Return Me.RequestConnectionID_RequestConnectionLK?.RequestDateTime
            End If
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_RequestDateTime_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not Me.UserGetFormattedValue("RequestConnectionID_RequestDateTime", formattedValue) Then
                ' Formats with no HasValue check, because the property is a plain DateTime rather
                ' than a nullable one.
                formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.RequestConnectionID_RequestDateTime)
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_RequestDateTime_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_RequestDateTime", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("RequestDateTime", "Request Date Time")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_RequestDateTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_RequestDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' = Nothing compares with DateTime.MinValue, hiding an unset request
                            ' time in read-only mode.
                            If Me.RequestConnectionID_RequestDateTime = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "HireRequired")>
    Public ReadOnly Property RequestConnectionID_HireRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer preview shows False.
                Return Nothing
            Else
                Return Me.RequestConnectionID_RequestConnectionLK?.HireRequired
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_HireRequired_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_HireRequired", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_HireRequired_Visible As Boolean
        Get
            ' Like the other Boolean projections, this has no read-only test.
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "ResourceGroup")>
    Public ReadOnly Property RequestConnectionID_ResourceGroup As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nullable Guid read from the resolved entry.
                Return Me.RequestConnectionID_RequestConnectionLK?.ResourceGroup
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_ResourceGroup_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_ResourceGroup", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_ResourceGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' A missing value hides the column in read-only mode.
                            If Me.RequestConnectionID_ResourceGroup Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "ResourceType")>
    Public ReadOnly Property RequestConnectionID_ResourceType As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nullable Guid read from the resolved entry.
                Return Me.RequestConnectionID_RequestConnectionLK?.ResourceType
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_ResourceType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_ResourceType", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_ResourceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_ResourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Only a missing value hides the column, and only in read-only mode.
                            If Me.RequestConnectionID_ResourceType Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "ActivityPlan")>
    Public ReadOnly Property RequestConnectionID_ActivityPlan As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nullable Guid read from the resolved entry.
                Return Me.RequestConnectionID_RequestConnectionLK?.ActivityPlan
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_ActivityPlan_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_ActivityPlan", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_ActivityPlan_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Hidden in read-only mode when there is no value.
                            If Me.RequestConnectionID_ActivityPlan Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblRequestConnection", "HireRemission")>
    Public ReadOnly Property RequestConnectionID_HireRemission As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nullable Guid read from the resolved entry, the last projected column.
                Return Me.RequestConnectionID_RequestConnectionLK?.HireRemission
            End If
        End Get
    End Property
    Public ReadOnly Property RequestConnectionID_HireRemission_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("RequestConnectionID_HireRemission", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("HireRemission", "Hire Remission")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_HireRemission_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RequestConnectionID_HireRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Read-only mode hides the column when no value is present.
                            If Me.RequestConnectionID_HireRemission Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "LookupViewModels Assignments"

#End Region
#Region "Data Operations"
    ''' <summary>
    ''' Loads the row only when no model is present, by its own key and with no dependants. A row
    ''' that already has a model gets a new reply without any server call.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            Return Await Me.GetItemAsync(0)
        Else
            Return New ServerReplyContext
        End If
    End Function


    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Reloads by this row's own key, which the getter reads from the current model or, failing
        ' that, from the lookup row.
        Return Await Me.GetItemAsync(Me.RequestConnectionRemissionEvidence, IncludeDependantsMask)

    End Function


    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stored before any loading, so the hooks and later loads see the requested dependant
        ' mask.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When the base reports that no update is required, the call ends with a new reply and the
        ' current model is kept.
        If Await Me.UpdateRequiredAsync() = False Then
            Return New ServerReplyContext
        End If

        If Me.ParentCollection Is Nothing Then
            'if this ViewMode is not linked to a Collection then we need to make sure
            'the Lookups are loaded
            'This is done here
            If Me.LookupsLoaded = False Then
                ' The flag takes the result of LoadLookupsAsync, which returns True whenever it
                ' completes, so this row does not fetch its lookups again.
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If
        End If

        ' Hook that runs after the lookups are ready and before the row is fetched.
        Me.BeforeGetItem()

        ' A new proxy is created for each call; every proxy in this class is built from UseMaster
        ' with False as the second argument.
        Dim RequestConnectionRemissionEvidenceServerReply = Await New RequestConnectionRemissionEvidenceProxy(Me.UseMaster, False).GetRequestConnectionRemissionEvidenceModelAsync(ID)

        If RequestConnectionRemissionEvidenceServerReply.Success Then

            ' A successful call with no model means the key was not found. The reply is turned
            ' into a failure with an error naming the ID, and the current ItemModel is left as it
            ' was.
            If RequestConnectionRemissionEvidenceServerReply.Model Is Nothing Then
                RequestConnectionRemissionEvidenceServerReply.ResultInformation = ""
                RequestConnectionRemissionEvidenceServerReply.Success = False
                RequestConnectionRemissionEvidenceServerReply.ErrorContext = New ErrorContext($"RequestConnectionRemissionEvidence with ID {ID} not found", "", "")
                Return RequestConnectionRemissionEvidenceServerReply.ToServerReplyContext
            Else
                ' The new model is in place before the linked-table load and AfterGetItemAsync
                ' run.
                Me.ItemModel = RequestConnectionRemissionEvidenceServerReply.Model

                'get Linked to single column LK values
                Dim LoadLinkedDataReply = Await Me.LoadLinkedTablesAsync()
                Dim AfterGetItemReply = Await Me.AfterGetItemAsync()
                ' Cleared last, so changes made while loading linked data or in AfterGetItemAsync
                ' do not leave a freshly loaded row flagged as modified.
                Me.Modified = False
            End If
        End If
        ' A failed proxy reply reaches this line unchanged, with ItemModel untouched.
        Return RequestConnectionRemissionEvidenceServerReply.ToServerReplyContext
    End Function


    ''' <summary>
    ''' Load Linked Lookups
    ''' 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Returns a completed new reply; nothing is fetched here.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)


        ' Called from GetItemAsync. The one-to-one lookup comes from RequestConnectionLK, so this
        ' override loads nothing more and returns a completed new reply.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function


    ''' <summary>
    ''' Save pipeline: before-update user code, the proxy update of ItemModel, after-update user
    ''' code, then clearing Modified and sending the sync change. Each step runs only if the
    ''' previous reply succeeded. The reply returned is from the first failing step, or from the
    ''' after-update hook when all of them succeed.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' A failing before-update hook stops the save before anything is sent to the server.
        Dim ServerReply = Await Me.BeforeUpdateUserCodeAsync

        If ServerReply.Success Then
            'ViewModel usually contains  LK Lists and these need action on Save
            Dim RequestConnectionRemissionEvidenceProxy As New RequestConnectionRemissionEvidenceProxy(Me.UseMaster, False)
            'methods for all serverreplies to ensure success
            ServerReply = Await RequestConnectionRemissionEvidenceProxy.UpdateRequestConnectionRemissionEvidenceModelAsync(Me.ItemModel)
            ' The server update must succeed before AfterUpdateUserCodeAsync runs.
            If ServerReply.Success Then
                ServerReply = Await Me.AfterUpdateUserCodeAsync
                If ServerReply.Success Then
                    ' Cleared only after both the update and the after-update hook succeed, so a
                    ' failure leaves the row flagged for another save.
                    Me.Modified = False
                    'here we update LK lists on the ViewMode
                    'save the data will be called in the OBs
                    Await Me.UpdateLKDataAsync(RequestConnectionRemissionEvidenceProxy)
                End If
            End If
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Chooses between a sync update and a sync delete from the item model's state flags; a model
    ''' that is neither added, modified nor deleted sends nothing. ItemModel must be set, since both
    ''' flags are read from it.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(RequestConnectionRemissionEvidenceProxy As RequestConnectionRemissionEvidenceProxy) As Task
        If Me.ItemModel.WasAddedOrModified Then
            ' The sync update receives a new model built from the current property values, holding
            ' just these seven fields, rather than ItemModel itself.
            Await RequestConnectionRemissionEvidenceProxy.UpdateRequestConnectionRemissionEvidenceToSyncAsync(True, New RequestConnectionRemissionEvidenceModel With {
                                                                                         .RequestConnectionRemissionEvidence = Me.RequestConnectionRemissionEvidence,
                                                                                         .RequestConnectionID = Me.RequestConnectionID,
                                                                                         .RemissionEvidenceDsc = Me.RemissionEvidenceDsc,
                                                                                         .MediaType = Me.MediaType,
                                                                                         .FileExtension = Me.FileExtension,
                                                                                         .LinkURL = Me.LinkURL,
                                                                                         .DateEvidenceProvided = Me.DateEvidenceProvided
                    })
        Else
            If Me.ItemModel.WasDeleted Then
                ' A deleted row is synced by its key alone.
                Await RequestConnectionRemissionEvidenceProxy.DeleteRequestConnectionRemissionEvidenceToSyncAsync(True, Me.RequestConnectionRemissionEvidence)
            End If
        End If
    End Function

    ''' <summary>
    ''' Fetches the request-connection lookup once per row, wraps each entry in a lookup view model
    ''' and stores the list. LoadLookupsCompletedAsync runs on every call, even when the lookups
    ''' were already loaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Me.LookupsLoaded = False Then

            'set this before actual load since called code my check this
            Me.LookupsLoaded = True

            ' ConfigureAwait(False) means the rest of the method, including the change
            ' notifications, may continue on a thread other than the caller's.
            Dim RequestConnectionLKServerReply As ServerLKModelListReplyContext(Of LKRequestConnectionModel) = Await New RequestConnectionProxy(Me.UseMaster, False).RequestConnectionLookupAsync("").ConfigureAwait(False)
            Dim LKList As New List(Of LKRequestConnectionViewModel)
            ' On failure an empty list is stored rather than Nothing, so later reads see a list
            ' with no entries.
            If RequestConnectionLKServerReply.Success = True Then
                For Each itm As LKRequestConnectionModel In RequestConnectionLKServerReply.ModelList
                    ' Each server model gets its own lookup view model, and the server's order is
                    ' kept.
                    LKList.Add(New LKRequestConnectionViewModel With {.LKRequestConnectionModel = itm})
                Next
                ' Assigned through the property, so ChangePropertyValue can report the change.
                Me.RequestConnectionLK = LKList
            Else
                Me.RequestConnectionLK = New List(Of LKRequestConnectionViewModel)
            End If

            ' Raised so that bindings on the available list read it again now that the lookup list
            ' is filled.
            Me.RaisePropertyChanged("AvailableRequestConnectionLK")
            Me.RaisePropertyChanged("RequestConnectionID_DisplayName")

        End If


        'if all goes well...
        Await Me.LoadLookupsCompletedAsync()
        ' True is returned whether or not the fetch succeeded; GetItemAsync stores it as
        ' LookupsLoaded.
        Return True

    End Function

#End Region

End Class
