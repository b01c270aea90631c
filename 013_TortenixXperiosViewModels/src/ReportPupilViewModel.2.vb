' Builds the view model for one report-pupil item, ties it to its owning collection, and exposes
' lookup lists and read-only audition-applicant fields for binding. The constructor stores the
' collection, parent view model, model and flags, optionally adds the item to the collection's
' VmList, and only then calls InitialiseViewModel. The report-period and teacher lookup lists come
' from the parent collection when there is one, so items in one collection share them, and the
' Available variants narrow those lists for the current item. Each audition-applicant field is a
' group of properties: a value read through AuditionApplicant_AuditionApplicantLK, a caption,
' sometimes formatted text, and a visibility flag. Each group first asks a user hook
' (UserGetLabelDsc, UserGetFormattedValue or UserCodeCheckVisibility) and falls back to built-in
' defaults, while design mode returns fixed sample values.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ReportPupilViewModel

    ''' <summary>
    ''' All assignments come before InitialiseViewModel, so initialisation runs with ItemModelBase,
    ''' LKViewModel, Attached and ComplexViewModel already holding the caller's values. LKViewModel
    ''' and ComplexViewModel are optional and default to Nothing and False.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ReportPupilViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        MyBase.New()

        Me.ParentListCollection = ParentCollection
        ' The null-conditional lets a Nothing collection through: ParentViewModel then stays
        ' Nothing instead of throwing here.
        Me.ParentViewModel = ParentCollection?.ParentViewModel

        MyBase.ItemModelBase = ItemModel
        MyBase.LKViewModel = LKViewModel
        MyBase.Attached = Attach
        MyBase.ComplexViewModel = ComplexViewModel

        ' With Attach True the item adds itself to the VmList of the collection reached through
        ' Me.ParentCollection, before initialisation. With Attach False it is not added to any
        ' list.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ' Set before InitialiseViewModel so the type description is already in place while
        ' initialisation runs.
        ItemTypeDsc = "ReportPupils"

        Me.InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Builds the item's lookup view model around a fresh, empty LKReportPupilModel. Whenever this
    ''' runs, it replaces whatever LKViewModel held, including one passed to the constructor.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim NewLKReportPupilViewModel As New LKReportPupilViewModel With {.LKReportPupilModel = New LKReportPupilModel}
        Me.LKViewModel = NewLKReportPupilViewModel
    End Sub

#Region "Foreign Keys"

#Region "ReportPeriod"

    ''' <summary>
    ''' While a parent collection exists, the getter returns the collection's shared list, so every
    ''' item in that collection sees the same report periods. Only a standalone item uses its own
    ''' m_ReportPeriodLK.
    ''' </summary>
    Public Property ReportPeriodLK As List(Of LKReportPeriodViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ReportPeriodLK
            Else
                Return m_ReportPeriodLK
            End If
        End Get
        Set(value As List(Of LKReportPeriodViewModel))
            ' The setter writes only the local field. While a parent collection is present, the
            ' getter keeps returning the collection's list after a set. The notification is raised
            ' under the name "ReportPeriod", not "ReportPeriodLK", and only when
            ' ChangePropertyValue reports a change.
            If Me.ChangePropertyValue(m_ReportPeriodLK, value, "") Then
                RaisePropertyChanged("ReportPeriod")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each read builds a new list. A non-Nothing result from GetAvailableLK takes priority.
    ''' Otherwise the full ReportPeriodLK is filtered under the key "ReportPeriod", and the result
    ''' is Nothing when there is no list at all.
    ''' </summary>
    Public ReadOnly Property AvailableReportPeriodLK As List(Of LKReportPeriodViewModel)
        Get
            ' ToList copies the sequence GetAvailableLK returns, so callers get a list they can
            ' hold without it changing under them when the source is rebuilt.
            Dim AvailLK = Me.GetAvailableLK(Of LKReportPeriodViewModel)()
            If AvailLK IsNot Nothing Then
                Return AvailLK.ToList()
            ElseIf ReportPeriodLK IsNot Nothing Then
                ' FilterLookup receives the whole list, from the parent collection or local, and
                ' the key that matches the name raised by the ReportPeriodLK setter.
                Return Me.FilterLookup("ReportPeriod", ReportPeriodLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "Teacher"

    ''' <summary>
    ''' Same sharing rule as ReportPeriodLK: with a parent collection the collection's teacher list
    ''' is returned, otherwise the local m_TeacherLK.
    ''' </summary>
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.TeacherLK
            Else
                Return m_TeacherLK
            End If
        End Get
        Set(value As List(Of LKTeacherViewModel))
            ' As with report periods, only the local field changes, and "Teacher" is raised when
            ' ChangePropertyValue reports a change.
            If Me.ChangePropertyValue(m_TeacherLK, value, "") Then
                Me.RaisePropertyChanged("Teacher")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Priority order matches AvailableReportPeriodLK: GetAvailableLK's result, else TeacherLK
    ''' filtered under "Teacher", else Nothing. A new list is produced on each read.
    ''' </summary>
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            Dim AvailLK = Me.GetAvailableLK(Of LKTeacherViewModel)()
            If AvailLK IsNot Nothing Then
                Return AvailLK.ToList()
            ElseIf Me.TeacherLK IsNot Nothing Then
                Return Me.FilterLookup("Teacher", Me.TeacherLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#End Region

#Region "LK Fields"
    ''' <summary>
    ''' The attribute ties the property to table tblAuditionApplicant, column Audition. Every field
    ''' in this region carries the same table name with its own column.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Audition")>
    Public ReadOnly Property AuditionApplicant_Audition As Guid
        Get
            ' In design mode each value getter returns a fixed sample and skips the lookup, so
            ' designers can render the field without loaded data.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional yields no value when AuditionApplicant_AuditionApplicantLK is
            ' Nothing. The result is then converted to this property's non-nullable Guid type.
            Return Me.AuditionApplicant_AuditionApplicantLK?.Audition
        End Get
    End Property
    ''' <summary>
    ''' The label pattern repeats for every field here: a True return from UserGetLabelDsc means
    ''' RetVal already holds a custom caption. Otherwise the language lookup receives a key plus a
    ''' readable default caption.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Audition_Label As String
        Get
            Dim RetVal As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_Audition", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return RetVal
         End Get
    End Property
    ''' <summary>
    ''' Unlike the nullable fields below, Audition has no value check: when the user hook gives
    ''' NotSpecified it is visible in every view mode, because both inner branches return True.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Audition_Visible As Boolean
        Get
            ' UserCodeCheckVisibility lets custom code force Hide or Show per field key. Only
            ' NotSpecified falls through to the view-mode defaults, and any other enum value hides
            ' the field.
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' The explicit Create/Edit branch and the Case Else give the same result, so the
                ' view mode does not affect this field.
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Create, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid: a missing lookup record or an empty column gives Nothing rather than a
    ''' default Guid.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "PupilID")>
    Public ReadOnly Property AuditionApplicant_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.AuditionApplicant_AuditionApplicantLK?.PupilID
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_PupilID_Label As String
        Get
            Dim RetVal As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_PupilID", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return RetVal
         End Get
    End Property
    ''' <summary>
    ''' The visibility rule for the nullable Guid fields: in View mode the field is hidden while its
    ''' value is Nothing. In Create, Edit or any other mode it is shown, so users can still fill it
    ''' in.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_PupilID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' For example, a View-mode item whose lookup record is Nothing gets
                            ' Nothing here and so hides the Pupil ID field.
                            Return Me.AuditionApplicant_PupilID IsNot Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as PupilID: the value comes from the lookup record's Debtor, and is Nothing
    ''' when the record is absent.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Debtor")>
    Public ReadOnly Property AuditionApplicant_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.AuditionApplicant_AuditionApplicantLK?.Debtor
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Debtor_Label As String
        Get
            Dim RetVal As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_Debtor", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return RetVal
         End Get
    End Property
    ''' <summary>
    ''' In View mode, Debtor is hidden when AuditionApplicant_Debtor is Nothing. In other modes it
    ''' is shown unless the user hook says Hide.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Return Me.AuditionApplicant_Debtor IsNot Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Booker follows the nullable-Guid pattern: lookup value or Nothing, design-mode sample,
    ''' caption and View-mode hiding when empty.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Booker")>
    Public ReadOnly Property AuditionApplicant_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.AuditionApplicant_AuditionApplicantLK?.Booker
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Booker_Label As String
        Get
            Dim RetVal As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_Booker", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return RetVal
         End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Booker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Return Me.AuditionApplicant_Booker IsNot Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' InvoiceTransID follows the same nullable-Guid pattern, including hiding in View mode when
    ''' there is no value.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "InvoiceTransID")>
    Public ReadOnly Property AuditionApplicant_InvoiceTransID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.AuditionApplicant_AuditionApplicantLK?.InvoiceTransID
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_InvoiceTransID_Label As String
        Get
            Dim RetVal As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_InvoiceTransID", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return RetVal
         End Get
    End Property
    Public ReadOnly Property AuditionApplicant_InvoiceTransID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Return Me.AuditionApplicant_InvoiceTransID IsNot Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 on the attribute matches the single-letter codes that
    ''' AuditionApplicant_Status_Formatted translates.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Status", MaxLength:=1)>
    Public ReadOnly Property AuditionApplicant_Status As String
        Get
            ' The design-mode sample "A" is one of the recognised codes, so the designer shows
            ' "Active" in the formatted text.
            If Bootstrapper.IsDesignMode Then Return "A"
            Return Me.AuditionApplicant_AuditionApplicantLK?.Status
        End Get
    End Property
    ''' <summary>
    ''' A True return from UserGetFormattedValue returns the custom text at once. Otherwise the
    ''' single-letter code is mapped to fixed English text. For example, "G" gives "Transferred to
    ''' Group", and "E" gives "Transferred to Event".
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_Formatted As String
        Get
            Dim RetVal As String = ""
            If Me.UserGetFormattedValue("AuditionApplicant_Status", RetVal) Then Return RetVal
            ' Handles Nothing first, so a missing lookup record produces an empty string instead
            ' of reaching the code comparison.
            If Me.AuditionApplicant_Status Is Nothing Then
                RetVal = ""
            Else
                Select Case Me.AuditionApplicant_Status
                    Case "A"
                        RetVal = "Active"
                    Case "C"
                        RetVal = "Cancelled"
                    Case "E"
                        RetVal = "Transferred to Event"
                    Case "G"
                        RetVal = "Transferred to Group"
                    Case "I"
                        RetVal = "Invited"
                    Case "M"
                        RetVal = "Modification Requested"
                    Case "R"
                        RetVal = "RequestedCancellation"
                    Case "S"
                        RetVal = "Transferred to Study"
                    ' Any code outside the eight listed letters, including a lower-case one, gives
                    ' an empty string rather than the raw code.
                    Case Else
                        RetVal = ""
                End Select
            End If
            Return RetVal
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_Label As String
        Get
            Dim RetVal As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_Status", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return RetVal
         End Get
    End Property
    ''' <summary>
    ''' Same structure as the other Visible getters, except the View-mode test compares with "".
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' VB string comparison treats Nothing as equal to "", so in View mode
                            ' the status is hidden both when the lookup record is missing and when
                            ' the code is empty.
                            Return Me.AuditionApplicant_Status <> ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility for one status option, keyed "AuditionApplicant_Status_Active". Per-option flags
    ''' exist for the eight codes the formatter knows. They ignore view mode and value: they are
    ''' visible unless the user hook returns Hide or an unlisted enum value.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_Active_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    ' NotSpecified gives True directly here, with no view-mode branch, unlike the
                    ' field-level Visible properties.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Status_Cancelled_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The option key uses TransferEvent and corresponds to code "E" in the formatter, with the
    ''' same Hide/Show/default-visible rule.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_TransferEvent_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Status_TransferEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Corresponds to code "G". The same rule applies: only Hide or an unlisted enum value hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_TransferGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Status_TransferGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Corresponds to code "I", following the same per-option visibility rule.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_Invited_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Status_Invited")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Corresponds to code "M", following the same per-option visibility rule.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Corresponds to code "R", following the same per-option visibility rule.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Corresponds to code "S", following the same per-option visibility rule.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Status_TransferStudy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Status_TransferStudy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable DateTime: the lookup value passes through the null-conditional before being
    ''' converted to this type.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ApplicationDateTime")>
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime As DateTime
        Get
            ' The design-mode sample is a string that VB converts to DateTime, giving a fixed date
            ' for designers.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return Me.AuditionApplicant_AuditionApplicantLK?.ApplicationDateTime
        End Get
    End Property
    ''' <summary>
    ''' The default format uses the current thread's UI culture with pattern dd-MMM-yy. For example,
    ''' 1 January 2000 under an English UI culture formats as "01-Jan-00", so the time part and
    ''' century are dropped.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Formatted As String
        Get
            Dim RetVal As String = ""
            If Not Me.UserGetFormattedValue("AuditionApplicant_ApplicationDateTime", RetVal) Then
                ' CurrentUICulture is passed explicitly, so month abbreviations follow the UI
                ' language rather than CurrentCulture. The currency format for Bursary1Amt, by
                ' contrast, takes no culture argument.
                RetVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AuditionApplicant_ApplicationDateTime)
            End If
            Return RetVal
         End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Label As String
        Get
            Dim RetVal As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_ApplicationDateTime", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return RetVal
         End Get
    End Property
    ''' <summary>
    ''' Dates have no Nothing state here, so Date.MinValue serves as the empty marker for the
    ''' View-mode test.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' In View mode the date is hidden only when it equals Date.MinValue.
                            ' Any real date, even a very old one, keeps it visible.
                            Return Me.AuditionApplicant_ApplicationDateTime <> Date.MinValue
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 20 is declared on the attribute. The getter itself returns the lookup's value
    ''' without trimming or checking its length.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property AuditionApplicant_ApplicationRef As String
        Get
            ' The sample text lets designers see the caption and value layout without data.
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            Return Me.AuditionApplicant_AuditionApplicantLK?.ApplicationRef
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ApplicationRef_Label As String
        Get
            Dim RetVal As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_ApplicationRef", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return RetVal
         End Get
    End Property
    ''' <summary>
    ''' Same View-mode rule as Status: a Nothing or empty reference compares equal to "", so the
    ''' field is hidden.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_ApplicationRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' A whitespace-only reference does not equal "", so it still counts as
                            ' a value and stays visible.
                            Return Me.AuditionApplicant_ApplicationRef <> ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DiscountCodeID follows the nullable-Guid pattern, hidden in View mode while it is Nothing.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "DiscountCodeID")>
    Public ReadOnly Property AuditionApplicant_DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.AuditionApplicant_AuditionApplicantLK?.DiscountCodeID
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_DiscountCodeID_Label As String
        Get
            Dim RetVal As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_DiscountCodeID", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return RetVal
         End Get
    End Property
    Public ReadOnly Property AuditionApplicant_DiscountCodeID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Return Me.AuditionApplicant_DiscountCodeID IsNot Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bursary1 follows the nullable-Guid pattern: lookup value or Nothing, design sample, caption
    ''' and View-mode hiding when empty.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary1")>
    Public ReadOnly Property AuditionApplicant_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.AuditionApplicant_AuditionApplicantLK?.Bursary1
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary1_Label As String
        Get
            Dim RetVal As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_Bursary1", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return RetVal
         End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Return Me.AuditionApplicant_Bursary1 IsNot Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bursary2 mirrors Bursary1, with its own column, caption key and visibility key.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary2")>
    Public ReadOnly Property AuditionApplicant_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.AuditionApplicant_AuditionApplicantLK?.Bursary2
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary2_Label As String
        Get
            Dim RetVal As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_Bursary2", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return RetVal
         End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            Return Me.AuditionApplicant_Bursary2 IsNot Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Decimal, so the value read through the null-conditional is converted to
    ''' Decimal on return.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary1Amt")>
    Public ReadOnly Property AuditionApplicant_Bursary1Amt As Decimal
        Get
            ' The design-mode sample 1.0 gives the currency formatter a non-zero amount to
            ' display.
            If Bootstrapper.IsDesignMode Then Return 1.0
            Return Me.AuditionApplicant_AuditionApplicantLK?.Bursary1Amt
        End Get
    End Property
    ''' <summary>
    ''' Without a custom value from UserGetFormattedValue, the amount uses the "c" currency format.
    ''' For example, 1.0 under an en-US culture gives "$1.00".
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Formatted As String
        Get
            Dim RetVal As String = ""
            If Not Me.UserGetFormattedValue("AuditionApplicant_Bursary1Amt", RetVal) Then
                ' String.Format without a provider uses the thread's CurrentCulture, so the
                ' currency symbol and separators follow regional settings, not the UI language
                ' used for dates.
                RetVal = String.Format("{0:c}", Me.AuditionApplicant_Bursary1Amt)
            End If
            Return RetVal
         End Get
    End Property
    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Label As String
        Get
            Dim RetVal As String = ""
            If Not Me.UserGetLabelDsc("AuditionApplicant_Bursary1Amt", RetVal) Then
                RetVal = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return RetVal
         End Get
    End Property
    ''' <summary>
    ''' Amounts use zero as the empty marker: in View mode Bursary 1 Amt is hidden when the amount
    ''' is 0, and other modes show it.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' For example, 0.00 hides the field in View mode, while any non-zero
                            ' amount, negative ones included, keeps it visible.
                            Return Me.AuditionApplicant_Bursary1Amt <> 0
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
