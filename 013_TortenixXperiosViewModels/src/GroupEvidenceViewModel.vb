' Wraps one group evidence record for data binding. Each column has a value property plus
' companion _Label, _Visible and _ToolTip properties, and the date and status also have _Formatted
' properties. Getters read the bound ItemModel first, then fall back to the lookup view model by
' column name. Setters write only to ItemModel and then raise change notifications and set the
' dirty flags on the model, on this view model and, when attached, on the parent collection. The
' GroupMemberID_* properties are read-only and come from a group member lookup. Each companion
' property asks a User* hook first and uses built-in defaults only when that hook gives no answer.
#Region " Paragon Auto-Generated - Do Not Modify "
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class GroupEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' The ParentCollection property exposes the parent view model collection object.
    ''' <br/>This is the same as ParentListCollection but cast to a derived class.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As GroupEvidenceViewModelCollection
        Get
            ' CType fails with an InvalidCastException if the base collection is of another type,
            ' and passes Nothing through unchanged, so a view model built without a parent returns
            ' Nothing here.
            Return CType(ParentListCollection, GroupEvidenceViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' The ItemModel property exposes the originating data model for this view model.
    ''' </summary>
    Public Shadows Property ItemModel As GroupEvidenceModel
        Get
            ' Same cast pattern as ParentCollection: the single store is ItemModelBase, and this
            ' property only gives it the concrete model type.
            Return CType(ItemModelBase, GroupEvidenceModel)
        End Get
        Set(value As GroupEvidenceModel)
            ' Writing here replaces the base store directly. It raises no change notifications and
            ' sets no modified flags, unlike the column setters below.
            ItemModelBase = value
        End Set
    End Property

    Public ReadOnly Property DateEvidenceProvided_Formatted As String
        Get
            ' D is filled ByRef by the user hook. It is used only when the hook returns True, so a
            ' custom format always wins over the default pattern.
            Dim D As String = ""
            If Not UserGetFormattedValue("DateEvidenceProvided", D) Then
                ' The default pattern is a two-digit day, the abbreviated month name and a
                ' two-digit year, separated by hyphens. The month name comes from the current UI
                ' culture, so the same date can render differently per user language.
                D = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateEvidenceProvided)
            End If
            Return D
        End Get
    End Property

    ''' <summary>
    ''' The DateEvidenceProvided property exposes the value of the mapped view model data from the underlying data model.
    ''' </summary>
    <VSEditor("tblGroupEvidence", "DateEvidenceProvided")>
    Public Property DateEvidenceProvided As Date
        Get
            ' The order of checks fixes the precedence for every column getter: designer
            ' placeholder, then the live model, then the lookup row, then the type default.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DateEvidenceProvided
            ElseIf LKGroupEvidenceViewModel IsNot Nothing Then
                ' The lookup is reached only when no ItemModel is bound. Values are pulled by
                ' column name, so the string must match the lookup's column exactly.
                Return LKGroupEvidenceViewModel.GetValue(Of Date)("DateEvidenceProvided")
            Else
                ' For a Date, Nothing yields the default Date value, and the read-only visibility
                ' check below treats that value as empty.
                Return Nothing
            End If
        End Get
        Set(value As Date)
            ' Without a bound ItemModel the assignment is silently dropped. Lookup-backed
            ' instances are therefore read-only through these setters.
            If ItemModel IsNot Nothing Then
                ' The previous value is captured before ChangePropertyValue runs, so
                ' PropertyModified receives the value from before the change.
                Dim oldValue As Date = ItemModel.DateEvidenceProvided
                ' The boolean result only decides whether bindings are notified. The _Formatted
                ' notification is raised too, because that text is derived from this value and
                ' would otherwise show stale text.
                If ChangePropertyValue(ItemModel.DateEvidenceProvided, value, "DateEvidenceProvided") Then
                    RaisePropertyChanged("DateEvidenceProvided")
                    RaisePropertyChanged("DateEvidenceProvided_Formatted")
                End If
                ' The dirty-marking steps run even when ChangePropertyValue reports no change, so
                ' assigning the same value still flags the record as modified.
                ItemModel.MarkAsModified()
                ' Only attached items flag the collection as modified, which matches the
                ' constructor adding only attached items to the collection's VmList.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("DateEvidenceProvided", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DateEvidenceProvided_Label As String
        Get
            Dim tStr As String = ""
            ' The label comes from the user hook when it returns True. Otherwise it is a language
            ' string keyed by the column name, with the English text as fallback.
            If Not UserGetLabelDsc("DateEvidenceProvided", tStr) Then tStr = XperiosLanguage.GetLanguageString("DateEvidenceProvided", "Date Evidence Provided")
            Return tStr
        End Get
    End Property
    Public ReadOnly Property DateEvidenceProvided_Visible As Boolean
        Get
            ' Select Case has no Case Else, so any other value returned by the hook leaves the
            ' getter without an explicit Return, and VB then returns False.
            Select Case UserCodeCheckVisibility("DateEvidenceProvided")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The empty-field rule applies only in read-only mode. In edit mode an unset
                    ' date stays visible so it can be filled in.
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        'Hide any empty fields if read only.
                        If DateEvidenceProvided = Nothing Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    Public ReadOnly Property DateEvidenceProvided_ToolTip As String
        Get
            ' An empty string from UserDefinedToolTip means no override. The fallback key is the
            ' column name with a _ToolTip suffix.
            Dim tStr As String = UserDefinedToolTip("DateEvidenceProvided")
            If tStr = "" Then tStr = XperiosLanguage.GetLanguageString("DateEvidenceProvided_ToolTip", "Enter Date Evidence Provided")
            Return tStr
        End Get
    End Property

    ''' <summary>
    ''' The FileExtension property exposes the value of the mapped view model data from the underlying data model.
    ''' </summary>
    <VSEditor("tblGroupEvidence", "FileExtension", MaxLength:=10)>
    Public Property FileExtension As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FileExtension Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.FileExtension
            ElseIf LKGroupEvidenceViewModel IsNot Nothing Then
                Return LKGroupEvidenceViewModel.GetValue(Of String)("FileExtension")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing to this string column is ignored entirely: the model keeps its
            ' value and no dirty flags are set. An empty string, by contrast, is written.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.FileExtension
                    ' Only the value property is notified here, because this column has no
                    ' _Formatted companion.
                    If ChangePropertyValue(ItemModel.FileExtension, value.ToString, "FileExtension") Then RaisePropertyChanged("FileExtension")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("FileExtension", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property FileExtension_Label As String
        Get
            Dim tStr As String = ""
            If Not UserGetLabelDsc("FileExtension", tStr) Then tStr = XperiosLanguage.GetLanguageString("FileExtension", "File Extension")
            Return tStr
        End Get
    End Property
    Public ReadOnly Property FileExtension_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FileExtension")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In VB, comparing a Nothing string with "" is True, so a missing extension
                    ' from either source is hidden in read-only mode.
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        'Hide any empty fields if read only.
                        If FileExtension = "" Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    Public ReadOnly Property FileExtension_ToolTip As String
        Get
            Dim tStr As String = UserDefinedToolTip("FileExtension")
            If tStr = "" Then tStr = XperiosLanguage.GetLanguageString("FileExtension_ToolTip", "Enter File Extension")
            Return tStr
        End Get
    End Property

    ''' <summary>
    ''' The GroupEvidence property exposes the value of the mapped view model data from the underlying data model.
    ''' </summary>
    <VSEditor("tblGroupEvidence", "GroupEvidence")>
    Public Property GroupEvidence As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GroupEvidence
            ElseIf LKGroupEvidenceViewModel IsNot Nothing Then
                ' The lookup is read with the column name "ID" rather than "GroupEvidence", so the
                ' lookup row's identifier supplies this value.
                Return LKGroupEvidenceViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.GroupEvidence
                If ChangePropertyValue(ItemModel.GroupEvidence, value, "GroupEvidence") Then RaisePropertyChanged("GroupEvidence")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("GroupEvidence", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GroupEvidence_Label As String
        Get
            Dim tStr As String = ""
            If Not UserGetLabelDsc("GroupEvidence", tStr) Then tStr = XperiosLanguage.GetLanguageString("GroupEvidence", "Group Evidence")
            Return tStr
        End Get
    End Property
    Public ReadOnly Property GroupEvidence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupEvidence")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No emptiness rule applies to this Guid, so under Notspecified it is shown in
                    ' every view mode.
                    If ViewMode = ViewModeEnum.ReadOnly Then
                    End If
                    Return True
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupEvidence_ToolTip As String
        Get
            Dim tStr As String = UserDefinedToolTip("GroupEvidence")
            If tStr = "" Then tStr = XperiosLanguage.GetLanguageString("GroupEvidence_ToolTip", "Enter Group Evidence")
            Return tStr
        End Get
    End Property

    ''' <summary>
    ''' The GroupEvidenceDsc property exposes the value of the mapped view model data from the underlying data model.
    ''' </summary>
    <VSEditor("tblGroupEvidence", "GroupEvidenceDsc", MaxLength:=255)>
    Public Property GroupEvidenceDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(GroupEvidenceDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GroupEvidenceDsc
            ElseIf LKGroupEvidenceViewModel IsNot Nothing Then
                Return LKGroupEvidenceViewModel.GetValue(Of String)("GroupEvidenceDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.GroupEvidenceDsc
                    If ChangePropertyValue(ItemModel.GroupEvidenceDsc, value.ToString, "GroupEvidenceDsc") Then RaisePropertyChanged("GroupEvidenceDsc")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("GroupEvidenceDsc", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property GroupEvidenceDsc_Label As String
        Get
            Dim tStr As String = ""
            ' The default label text matches GroupEvidence's, but the language key differs, so the
            ' two labels can be translated separately.
            If Not UserGetLabelDsc("GroupEvidenceDsc", tStr) Then tStr = XperiosLanguage.GetLanguageString("GroupEvidenceDsc", "Group Evidence")
            Return tStr
        End Get
    End Property
    Public ReadOnly Property GroupEvidenceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupEvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        'Hide any empty fields if read only.
                        If GroupEvidenceDsc = "" Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupEvidenceDsc_ToolTip As String
        Get
            Dim tStr As String = UserDefinedToolTip("GroupEvidenceDsc")
            If tStr = "" Then tStr = XperiosLanguage.GetLanguageString("GroupEvidenceDsc_ToolTip", "Enter Group Evidence")
            Return tStr
        End Get
    End Property

    ''' <summary>
    ''' The GroupMemberID property exposes the value of the mapped view model data from the underlying data model.
    ''' </summary>
    <VSEditor("tblGroupEvidence", "GroupMemberID")>
    Public Property GroupMemberID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.GroupMemberID
            ElseIf LKGroupEvidenceViewModel IsNot Nothing Then
                Return LKGroupEvidenceViewModel.GetValue(Of Guid)("GroupMemberID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.GroupMemberID
                ' On a real change, GroupMemberID_GroupMemberIDLK is notified as well, so anything
                ' bound to the related member lookup refreshes with the new key.
                If ChangePropertyValue(ItemModel.GroupMemberID, value, "GroupMemberID") Then
                    RaisePropertyChanged("GroupMemberID")
                    RaisePropertyChanged("GroupMemberID_GroupMemberIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("GroupMemberID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property GroupMemberID_Label As String
        Get
            Dim tStr As String = ""
            If Not UserGetLabelDsc("GroupMemberID", tStr) Then tStr = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            Return tStr
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                    End If
                    Return True
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ToolTip As String
        Get
            Dim tStr As String = UserDefinedToolTip("GroupMemberID")
            If tStr = "" Then tStr = XperiosLanguage.GetLanguageString("GroupMemberID_ToolTip", "Enter Group Member ID")
            Return tStr
        End Get
    End Property

    ''' <summary>
    ''' The LinkURL property exposes the value of the mapped view model data from the underlying data model.
    ''' </summary>
    <VSEditor("tblGroupEvidence", "LinkURL", MaxLength:=255)>
    Public Property LinkURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LinkURL Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LinkURL
            ElseIf LKGroupEvidenceViewModel IsNot Nothing Then
                Return LKGroupEvidenceViewModel.GetValue(Of String)("LinkURL")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' The same Nothing guard applies as for the other string columns: only a non-Nothing
            ' string reaches the model.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.LinkURL
                    If ChangePropertyValue(ItemModel.LinkURL, value.ToString, "LinkURL") Then RaisePropertyChanged("LinkURL")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("LinkURL", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property LinkURL_Label As String
        Get
            Dim tStr As String = ""
            If Not UserGetLabelDsc("LinkURL", tStr) Then tStr = XperiosLanguage.GetLanguageString("LinkURL", "Link URL")
            Return tStr
        End Get
    End Property
    Public ReadOnly Property LinkURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        'Hide any empty fields if read only.
                        If LinkURL = "" Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    Public ReadOnly Property LinkURL_ToolTip As String
        Get
            Dim tStr As String = UserDefinedToolTip("LinkURL")
            If tStr = "" Then tStr = XperiosLanguage.GetLanguageString("LinkURL_ToolTip", "Enter Link URL")
            Return tStr
        End Get
    End Property

    ''' <summary>
    ''' The MediaType property exposes the value of the mapped view model data from the underlying data model.
    ''' </summary>
    <VSEditor("tblGroupEvidence", "MediaType", MaxLength:=255)>
    Public Property MediaType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MediaType Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MediaType
            ElseIf LKGroupEvidenceViewModel IsNot Nothing Then
                Return LKGroupEvidenceViewModel.GetValue(Of String)("MediaType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' MediaType follows the shared string-column setter sequence: capture the old value,
            ' compare and notify, mark the model, flag the parent when attached, flag self, then
            ' report the old value.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.MediaType
                    If ChangePropertyValue(ItemModel.MediaType, value.ToString, "MediaType") Then RaisePropertyChanged("MediaType")
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("MediaType", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property MediaType_Label As String
        Get
            Dim tStr As String = ""
            If Not UserGetLabelDsc("MediaType", tStr) Then tStr = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            Return tStr
        End Get
    End Property
    Public ReadOnly Property MediaType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MediaType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In read-only mode a Nothing or empty media type hides the field, because VB
                    ' string equality treats the two alike.
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        'Hide any empty fields if read only.
                        If MediaType = "" Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    Public ReadOnly Property MediaType_ToolTip As String
        Get
            Dim tStr As String = UserDefinedToolTip("MediaType")
            If tStr = "" Then tStr = XperiosLanguage.GetLanguageString("MediaType_ToolTip", "Enter Media Type")
            Return tStr
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base lookup accessor with a cast to the concrete lookup type. It is Nothing
    ''' whenever the base LKViewModel is unset or of another type.
    ''' </summary>
    Public Shadows ReadOnly Property LKGroupEvidenceViewModel As LKGroupEvidenceViewModel
        Get
            ' Every getter fallback in this class goes through this cast, so a lookup of another
            ' type fails here with an InvalidCastException.
            Return CType(LKViewModel, LKGroupEvidenceViewModel)
        End Get
    End Property
    Private m_GroupMemberID_GroupMemberLK As LKGroupMemberViewModel
    Private m_URI As String


    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            ' A detached or parentless item has no root. Otherwise the root is resolved by
            ' delegating up through the parent collection.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' The parent collection may be Nothing, which the null-conditional on the next line allows.
    ''' However, Attach set to True also requires a parent, because the item is then added to that
    ''' parent's VmList.
    ''' </summary>
    Public Sub New(ParentCollection As GroupEvidenceViewModelCollection, Attach As Boolean, ItemModel As Tortenix.Xperios.Core.IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        ' ParentViewModel is taken from the collection, so every item shares its collection's
        ' parent.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Registration happens only for attached items. A detached instance exists outside the
        ' collection's list while still pointing at the collection.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        Me.ItemTypeDsc = "GroupEvidences"

        ' InitialiseViewModel runs only after parent, model, lookup and flags are assigned, so
        ' anything it reads already sees the final values.
        InitialiseViewModel()
    End Sub


    Protected Overrides Sub InitLookupViewModel()
        ' Builds a fresh lookup view model with its own empty lookup model, replacing whatever
        ' LKViewModel held before.
        Dim lk As New LKGroupEvidenceViewModel
        lk.LKGroupEvidenceModel = New LKGroupEvidenceModel
        ' Assigning the base LKViewModel is what makes the LKGroupEvidenceViewModel cast and the
        ' getter fallbacks see this instance.
        LKViewModel = lk
    End Sub

    <VSEditor("tblGroupMember", "GroupID")>
    Public ReadOnly Property GroupMemberID_GroupID As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The member lookup is read once into a local, so the null test and the GroupID
                ' read use the same instance.
                Dim lk As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
                If lk Is Nothing Then
                    ' With no member lookup, this Guid property returns the default Guid value
                    ' rather than raising an error.
                    Return Nothing
                Else
                    Return lk.GroupID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_GroupID_Label As String
        Get
            Dim tStr As String = ""
            If Not UserGetLabelDsc("GroupMemberID_GroupID", tStr) Then tStr = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            Return tStr
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.ReadOnly Then
                    End If
                    Return True
            End Select
        End Get
    End Property

    <VSEditor("tblGroupMember", "PupilID")>
    Public ReadOnly Property GroupMemberID_PupilID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional makes a missing lookup give an empty Nullable, which the
                ' visibility check below tests with HasValue.
                Return GroupMemberID_GroupMemberLK?.PupilID
            End If
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_PupilID_Label As String
        Get
            Dim tStr As String = ""
            If Not UserGetLabelDsc("GroupMemberID_PupilID", tStr) Then tStr = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return tStr
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In read-only mode the pupil field is hidden when the Nullable has no value,
                    ' whether because no lookup exists or because the lookup holds no pupil.
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        'Hide any empty fields if read only.
                        If Not GroupMemberID_PupilID.HasValue Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property


    <VSEditor("tblGroupMember", "Status", MaxLength:=1)>
    Public ReadOnly Property GroupMemberID_Status As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "A"
            Else
                ' Returns Nothing when the member lookup is missing, and the formatted and
                ' visibility properties below treat that as empty.
                Return GroupMemberID_GroupMemberLK?.Status
            End If
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Status_Formatted As String
        Get
            Dim D As String = ""
            ' A user-supplied format takes priority. The single-letter code mapping runs only when
            ' the hook returns False.
            If Not UserGetFormattedValue("GroupMemberID_Status", D) Then
                ' Each branch returns directly, so the mapped text never passes through D. For
                ' example, "Z" yields "Progressing", while Nothing yields "".
                If GroupMemberID_Status Is Nothing Then
                    Return ""
                ElseIf GroupMemberID_Status = "A" Then
                    Return "Active"
                ElseIf GroupMemberID_Status = "C" Then
                    Return "Cancelled Application"
                ElseIf GroupMemberID_Status = "D" Then
                    Return "Offer Declined"
                ElseIf GroupMemberID_Status = "E" Then
                    Return "Evaluating"
                ElseIf GroupMemberID_Status = "L" Then
                    Return "Considering"
                ElseIf GroupMemberID_Status = "M" Then
                    Return "Modification Requested"
                ElseIf GroupMemberID_Status = "O" Then
                    Return "Offered"
                ElseIf GroupMemberID_Status = "R" Then
                    Return "Requested Cancellation"
                ElseIf GroupMemberID_Status = "S" Then
                    Return "Submitted For Audition"
                ElseIf GroupMemberID_Status = "V" Then
                    Return "Validation Required"
                ElseIf GroupMemberID_Status = "W" Then
                    Return "Waiting List"
                ElseIf GroupMemberID_Status = "Z" Then
                    Return "Progressing"
                Else
                    ' Any code outside the mapped letters, including lowercase letters, yields an
                    ' empty string rather than the raw code.
                    Return ""
                End If
            End If
            ' This line is reached only when the user hook returned True, so D always holds the
            ' hook's text here.
            Return D
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Status_Label As String
        Get
            Dim tStr As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Status", tStr) Then tStr = XperiosLanguage.GetLanguageString("Status", "Status")
            Return tStr
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An unmapped code is not empty, so it stays visible here even though its
                    ' formatted text is blank.
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        'Hide any empty fields if read only.
                        If GroupMemberID_Status = "" Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Status_Active_Visible As Boolean
        Get
            ' The per-option visibility properties have no read-only rule: each one is shown
            ' unless the user hook returns Hide.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified defaults to shown. As with the other Select Case getters, an
                    ' unlisted hook result falls through to False.
                    Return True
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Status_Cancelled_Visible As Boolean
        Get
            ' This follows the Active option's pattern, with a distinct hook key so the option can
            ' be hidden on its own.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Status_OfferDeclined_Visible As Boolean
        Get
            ' The key follows the same GroupMemberID_Status_ naming as the other options, so a
            ' hook handling these keys can address each option by its suffix.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property

#Region " User Code "

#End Region 'REGION: " User Code "

End Class
#End Region   'REGION: " Paragon Auto-Generated - Do Not Modify "
