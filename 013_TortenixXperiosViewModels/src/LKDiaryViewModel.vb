' Exposes one diary entry to a bound UI as read-only values, captions and show or hide flags, and
' loads that entry from the server on demand. EnsureItemLoadedAsync fetches an LKDiaryModel
' through DiaryProxy when none is held and stores it through the LKDiaryModel property, which
' keeps it in the base class's LKBaseModel slot. Every value property reads from that one shared
' slot. The _Label, _Formatted and _Visible properties first ask the base class's user hooks
' (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and only then fall back to
' built-in text or to a test on the matching value property. Nothing is cached, so each read
' reflects design mode and the currently held model at that moment.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks

''' <summary>
''' View model over one LKDiaryModel, which is held in the base class's LKBaseModel. Each field has
''' a value property, a _Label, a _Visible and, for coded, money, Single and date fields, a
''' _Formatted. In design mode, or before a model is set, every value property returns a fixed
''' sample instead of reading the model. Those samples are non-empty, non-zero or have a value, so
''' every field shows under default visibility.
''' </summary>
Public Class LKDiaryViewModel
    Inherits LKBaseViewModel
    Implements ILKDiaryViewModel

    ''' <summary>
    ''' Parameterless constructor that only runs the base constructor. No model is attached here.
    ''' Until LKDiaryModel is set or EnsureItemLoadedAsync succeeds, each value property takes its
    ''' no-model branch and returns a sample, and ID returns its fixed parsed GUID.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Typed face of the single model slot shared with the base class. Both accessors go through
    ''' LKBaseModel, so a model stored straight into LKBaseModel is read back here too. That route
    ''' does not pass through this setter, so it raises no LKDiaryModel notice from here.
    ''' </summary>
    Public Property LKDiaryModel As LKDiaryModel Implements ILKDiaryViewModel.LKDiaryModel
        Get
            ' LKBaseModel is converted to LKDiaryModel on every read, so only an LKDiaryModel or
            ' Nothing may be stored there.
            Return Me.LKBaseModel
        End Get
        Set
            ' The model is stored before the notice is raised, so a PropertyChanged handler that
            ' reads LKDiaryModel or any field property already sees the new entry. Assigning
            ' Nothing sends every value property back to its sample branch on the next read.
            Me.LKBaseModel = Value
            ' Only the LKDiaryModel name is raised here. Bindings on the field properties get
            ' whatever notice LKBaseModel's setter gives.
            RaisePropertyChanged(NameOf(LKDiaryModel))
        End Set
    End Property

    ''' <summary>
    ''' Overrides the base ID, so code that holds this object as LKBaseViewModel still gets the
    ''' diary entry's key from the model. It gets the fixed parsed GUID when there is no model or in
    ''' design mode.
    ''' </summary>
    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' With no model, the ID is the zero GUID, the same value as in design mode.
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                ' Guid.Parse runs on every read of this branch. The text is a constant, so each
                ' read gives the same Guid.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' ID is a plain Guid rather than Guid?, so a loaded model yields some key here and
                ' there is no empty case to turn into Nothing.
                Return Me.LKDiaryModel.ID
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption for the entry's key. It is looked up under "DiaryID", not "ID", so a label rule or
    ''' translation meant for the ID property must use the key "DiaryID".
    ''' </summary>
    Public ReadOnly Property DiaryID_Label As String
        Get
            ' strValue starts empty. When UserGetLabelDsc returns True, the caption is strValue as
            ' it stands after that call. A True result that leaves it empty therefore gives a
            ' blank caption, not the translated fallback. The same holds for every _Label property
            ' in this class.
            Dim strValue As String = ""
            ' Label pattern. A label supplied by UserGetLabelDsc wins. Only when it reports none
            ' is the translated string looked up, using the property name as the key and the
            ' English text as the default.
            If Not UserGetLabelDsc("DiaryID", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the key field, also under the key "DiaryID". It never reads ID, so whether a
    ''' model is loaded has no effect and only the rule result decides.
    ''' </summary>
    Public ReadOnly Property DiaryID_Visible As Boolean
        Get
            ' Visibility pattern. An explicit Hide or Show from UserCodeCheckVisibility always
            ' wins. Notspecified falls back to a per-field default, and any other enum value hides
            ' the field.
            Select Case Me.UserCodeCheckVisibility("DiaryID")
                ' A Hide rule wins even for a loaded entry that has a key, so rules can take the
                ' ID off screen regardless of the data.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' For this key the default is to show, whatever the value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Owner is a plain Guid like ID, so it has no empty state. Owner_Visible accordingly shows it
    ''' by default without testing the value.
    ''' </summary>
    Public ReadOnly Property Owner As System.Guid Implements ILKDiaryViewModel.Owner
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The model's owner is returned unchanged, with no substitution, so a loaded entry
                ' reports whatever Guid its model holds.
                Return Me.LKDiaryModel.Owner
            End If
        End Get
    End Property

    ''' <summary>
    ''' The key and the English default are both "Owner", so without a label rule or a translation
    ''' the caption reads Owner.
    ''' </summary>
    Public ReadOnly Property Owner_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Owner", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("Owner", "Owner")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Like DiaryID_Visible, the Notspecified branch does not consult Owner. The field shows for
    ''' any entry unless a rule returns Hide or an enum value outside the three named cases.
    ''' </summary>
    Public ReadOnly Property Owner_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Owner")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Subject text straight from the model. A Nothing from the model is passed through unchanged.
    ''' In this class only Subject_Visible's = "" test treats it the same as an empty string.
    ''' </summary>
    Public ReadOnly Property Subject As String Implements ILKDiaryViewModel.Subject
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return "(Subject Value)"
            Else
                Return Me.LKDiaryModel.Subject
            End If
        End Get
    End Property

    ''' <summary>
    ''' Looked up under "Subject" with the default "Subject". SubjectDsc_Label uses a different key,
    ''' so a translation entry for one caption does not change the other.
    ''' </summary>
    Public ReadOnly Property Subject_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Subject", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Worked example with no rule: a loaded subject of "Maths" fails the = "" test and shows, and
    ''' a subject of Nothing is hidden. With a Show rule, the field appears even when the subject is
    ''' empty.
    ''' </summary>
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Visual Basic, = "" also matches Nothing, so both a null and an empty
                    ' subject are hidden under Notspecified. A subject of only spaces still shows.
                    If Me.Subject = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Location text is read from the model afresh on each access, with nothing cached.
    ''' Location_Visible therefore reflects the model as it stands at the moment the flag is read.
    ''' </summary>
    Public ReadOnly Property Location As String Implements ILKDiaryViewModel.Location
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return "(Location Value)"
            Else
                Return Me.LKDiaryModel.Location
            End If
        End Get
    End Property

    Public ReadOnly Property Location_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Location", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("Location", "Location")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' The default test looks only at Location, so Location and SubLocation are hidden or shown
    ''' independently. An entry can show a sub-location while its location is hidden.
    ''' </summary>
    Public ReadOnly Property Location_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Location")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.Location = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second-level location text, passed through unchanged, including Nothing.
    ''' </summary>
    Public ReadOnly Property SubLocation As String Implements ILKDiaryViewModel.SubLocation
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return "(SubLocation Value)"
            Else
                Return Me.LKDiaryModel.SubLocation
            End If
        End Get
    End Property

    Public ReadOnly Property SubLocation_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("SubLocation", strValue) Then
                ' The English default puts a space into "Sub Location", while the lookup key keeps
                ' the property name "SubLocation".
                strValue = XperiosLanguage.GetLanguageString("SubLocation", "Sub Location")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property SubLocation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubLocation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.SubLocation = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Description text is returned whole. No trimming or length limit is applied here, so a long
    ''' text reaches the binding exactly as the model holds it.
    ''' </summary>
    Public ReadOnly Property Description As String Implements ILKDiaryViewModel.Description
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return "(Description Value)"
            Else
                Return Me.LKDiaryModel.Description
            End If
        End Get
    End Property

    Public ReadOnly Property Description_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Description", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Description_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Description")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.Description = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer category code passed through unchanged. ContactCategory_Visible tests this number,
    ''' not ContactCategory_Formatted, so the two can disagree.
    ''' </summary>
    Public ReadOnly Property ContactCategory As Integer Implements ILKDiaryViewModel.ContactCategory
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                ' The sample value 1 is non-zero, so the field is visible in the designer.
                Return 1
            Else
                Return Me.LKDiaryModel.ContactCategory
            End If
        End Get
    End Property

    ''' <summary>
    ''' Worked case: a loaded category of 3 with no formatting rule gives "" here.
    ''' ContactCategory_Visible returns True for that entry, so the field is visible with blank
    ''' text.
    ''' </summary>
    Public ReadOnly Property ContactCategory_Formatted As String
        Get
            Dim strValue As String = ""
            ' Formatted pattern. A text supplied by UserGetFormattedValue replaces the built-in
            ' formatting completely.
            If Not UserGetFormattedValue("ContactCategory", strValue) Then
                ' No codes are mapped. Unless UserGetFormattedValue supplies a text, the result is
                ' an empty string for every category value.
                Select Case Me.ContactCategory
                    Case Else
                        strValue = ""
                End Select
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Looked up under the key "ContactCategory", with the English default "Contact Category" split
    ''' into two words.
    ''' </summary>
    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ContactCategory", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' With no rule, category 4 shows and category 0 hides. A negative code also shows, because
    ''' only equality with 0 is tested.
    ''' </summary>
    Public ReadOnly Property ContactCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For numeric fields, zero counts as no value. A category that is genuinely 0
                    ' is hidden unless a rule returns Show.
                    If Me.ContactCategory = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Key to an activity plan year, exposed as Guid? so that an entry without one returns an empty
    ''' Nullable rather than a made-up Guid.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.ActivityPlanYear
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                ' With no model, or in design mode, the zero GUID is wrapped in a Nullable, so
                ' HasValue is True and ActivityPlanYear_Visible shows the field when no rule is
                ' set. With a loaded model, an unset key returns Nothing and the field is hidden.
                ' Every Guid? field below follows the same rule.
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.ActivityPlanYear.HasValue Then
                        ' The model's Nullable is returned as it is, with HasValue True, so
                        ' ActivityPlanYear_Visible shows the field when no rule is set.
                        Return Me.LKDiaryModel.ActivityPlanYear
                    End If
                End If
                ' Reached when the model holds no value, giving an empty Nullable with HasValue
                ' False.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' The English default is "Activity Plan Year", under the key "ActivityPlanYear".
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ActivityPlanYear", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' The default test is HasValue alone, so any key that is present shows. The Guid's contents
    ''' are never examined.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityPlanYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.ActivityPlanYear.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Academic year term key as Guid?, handled by the same no-model, has-value and empty branches
    ''' as ActivityPlanYear.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.AcademicYearTerm
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.AcademicYearTerm.HasValue Then
                        Return Me.LKDiaryModel.AcademicYearTerm
                    End If
                End If
                ' Return Nothing from a Guid? getter gives an empty Nullable, not a default Guid.
                ' A caller must check HasValue before reading Value, which throws
                ' InvalidOperationException on an empty Nullable.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' The default caption is "Academic Year Term".
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get
            ' Computed on every read with nothing cached. With no rule, an entry with no term
            ' gives False; once the model holds a term, the next read gives True.
            Select Case Me.UserCodeCheckVisibility("AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.AcademicYearTerm.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read separately from AcademicYearTerm, and the two keys are not checked against each other
    ''' here. A term can be shown while the year is hidden, or the other way round.
    ''' </summary>
    Public ReadOnly Property AcademicYear As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.AcademicYear
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.AcademicYear.HasValue Then
                        Return Me.LKDiaryModel.AcademicYear
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("AcademicYear", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.AcademicYear.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SessionNo As Integer Implements ILKDiaryViewModel.SessionNo
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return 1
            Else
                ' Read from the model on every access with nothing cached, so SessionNo_Visible
                ' sees a changed number the next time it is read.
                Return Me.LKDiaryModel.SessionNo
            End If
        End Get
    End Property

    Public ReadOnly Property SessionNo_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("SessionNo", strValue) Then
                ' The default caption "Session No" keeps the abbreviation from the key.
                strValue = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property SessionNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A session number of 0 is hidden by default, for the same reason as other
                    ' numeric fields.
                    If Me.SessionNo = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Duration As Integer Implements ILKDiaryViewModel.Duration
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return 1
            Else
                ' Duration has no _Formatted property, so this Integer is the only form of it the
                ' class offers, and no unit is attached here.
                Return Me.LKDiaryModel.Duration
            End If
        End Get
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Duration", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule, a Duration of 0 hides the field. Any other value, negative
                    ' ones included, shows it.
                    If Me.Duration = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StartDateTime As System.Nullable(Of Date) Implements ILKDiaryViewModel.StartDateTime
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                ' The sample date comes from a string literal that CType converts on each read,
                ' using the current culture.
                Return CType("01-Jan-2000", Global.System.Nullable(Of Date))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.StartDateTime.HasValue Then
                        ' The model's date is returned with its time of day intact. Only
                        ' StartDateTime_Formatted drops the time, so bindings to this property
                        ' still see it.
                        Return Me.LKDiaryModel.StartDateTime
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim strValue As String = ""
            ' A rule's formatted text is returned as it is, even for an unset date. A rule can
            ' therefore replace the blank that an empty date would otherwise give.
            If Not UserGetFormattedValue("StartDateTime", strValue) Then
                ' Output has a two-digit day, an abbreviated month name and a two-digit year, and
                ' the time of day is dropped. The month name follows CurrentUICulture, not
                ' CurrentCulture. An unset date gives an empty string, not an error.
                ' LastNotification, CustomerConfirmed, CustomerDisputed, PayClaimProcessed and
                ' CreditProcessed use the same format.
                If Me.StartDateTime.HasValue Then strValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDateTime)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("StartDateTime", strValue) Then
                ' The default caption is "Start Date Time", spaced out from the key
                ' "StartDateTime".
                strValue = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' The default test uses the date value, not the formatted text. An unset date stays hidden
    ''' even when a formatting rule supplies text for it.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.StartDateTime.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilOffset As Integer Implements ILKDiaryViewModel.PupilOffset
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return 1
            Else
                ' Integer offset passed through without range checks, so negative offsets reach
                ' the binding unchanged.
                Return Me.LKDiaryModel.PupilOffset
            End If
        End Get
    End Property

    Public ReadOnly Property PupilOffset_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("PupilOffset", strValue) Then
                ' The default caption is "Pupil Offset".
                strValue = XperiosLanguage.GetLanguageString("PupilOffset", "Pupil Offset")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property PupilOffset_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule, an offset of 0 hides the field, while -2 and 3 both show,
                    ' since only equality with 0 is tested.
                    If Me.PupilOffset = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Venue room key as Guid?. Only the key is held; this class looks up no room name for it.
    ''' </summary>
    Public ReadOnly Property VenueRoom As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.VenueRoom
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.VenueRoom.HasValue Then
                        Return Me.LKDiaryModel.VenueRoom
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property VenueRoom_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("VenueRoom", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property VenueRoom_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueRoom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.VenueRoom.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TaskResult As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.TaskResult
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.TaskResult.HasValue Then
                        Return Me.LKDiaryModel.TaskResult
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property TaskResult_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("TaskResult", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TaskResult_Visible As Boolean
        Get
            ' With no rule and a loaded entry, the flag is True exactly when the model's
            ' TaskResult has a value. In design mode or with no model, the wrapped sample makes it
            ' True.
            Select Case Me.UserCodeCheckVisibility("TaskResult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.TaskResult.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiaryEntryType As String Implements ILKDiaryViewModel.DiaryEntryType
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                ' The sample code "C" formats as "Consultations" in the designer.
                Return "C"
            Else
                ' The raw code comes from the model unchanged. Turning it into text happens only
                ' in DiaryEntryType_Formatted, and the default visibility test uses this raw code
                ' rather than that text.
                Return Me.LKDiaryModel.DiaryEntryType
            End If
        End Get
    End Property

    Public ReadOnly Property DiaryEntryType_Formatted As String
        Get
            Dim strValue As String = ""
            ' A rule's formatted text replaces the whole mapping below, including the Nothing
            ' check.
            If Not UserGetFormattedValue("DiaryEntryType", strValue) Then
                ' Nothing is caught here, so the Select below only ever sees a real code.
                If Me.DiaryEntryType Is Nothing Then
                    strValue = ""
                Else
                    ' Codes map to fixed English texts. Unlike the labels, these texts are not
                    ' passed through XperiosLanguage. An unmapped code gives an empty string, yet
                    ' DiaryEntryType_Visible still shows the field by default because the raw code
                    ' is non-empty.
                    Select Case Me.DiaryEntryType
                        ' Worked example: code "G" gives "ScheduledGroupMember" and code "O" gives
                        ' "Other Entries". Three of the texts are run-together words and two are
                        ' spaced, and that shapes the option visibility keys further down.
                        Case "C" : strValue = "Consultations"
                        Case "E" : strValue = "ScheduledEventDelegate"
                        Case "G" : strValue = "ScheduledGroupMember"
                        Case "O" : strValue = "Other Entries"
                        Case "S" : strValue = "ScheduledTuitionApplicant"
                        Case Else
                            ' A code such as "X" lands here and gives "", the same text as
                            ' Nothing.
                            strValue = ""
                    End Select
                End If
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property DiaryEntryType_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("DiaryEntryType", strValue) Then
                ' The default caption is "Diary Entry Type".
                strValue = XperiosLanguage.GetLanguageString("DiaryEntryType", "Diary Entry Type")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property DiaryEntryType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiaryEntryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The test uses the raw code, not DiaryEntryType_Formatted, so a code with no
                    ' mapped text still makes the field visible.
                    If Me.DiaryEntryType = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for code "C". The key is the field name and the option text joined by
    ''' an underscore, with spaces removed. The default is visible, so only a Hide rule removes the
    ''' option. The other option properties below follow the same pattern.
    ''' </summary>
    Public ReadOnly Property DiaryEntryType_Consultations_Visible As Boolean
        Get
            ' The flag only says whether the option may be offered. It does not check whether the
            ' current DiaryEntryType is "C".
            Select Case Me.UserCodeCheckVisibility("DiaryEntryType_Consultations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiaryEntryType_ScheduledEventDelegate_Visible As Boolean
        Get
            ' Option flag for code "E". The option text "ScheduledEventDelegate" has no spaces, so
            ' it appears in the key unchanged.
            Select Case Me.UserCodeCheckVisibility("DiaryEntryType_ScheduledEventDelegate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiaryEntryType_ScheduledGroupMember_Visible As Boolean
        Get
            ' Option flag for code "G", keyed with the run-together text "ScheduledGroupMember".
            Select Case Me.UserCodeCheckVisibility("DiaryEntryType_ScheduledGroupMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiaryEntryType_OtherEntries_Visible As Boolean
        Get
            ' Option flag for code "O". The text "Other Entries" loses its space in the key, which
            ' becomes "DiaryEntryType_OtherEntries".
            Select Case Me.UserCodeCheckVisibility("DiaryEntryType_OtherEntries")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiaryEntryType_ScheduledTuitionApplicant_Visible As Boolean
        Get
            ' Option flag for code "S", keyed as "DiaryEntryType_ScheduledTuitionApplicant". Like
            ' the other options, it is hidden only by a Hide rule or an enum value outside the
            ' three named cases.
            Select Case Me.UserCodeCheckVisibility("DiaryEntryType_ScheduledTuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AllDayEvent As Boolean Implements ILKDiaryViewModel.AllDayEvent
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return False
            Else
                ' AllDayEvent is a plain Boolean. This class does not alter StartDateTime when it
                ' is True, so the start value keeps any time of day the model holds.
                Return Me.LKDiaryModel.AllDayEvent
            End If
        End Get
    End Property

    Public ReadOnly Property AllDayEvent_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("AllDayEvent", strValue) Then
                ' The default caption is "All Day Event".
                strValue = XperiosLanguage.GetLanguageString("AllDayEvent", "All Day Event")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property AllDayEvent_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AllDayEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean has no empty state, so the field is shown by default whether it is
                    ' True or False.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Reminder As Boolean Implements ILKDiaryViewModel.Reminder
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return False
            Else
                ' Read as a plain Boolean. ReminderMinutesBeforeStart is a separate model member,
                ' so this class can report Reminder as False alongside a non-zero number of
                ' minutes.
                Return Me.LKDiaryModel.Reminder
            End If
        End Get
    End Property

    Public ReadOnly Property Reminder_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Reminder", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("Reminder", "Reminder")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Reminder_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Reminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReminderMinutesBeforeStart As Integer Implements ILKDiaryViewModel.ReminderMinutesBeforeStart
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return 1
            Else
                ' The minutes come straight from the model without range checks. A negative number
                ' passes through and, being non-zero, is shown by default.
                Return Me.LKDiaryModel.ReminderMinutesBeforeStart
            End If
        End Get
    End Property

    Public ReadOnly Property ReminderMinutesBeforeStart_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ReminderMinutesBeforeStart", strValue) Then
                ' The default caption is "Reminder Minutes Before Start", spaced out from the key.
                strValue = XperiosLanguage.GetLanguageString("ReminderMinutesBeforeStart", "Reminder Minutes Before Start")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ReminderMinutesBeforeStart_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReminderMinutesBeforeStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A reminder of 0 minutes is hidden by default even when Reminder is True,
                    ' because the two visibilities are decided separately.
                    If Me.ReminderMinutesBeforeStart = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RegisterKey As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.RegisterKey
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.RegisterKey.HasValue Then
                        ' The register key is returned as the model's Nullable when it has a
                        ' value. Without one, the getter ends in the empty return below.
                        Return Me.LKDiaryModel.RegisterKey
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property RegisterKey_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("RegisterKey", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property RegisterKey_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RegisterKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Worked example: with no rule, an entry whose RegisterKey has no value gives
                    ' False, and one that has a key gives True, whatever that key is.
                    If Not (Me.RegisterKey.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Assessment As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.Assessment
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.Assessment.HasValue Then
                        ' The assessment key is handled like the other Guid? fields: the model's
                        ' value when present, otherwise an empty Nullable.
                        Return Me.LKDiaryModel.Assessment
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Assessment_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Assessment", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("Assessment", "Assessment")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Assessment_Visible As Boolean
        Get
            ' Assessment visibility depends only on Assessment itself, and a rule keyed
            ' "Assessment" takes precedence over that test.
            Select Case Me.UserCodeCheckVisibility("Assessment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.Assessment.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeachingGroup As String Implements ILKDiaryViewModel.TeachingGroup
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return "(TeachingGroup Value)"
            Else
                ' TeachingGroup is text, while GroupID further down is a Guid? key. The two are
                ' read from separate model members and shown or hidden independently.
                Return Me.LKDiaryModel.TeachingGroup
            End If
        End Get
    End Property

    Public ReadOnly Property TeachingGroup_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("TeachingGroup", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("TeachingGroup", "Teaching Group")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TeachingGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeachingGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule, a teaching group of "7B" shows, and an empty or Nothing group
                    ' hides.
                    If Me.TeachingGroup = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Cost As Decimal Implements ILKDiaryViewModel.Cost
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return 1D
            Else
                ' The Decimal is returned with its full precision. Rounding to currency decimals
                ' happens only in the text built by Cost_Formatted.
                Return Me.LKDiaryModel.Cost
            End If
        End Get
    End Property

    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim strValue As String = ""
            ' A rule's formatted text is returned even when Cost is 0, so a rule can put a word or
            ' symbol in place of the currency figure.
            If Not UserGetFormattedValue("Cost", strValue) Then
                ' "{0:c}" with no provider uses CurrentCulture for the currency symbol and
                ' decimals, whereas the date fields use CurrentUICulture. For example, 12.5 gives
                ' "£12.50" under en-GB and "12,50 €" under de-DE. The text is built even for zero,
                ' although Cost_Visible hides a zero cost by default.
                strValue = String.Format("{0:c}", Me.Cost)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Cost_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("Cost", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only an exact zero hides the field; negative amounts are shown.
                    If Me.Cost = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentType As String Implements ILKDiaryViewModel.PaymentType
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return "A"
            Else
                ' Raw payment code from the model. The sample "A" is one of the mapped codes, so
                ' PaymentType_Formatted gives "Adhoc Payment" in design mode or with no model.
                Return Me.LKDiaryModel.PaymentType
            End If
        End Get
    End Property

    Public ReadOnly Property PaymentType_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("PaymentType", strValue) Then
                If Me.PaymentType Is Nothing Then
                    strValue = ""
                Else
                    Select Case Me.PaymentType
                        ' Payment codes A, C and N map to fixed English texts that are not
                        ' translated. Any other code gives an empty string.
                        Case "A" : strValue = "Adhoc Payment"
                        Case "C" : strValue = "Contract"
                        Case "N" : strValue = "None"
                        Case Else
                            ' An unmapped code such as "B" gives "". PaymentType_Visible still
                            ' shows the field by default, because that test looks at the non-empty
                            ' raw code.
                            strValue = ""
                    End Select
                End If
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property PaymentType_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("PaymentType", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("PaymentType", "Payment Type")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property PaymentType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PaymentType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The test uses the raw code. "N", which formats as None, is non-empty, so it
                    ' is shown by default.
                    If Me.PaymentType = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for payment code "A", keyed the same way as the DiaryEntryType
    ''' options.
    ''' </summary>
    Public ReadOnly Property PaymentType_AdhocPayment_Visible As Boolean
        Get
            ' The key uses "AdhocPayment", the option text without its space. The "PaymentType_"
            ' prefix keeps it apart from the key "AdhocPayment" used by the money field further
            ' down.
            Select Case Me.UserCodeCheckVisibility("PaymentType_AdhocPayment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentType_Contract_Visible As Boolean
        Get
            ' Option flag for code "C", keyed "PaymentType_Contract".
            Select Case Me.UserCodeCheckVisibility("PaymentType_Contract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentType_None_Visible As Boolean
        Get
            ' Option flag for code "N". Although "N" formats as None, this option is shown by
            ' default like the others, and only a Hide rule for "PaymentType_None" removes it.
            Select Case Me.UserCodeCheckVisibility("PaymentType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherContract As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.TeacherContract
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.TeacherContract.HasValue Then
                        ' Teacher contract key as Guid?, passed on only when the model's Nullable
                        ' has a value.
                        Return Me.LKDiaryModel.TeacherContract
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherContract_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("TeacherContract", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TeacherContract_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The default ignores PaymentType, so a contract key on an entry whose
                    ' PaymentType is "A" still shows this field.
                    If Not (Me.TeacherContract.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AdhocPayment As Decimal Implements ILKDiaryViewModel.AdhocPayment
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return 1D
            Else
                ' The ad hoc amount is a Decimal passed through unchanged. Its currency text is
                ' built in AdhocPayment_Formatted.
                Return Me.LKDiaryModel.AdhocPayment
            End If
        End Get
    End Property

    Public ReadOnly Property AdhocPayment_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("AdhocPayment", strValue) Then
                ' Uses the same CurrentCulture currency format as Cost_Formatted, so both amounts
                ' always show the same symbol.
                strValue = String.Format("{0:c}", Me.AdhocPayment)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property AdhocPayment_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("AdhocPayment", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("AdhocPayment", "Adhoc Payment")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property AdhocPayment_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdhocPayment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule, an ad hoc payment of 0 hides this field even when PaymentType
                    ' is "A". Each default looks only at its own value.
                    If Me.AdhocPayment = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TravelDistance As Single Implements ILKDiaryViewModel.TravelDistance
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                ' The sample 1 is an Integer literal that widens to Single 1.0 on return.
                Return 1
            Else
                Return Me.LKDiaryModel.TravelDistance
            End If
        End Get
    End Property

    Public ReadOnly Property TravelDistance_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("TravelDistance", strValue) Then
                ' Plain Single formatting under CurrentCulture with no fixed number of decimals.
                ' For example, 2.5 shows as "2.5" under en-GB and "2,5" under de-DE.
                strValue = String.Format("{0}", Me.TravelDistance)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TravelDistance_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("TravelDistance", strValue) Then
                ' The default caption is "Travel Distance".
                strValue = XperiosLanguage.GetLanguageString("TravelDistance", "Travel Distance")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TravelDistance_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TravelDistance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This is an exact comparison on a Single, so any non-zero distance, however
                    ' small, makes the field visible.
                    If Me.TravelDistance = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TravelAllowance As Integer Implements ILKDiaryViewModel.TravelAllowance
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return 1
            Else
                ' Unlike TravelDistance, which is a Single, this allowance is an Integer, so it
                ' holds whole numbers only and has no _Formatted form.
                Return Me.LKDiaryModel.TravelAllowance
            End If
        End Get
    End Property

    Public ReadOnly Property TravelAllowance_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("TravelAllowance", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("TravelAllowance", "Travel Allowance")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TravelAllowance_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TravelAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Worked example with no rule: an allowance of 15 shows, 0 hides and -5 shows.
                    If Me.TravelAllowance = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BreakAllowance As Integer Implements ILKDiaryViewModel.BreakAllowance
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return 1
            Else
                ' Integer break allowance passed through unchanged. Like TravelAllowance, it has
                ' no formatted text of its own.
                Return Me.LKDiaryModel.BreakAllowance
            End If
        End Get
    End Property

    Public ReadOnly Property BreakAllowance_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("BreakAllowance", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("BreakAllowance", "Break Allowance")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property BreakAllowance_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("BreakAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' By default only an exact 0 hides the break allowance, and a rule can show or
                    ' hide it regardless of the number.
                    If Me.BreakAllowance = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastNotification As System.Nullable(Of Date) Implements ILKDiaryViewModel.LastNotification
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType("01-Jan-2000", Global.System.Nullable(Of Date))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.LastNotification.HasValue Then
                        ' The model's Nullable date is passed on with its time of day.
                        ' LastNotification_Formatted shows only the date part.
                        Return Me.LKDiaryModel.LastNotification
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property LastNotification_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("LastNotification", strValue) Then
                ' Passing the Nullable to String.Format boxes its Date value, so the custom
                ' pattern applies to the date itself. The HasValue guard keeps an unset value away
                ' from the format call.
                If Me.LastNotification.HasValue Then strValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LastNotification)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property LastNotification_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("LastNotification", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("LastNotification", "Last Notification")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property LastNotification_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LastNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden by default when no notification date is held, even if a formatting
                    ' rule supplies text for it.
                    If Not (Me.LastNotification.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolID As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.SchoolID
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.SchoolID.HasValue Then
                        ' School key, passed on only when present. SchoolID and CentreID are
                        ' separate keys with separate flags.
                        Return Me.LKDiaryModel.SchoolID
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property SchoolID_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("SchoolID", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property SchoolID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule, a loaded entry without a school key hides this field, and one
                    ' with a key shows it.
                    If Not (Me.SchoolID.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CentreID As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.CentreID
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.CentreID.HasValue Then
                        ' Centre key as Guid?, handled by the same three branches as the other
                        ' keys.
                        Return Me.LKDiaryModel.CentreID
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property CentreID_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("CentreID", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property CentreID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.CentreID.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherID As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.TeacherID
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.TeacherID.HasValue Then
                        ' Teacher key, passed on only when the model's Nullable has a value.
                        Return Me.LKDiaryModel.TeacherID
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("TeacherID", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The teacher flag tests only TeacherID. TeacherContract has its own flag, so
                    ' either can show without the other.
                    If Not (Me.TeacherID.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.TuitionApplicant
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.TuitionApplicant.HasValue Then
                        ' Tuition applicant key. Nothing here ties it to DiaryEntryType code "S":
                        ' it is shown by default whenever it has a value, whatever the entry type.
                        Return Me.LKDiaryModel.TuitionApplicant
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("TuitionApplicant", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.TuitionApplicant.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupMemberID As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.GroupMemberID
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.GroupMemberID.HasValue Then
                        ' Group member key, also independent of DiaryEntryType; code "G" is not
                        ' checked before this key is shown.
                        Return Me.LKDiaryModel.GroupMemberID
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("GroupMemberID", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.GroupMemberID.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventDelegate As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.EventDelegate
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.EventDelegate.HasValue Then
                        ' Event delegate key, returned when present whether or not DiaryEntryType
                        ' is "E".
                        Return Me.LKDiaryModel.EventDelegate
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("EventDelegate", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.EventDelegate.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ConsultationEventSession As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.ConsultationEventSession
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.ConsultationEventSession.HasValue Then
                        ' Consultation event session key, returned when present. No check against
                        ' code "C" is made.
                        Return Me.LKDiaryModel.ConsultationEventSession
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ConsultationEventSession_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ConsultationEventSession", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ConsultationEventSession_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ConsultationEventSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.ConsultationEventSession.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ConsultationEventBooking As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.ConsultationEventBooking
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.ConsultationEventBooking.HasValue Then
                        ' Consultation event booking key, read separately from the session key
                        ' above.
                        Return Me.LKDiaryModel.ConsultationEventBooking
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ConsultationEventBooking_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ConsultationEventBooking", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("ConsultationEventBooking", "Consultation Event Booking")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ConsultationEventBooking_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ConsultationEventBooking")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The booking and session flags are decided separately, so a booking can show
                    ' while its session is hidden.
                    If Not (Me.ConsultationEventBooking.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MadeUp As Boolean Implements ILKDiaryViewModel.MadeUp
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return False
            Else
                ' MadeUp is a Boolean read from its own model member.
                Return Me.LKDiaryModel.MadeUp
            End If
        End Get
    End Property

    Public ReadOnly Property MadeUp_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("MadeUp", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("MadeUp", "Made Up")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property MadeUp_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MadeUp")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MakeUp As Boolean Implements ILKDiaryViewModel.MakeUp
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return False
            Else
                ' MakeUp is read from a different model member than MadeUp. Nothing here keeps the
                ' two consistent, so both can be True or both False.
                Return Me.LKDiaryModel.MakeUp
            End If
        End Get
    End Property

    Public ReadOnly Property MakeUp_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("MakeUp", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("MakeUp", "Make Up")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property MakeUp_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MakeUp")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown by default whether True or False, the same as MadeUp_Visible.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CustomerConfirmed As System.Nullable(Of Date) Implements ILKDiaryViewModel.CustomerConfirmed
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType("01-Jan-2000", Global.System.Nullable(Of Date))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.CustomerConfirmed.HasValue Then
                        ' Customer confirmation date, passed on with any time of day it holds.
                        Return Me.LKDiaryModel.CustomerConfirmed
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerConfirmed_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("CustomerConfirmed", strValue) Then
                ' Uses the same date-only pattern under CurrentUICulture. An unset date leaves the
                ' text empty unless a rule supplied one.
                If Me.CustomerConfirmed.HasValue Then strValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.CustomerConfirmed)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property CustomerConfirmed_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("CustomerConfirmed", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("CustomerConfirmed", "Customer Confirmed")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property CustomerConfirmed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CustomerConfirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.CustomerConfirmed.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CustomerDisputed As System.Nullable(Of Date) Implements ILKDiaryViewModel.CustomerDisputed
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType("01-Jan-2000", Global.System.Nullable(Of Date))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.CustomerDisputed.HasValue Then
                        ' Customer dispute date, separate from CustomerConfirmed. Both can hold
                        ' dates at once, and neither is checked against the other here.
                        Return Me.LKDiaryModel.CustomerDisputed
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerDisputed_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("CustomerDisputed", strValue) Then
                If Me.CustomerDisputed.HasValue Then strValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.CustomerDisputed)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property CustomerDisputed_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("CustomerDisputed", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("CustomerDisputed", "Customer Disputed")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property CustomerDisputed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CustomerDisputed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.CustomerDisputed.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CustomerDisputedReason As String Implements ILKDiaryViewModel.CustomerDisputedReason
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return "(CustomerDisputedReason Value)"
            Else
                ' Dispute reason text, passed through unchanged.
                Return Me.LKDiaryModel.CustomerDisputedReason
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerDisputedReason_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("CustomerDisputedReason", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("CustomerDisputedReason", "Customer Disputed Reason")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property CustomerDisputedReason_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CustomerDisputedReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The reason's default visibility depends only on its own text, not on whether
                    ' CustomerDisputed holds a date. A reason can therefore show without a dispute
                    ' date.
                    If Me.CustomerDisputedReason = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PayClaimProcessed As System.Nullable(Of Date) Implements ILKDiaryViewModel.PayClaimProcessed
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType("01-Jan-2000", Global.System.Nullable(Of Date))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.PayClaimProcessed.HasValue Then
                        ' Pay claim processing date, passed on with any time of day.
                        Return Me.LKDiaryModel.PayClaimProcessed
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property PayClaimProcessed_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("PayClaimProcessed", strValue) Then
                ' Formatted with the same dd-MMM-yy pattern and CurrentUICulture as the other
                ' dates. Non-empty text appears only when the date has a value or a rule supplied
                ' text.
                If Me.PayClaimProcessed.HasValue Then strValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PayClaimProcessed)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property PayClaimProcessed_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("PayClaimProcessed", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("PayClaimProcessed", "Pay Claim Processed")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property PayClaimProcessed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PayClaimProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.PayClaimProcessed.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CreditProcessed As System.Nullable(Of Date) Implements ILKDiaryViewModel.CreditProcessed
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType("01-Jan-2000", Global.System.Nullable(Of Date))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.CreditProcessed.HasValue Then
                        ' Credit processing date, passed on only when the model's Nullable has a
                        ' value.
                        Return Me.LKDiaryModel.CreditProcessed
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property CreditProcessed_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("CreditProcessed", strValue) Then
                If Me.CreditProcessed.HasValue Then strValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.CreditProcessed)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property CreditProcessed_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("CreditProcessed", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("CreditProcessed", "Credit Processed")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property CreditProcessed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CreditProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.CreditProcessed.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityPlan As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.ActivityPlan
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.ActivityPlan.HasValue Then
                        ' Activity plan key, separate from ActivityPlanYear. Either can be present
                        ' without the other, and each has its own flag.
                        Return Me.LKDiaryModel.ActivityPlan
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ActivityPlan", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.ActivityPlan.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FirstName As String Implements ILKDiaryViewModel.FirstName
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return "(FirstName Value)"
            Else
                ' First name text from the model, passed through unchanged.
                Return Me.LKDiaryModel.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("FirstName", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule, an empty first name hides this field even when LastName shows,
                    ' because the two names are tested separately.
                    If Me.FirstName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastName As String Implements ILKDiaryViewModel.LastName
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return "(LastName Value)"
            Else
                ' Last name text from the model. It is not joined with FirstName here.
                Return Me.LKDiaryModel.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("LastName", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.LastName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactName As String Implements ILKDiaryViewModel.ContactName
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return "(ContactName Value)"
            Else
                ' ContactName is its own model member and is not built from FirstName and LastName
                ' in this class, so it can differ from them.
                Return Me.LKDiaryModel.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ContactName", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ContactName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRateDsc As String Implements ILKDiaryViewModel.ActivityRateDsc
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return "(ActivityRateDsc Value)"
            Else
                ' Activity rate description text, passed through unchanged.
                Return Me.LKDiaryModel.ActivityRateDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRateDsc_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ActivityRateDsc", strValue) Then
                ' The default text drops the "Dsc" suffix and reads "Activity Rate".
                strValue = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ActivityRateDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden by default when the description is Nothing or "". The test uses the
                    ' property under its full name, even though the caption drops the Dsc suffix.
                    If Me.ActivityRateDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType As String Implements ILKDiaryViewModel.ActivityPlanType
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return "(ActivityPlanType Value)"
            Else
                ' Activity plan type is plain text here with no code mapping, unlike
                ' DiaryEntryType and PaymentType.
                Return Me.LKDiaryModel.ActivityPlanType
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ActivityPlanType", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ActivityPlanType = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilDuration As Integer Implements ILKDiaryViewModel.PupilDuration
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return 1
            Else
                ' Pupil duration is an Integer separate from Duration. This class neither compares
                ' nor combines the two.
                Return Me.LKDiaryModel.PupilDuration
            End If
        End Get
    End Property

    Public ReadOnly Property PupilDuration_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("PupilDuration", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("PupilDuration", "Pupil Duration")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property PupilDuration_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilDuration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule, a pupil duration of 0 hides this field while Duration may
                    ' still show.
                    If Me.PupilDuration = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactTimeEquiv As Single Implements ILKDiaryViewModel.ContactTimeEquiv
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return 1
            Else
                ' Single value passed through unchanged. Its text form is
                ' ContactTimeEquiv_Formatted.
                Return Me.LKDiaryModel.ContactTimeEquiv
            End If
        End Get
    End Property

    Public ReadOnly Property ContactTimeEquiv_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("ContactTimeEquiv", strValue) Then
                ' Uses the same plain CurrentCulture Single format as TravelDistance_Formatted,
                ' with no fixed number of decimals.
                strValue = String.Format("{0}", Me.ContactTimeEquiv)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ContactTimeEquiv_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ContactTimeEquiv", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ContactTimeEquiv_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactTimeEquiv")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An exact Single comparison: only 0 hides by default, and NaN, which is not
                    ' equal to 0, shows.
                    If Me.ContactTimeEquiv = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property BandTimeEquivType As Boolean Implements ILKDiaryViewModel.BandTimeEquivType
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return False
            Else
                ' BandTimeEquivType is a Boolean flag read from the model.
                Return Me.LKDiaryModel.BandTimeEquivType
            End If
        End Get
    End Property

    Public ReadOnly Property BandTimeEquivType_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("BandTimeEquivType", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property BandTimeEquivType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand1Pupils As Integer Implements ILKDiaryViewModel.ContactTimeBand1Pupils
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return 1
            Else
                ' Integer pupil count for band 1. Band 2 has a duration here but no pupil count.
                Return Me.LKDiaryModel.ContactTimeBand1Pupils
            End If
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand1Pupils_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ContactTimeBand1Pupils", strValue) Then
                ' The default caption spaces out the digit as "Contact Time Band 1 Pupils".
                strValue = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Contact Time Band 1 Pupils")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactTimeBand1Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ContactTimeBand1Pupils = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand1Duration As Single Implements ILKDiaryViewModel.ContactTimeBand1Duration
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return 1
            Else
                ' Band 1 duration as a Single, read independently of the band 1 pupil count.
                Return Me.LKDiaryModel.ContactTimeBand1Duration
            End If
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand1Duration_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("ContactTimeBand1Duration", strValue) Then
                ' The format "{0}" is used with no provider, so the decimal separator follows
                ' CurrentCulture.
                strValue = String.Format("{0}", Me.ContactTimeBand1Duration)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand1Duration_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ContactTimeBand1Duration", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Contact Time Band 1 Duration")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactTimeBand1Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ContactTimeBand1Duration = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand2Duration As Single Implements ILKDiaryViewModel.ContactTimeBand2Duration
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return 1
            Else
                ' Band 2 duration as a Single. Its flag and format follow the band 1 duration
                ' exactly, but under their own keys.
                Return Me.LKDiaryModel.ContactTimeBand2Duration
            End If
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand2Duration_Formatted As String
        Get
            Dim strValue As String = ""
            If Not UserGetFormattedValue("ContactTimeBand2Duration", strValue) Then
                strValue = String.Format("{0}", Me.ContactTimeBand2Duration)
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand2Duration_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("ContactTimeBand2Duration", strValue) Then
                ' The default caption is "Contact Time Band 2 Duration".
                strValue = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Contact Time Band 2 Duration")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactTimeBand2Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ContactTimeBand2Duration = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupID As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.GroupID
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.GroupID.HasValue Then
                        ' Group key, returned when the model's Nullable has a value. It is
                        ' separate from GroupMemberID.
                        Return Me.LKDiaryModel.GroupID
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("GroupID", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.GroupID.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventID As System.Nullable(Of System.Guid) Implements ILKDiaryViewModel.EventID
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Nullable(Of Global.System.Guid))
            Else
                If Me.LKDiaryModel IsNot Nothing Then
                    If Me.LKDiaryModel.EventID.HasValue Then
                        ' Event key, returned when present. It is separate from EventDelegate, and
                        ' each has its own flag.
                        Return Me.LKDiaryModel.EventID
                    End If
                End If
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("EventID", strValue) Then
                strValue = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property EventID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not (Me.EventID.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubjectDsc As String Implements ILKDiaryViewModel.SubjectDsc
        Get
            If IsDesignMode OrElse Me.LKDiaryModel Is Nothing Then
                Return "(SubjectDsc Value)"
            Else
                ' Subject description text, read from a different model member than Subject.
                Return Me.LKDiaryModel.SubjectDsc
            End If
        End Get
    End Property

    Public ReadOnly Property SubjectDsc_Label As String
        Get
            Dim strValue As String = ""
            If Not UserGetLabelDsc("SubjectDsc", strValue) Then
                ' The default text "Subject" matches Subject_Label's, so the two fields carry the
                ' same caption unless a translation or user label sets them apart.
                strValue = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property SubjectDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Tests SubjectDsc, not Subject, so the two subject fields are hidden or shown
                    ' independently.
                    If Me.SubjectDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    '**************************************************************************
    ' ViewModel Specific Code
    '**************************************************************************

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The text comes from the base class's GetDisplayName; this class adds nothing to it.
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Loads only when no model is held yet. If a model is already present it is kept, even when ID
    ''' names a different entry, and the method returns without calling the server. To show another
    ''' entry, use a fresh view model or set LKDiaryModel to Nothing first. Inside this method the
    ''' ID parameter hides the ID property, so ID means the requested key, not Me.ID.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' Declared outside the If but assigned only on the load path. When a model is already
        ' held, the method never touches it.
        Dim repResults As ServerLKModelReplyContext(Of LKDiaryModel)

        ' only load if not already loaded
        If Me.LKDiaryModel Is Nothing Then
            ' A new DiaryProxy is created for each load and is not kept between calls. If
            ' DiaryLookupItemAsync throws, the exception surfaces through the Task this Async
            ' function returns, and the model stays unset.
            Dim repLookup As DiaryProxy = New DiaryProxy
            ' Two calls that start before either finishes both reach the server, and whichever
            ' completes last sets the model.
            repResults = Await repLookup.DiaryLookupItemAsync(ID)
            ' On failure the model stays Nothing, so a later call tries the lookup again. The
            ' server's reply context is handed back to the caller as it is.
            If Not repResults.Success Then
                ' The failure reply is converted with ToServerReplyContext, so the caller gets the
                ' server's outcome rather than the empty reply built at the end.
                Return repResults.ToServerReplyContext
            Else
                ' The model is set through the property rather than LKBaseModel, so
                ' PropertyChanged is raised for LKDiaryModel.
                Me.LKDiaryModel = repResults.Model
            End If
        End If
        ' Reached both after a successful load and when nothing needed loading, so the reply does
        ' not say which of the two happened.
        Return New ServerReplyContext()
    End Function

End Class
