' Exposes read-only proxy properties that surface fields of a study member's pupil lookup and
' debtor lookup for data binding. Each field comes with a _Label property and a _Visible property,
' and some debtor fields also have a _Formatted property. Values are read through PupilID_PupilLK
' or Debtor_DebtorLK with null-conditional access, so a lookup that is not yet loaded gives
' Nothing for string and nullable fields instead of throwing. In design mode every value getter
' returns a fixed placeholder instead, so designers can render without data. Labels, formatting
' and visibility each ask a user-code hook first and use the built-in rule only when the hook
' declines. Debtor_DebtorLK starts a background load whenever its cached lookup does not match
' Debtor, so the debtor proxies can read stale or empty values until that load finishes.
Imports ORMScope = Tortenix.Xperios.Core.TortenixCoreEnums.ORMScopeEnum
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels

Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

#Region " Properties "

#Region "Pupil Proxy Objects"

#Region "tblContact"

    ''' <summary>
    ''' The attribute records the source table, the column and a maximum length of 50 for the
    ''' editor; this getter neither reads nor applies that limit.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property PupilID_Town As String
        Get
            ' The designer has no pupil lookup, so a literal placeholder is returned before the
            ' lookup is touched.
            If Bootstrapper.isDesignMode Then Return "(Town Value)"
            ' When PupilID_PupilLK is Nothing, the ?. operator yields Nothing instead of raising,
            ' and callers must allow for a Nothing string.
            Return Me.PupilID_PupilLK?.Town
        End Get
    End Property

    ''' <summary>
    ''' Each _Label property follows the same two-step lookup, so changing the pattern here means
    ''' changing it in every sibling.
    ''' </summary>
    Public ReadOnly Property PupilID_Town_Label As String
        Get
            Dim Label As String = ""
            ' UserGetLabelDsc fills Label through its ByRef argument and returns True when user
            ' code supplies a caption; otherwise localized text is fetched by the key "Town", with
            ' "Town" as the fallback text.
            If Not Me.UserGetLabelDsc("PupilID_Town", Label) Then Label = EnsembleViewModel.GetTextString("Town", "Town")
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Each _Visible property turns a three-way user-code answer into a Boolean, and only the
    ''' Default branch looks at the data itself.
    ''' </summary>
    Public ReadOnly Property PupilID_Town_Visible As Boolean
        Get
            ' The hook is keyed by this property's name string, so renaming the property without
            ' changing the string would silently drop any user override.
            Select Case Me.UserCodeCheckVisibility("PupilID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Only Display mode hides empty values; in any other view mode the field stays
                    ' visible even when blank.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' VB string equality treats Nothing as equal to "", so a missing lookup
                        ' hides the field here just like an empty town does.
                        If Me.PupilID_Town = "" Then Return False
                    End If
                    Return True
                Case Else
                    ' Any enum value other than No, Yes or Default hides the field rather than
                    ' showing it.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' County follows the same pattern as Town: placeholder in design mode, null-safe lookup read,
    ''' user-overridable label and visibility.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property PupilID_County As String
        Get
            If Bootstrapper.isDesignMode Then Return "(County Value)"
            Return Me.PupilID_PupilLK?.County
        End Get
    End Property

    Public ReadOnly Property PupilID_County_Label As String
        Get
            Dim Label As String = ""
            If Not Me.UserGetLabelDsc("PupilID_County", Label) Then Label = EnsembleViewModel.GetTextString("County", "County")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.PupilID_County = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PostCode has a maximum length of 10 in its attribute; that value is descriptive only and is
    ''' not checked here.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property PupilID_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PostCode Value)"
            Return Me.PupilID_PupilLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property PupilID_PostCode_Label As String
        Get
            Dim Label As String = ""
            ' The resource key and the fallback text differ: key "PostCode" falls back to the
            ' spaced caption "Post Code" when no translation exists.
            If Not Me.UserGetLabelDsc("PupilID_PostCode", Label) Then Label = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.PupilID_PostCode = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' CountryCode has the shortest limit in this group, 3 characters, as declared on the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_CountryCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CountryCode Value)"
            Return Me.PupilID_PupilLK?.CountryCode
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Label As String
        Get
            Dim Label As String = ""
            ' As with PostCode, key "CountryCode" falls back to "Country Code" when no localized
            ' text is found.
            If Not Me.UserGetLabelDsc("PupilID_CountryCode", Label) Then Label = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_CountryCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.PupilID_CountryCode = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email is read straight from the lookup, and no format check is made in this getter.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property PupilID_Email As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Email Value)"
            Return Me.PupilID_PupilLK?.Email
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Label As String
        Get
            Dim Label As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Email", Label) Then Label = EnsembleViewModel.GetTextString("Email", "Email")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.PupilID_Email = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mobile1 and LandLine1 each declare a 20-character limit and otherwise match the other
    ''' contact proxies.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property PupilID_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"
            Return Me.PupilID_PupilLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Label As String
        Get
            Dim Label As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Mobile1", Label) Then Label = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.PupilID_Mobile1 = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LandLine1 reads from the same pupil lookup; a Nothing lookup gives Nothing, which the
    ''' visibility rule treats as empty.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property PupilID_LandLine1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LandLine1 Value)"
            Return Me.PupilID_PupilLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim Label As String = ""
            If Not Me.UserGetLabelDsc("PupilID_LandLine1", Label) Then Label = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.PupilID_LandLine1 = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This field is a nullable Guid rather than a string, so emptiness is tested with HasValue
    ''' instead of comparison with "".
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no lookup loaded, ?. gives a Guid? without a value, and the display-mode rule
            ' then hides the field.
            Return Me.PupilID_PupilLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim Label As String = ""
            If Not Me.UserGetLabelDsc("PupilID_ZendevioContactID", Label) Then Label = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Display mode the field is hidden whenever no Guid is present, whether
                        ' the lookup is missing or its column is null.
                        If Not Me.PupilID_ZendevioContactID.HasValue = True Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields have no empty state, so their visibility rule never hides them under Default.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            ' Design mode shows an unchecked state rather than reading the lookup.
            If Bootstrapper.isDesignMode Then Return False
            Return Me.PupilID_PupilLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim Label As String = ""
            If Not Me.UserGetLabelDsc("PupilID_BlockAllCommunication", Label) Then Label = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Both branches return True, so under Default a Boolean field is always shown
                    ' and the view mode has no effect.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "tblPupil"

    ''' <summary>
    ''' Archive comes from the pupil table itself rather than from the contact table, but it is read
    ''' through the same lookup object.
    ''' </summary>
    <VSEditor("tblPupil", "Archive")>
    Public ReadOnly Property PupilID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return Me.PupilID_PupilLK?.Archive
        End Get
    End Property

    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim Label As String = ""
            If Not Me.UserGetLabelDsc("PupilID_Archive", Label) Then Label = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            ' As with BlockAllCommunication, only an explicit No or an unknown hook result hides
            ' this Boolean field.
            Select Case Me.UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#End Region

#Region "Debtor Lookup Proxy Objects"

    ''' <summary>
    ''' Holds the cached debtor lookup. The getter lazily triggers loading, and the setter keeps the
    ''' Debtor key in step with an assigned lookup.
    ''' </summary>
    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get
            ' No load is attempted while Debtor is unset, and whatever is cached, possibly
            ' Nothing, is returned.
            If Me.Debtor <> Nothing Then
                ' A reload is needed when nothing is cached or the cached ID no longer matches.
                ' For example, if Debtor changes from 5 to 7 while the cache still holds the
                ' lookup for 5, a load starts and this read still returns the lookup for 5.
                If Me.m_Debtor_DebtorLK Is Nothing OrElse Me.m_Debtor_DebtorLK.ID <> Me.Debtor Then
                    ' The load runs on a thread-pool task and is not awaited, so the getter
                    ' returns immediately and the property may hold Nothing on first access.
                    Task.Run(Function() EnsureDebtor_DebtorLKLoaded())
                End If
            End If
            ' The result reflects the cache at the moment of the read, not the outcome of any load
            ' just started.
            Return Me.m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)

            ' The field is overwritten even with Nothing; assigning Nothing clears the cache but
            ' leaves Debtor unchanged.
            Me.m_Debtor_DebtorLK = value
            If Me.m_Debtor_DebtorLK IsNot Nothing Then
                ' Debtor is rewritten only when the IDs differ, so assigning the lookup that
                ' already matches Debtor does not mark anything as modified.
                If Me.Debtor <> Me.m_Debtor_DebtorLK.ID Then
                    Me.Debtor = Me.m_Debtor_DebtorLK.ID
                    ' An attached item reports its change through ParentCollection.Modified, while
                    ' a detached one sets its own Modified flag.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' DisplayName has no label, visibility or editor attribute, unlike the column proxies below.
    ''' </summary>
    Public ReadOnly Property Debtor_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Reading Debtor_DebtorLK here can itself start a background load, so this value may
            ' be Nothing until the lookup arrives.
            Return Me.Debtor_DebtorLK?.DisplayName
        End Get
    End Property

#Region "tblDebtor"

    ''' <summary>
    ''' The debtor proxies read through Debtor_DebtorLK, so each read may start a load and sees
    ''' whatever lookup is cached.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AccountNo Value)"
            Return Me.Debtor_DebtorLK?.AccountNo
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim Label As String = ""
            If Not Me.UserGetLabelDsc("Debtor_AccountNo", Label) Then Label = EnsembleViewModel.GetTextString("AccountNo", "Account No")
            Return Label
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Debtor_AccountNo = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            ' The design-mode code "C" is one of the codes that Debtor_DebtorStatus_Formatted
            ' maps, so the designer shows "Closed".
            If Bootstrapper.isDesignMode Then Return "C"
            Return Me.Debtor_DebtorLK?.DebtorStatus
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-character status code into display text unless user code supplies its own
    ''' formatted value.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' UserGetFormattedValue returns True when it has filled FormattedValue, and in that
            ' case the built-in mapping is skipped entirely.
            If Not Me.UserGetFormattedValue("Debtor_DebtorStatus", FormattedValue) Then
                ' A Nothing status, including one caused by a missing lookup, formats as an empty
                ' string.
                If Me.Debtor_DebtorStatus Is Nothing Then
                    FormattedValue = ""
                Else
                    ' Exactly three codes are recognised: C gives Closed, H gives Held and N gives
                    ' Normal.
                    Select Case Me.Debtor_DebtorStatus
                        Case "C"
                            FormattedValue = "Closed"
                        Case "H"
                            FormattedValue = "Held"
                        Case "N"
                            FormattedValue = "Normal"
                        ' Any other code formats as blank text.
                        Case Else
                            FormattedValue = ""
                    End Select
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim Label As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DebtorStatus", Label) Then Label = EnsembleViewModel.GetTextString("DebtorStatus", "Debtor Status")
            Return Label
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' Visibility tests the raw code, not the formatted text, so an
                        ' unrecognised code such as "X" stays visible in Display mode even though
                        ' its formatted text is blank.
                        If Me.Debtor_DebtorStatus = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DebtAllowance")>
    Public ReadOnly Property Debtor_DebtAllowance As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' Design mode returns False for this Boolean flag, matching the other Boolean proxies.
            Return Me.Debtor_DebtorLK?.DebtAllowance
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowance_Label As String
        Get
            Dim Label As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DebtAllowance", Label) Then Label = EnsembleViewModel.GetTextString("DebtAllowance", "Debt Allowance")
            Return Label
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowance_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' As with the other Boolean fields, Default visibility is always True here
                        ' regardless of view mode.
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Return Me.Debtor_DebtorLK?.DebtAllowanceDate
        End Get
    End Property

    ''' <summary>
    ''' Formats the nullable date for display; when there is no date and no user override, the
    ''' result is an empty string.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not Me.UserGetFormattedValue("Debtor_DebtAllowanceDate", FormattedValue) Then
                If Me.Debtor_DebtAllowanceDate IsNot Nothing Then
                    ' The pattern gives a two-digit day, a month abbreviation taken from the
                    ' thread's UI culture and a two-digit year, separated by hyphens.
                    FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DebtAllowanceDate)
                End If
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim Label As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DebtAllowanceDate", Label) Then Label = EnsembleViewModel.GetTextString("DebtAllowanceDate", "Debt Allowance Date")
            Return Label
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Display mode the field is hidden when the date is absent, whether the
                        ' column is null or the lookup is missing.
                        If Not Me.Debtor_DebtAllowanceDate.HasValue = True Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Notes allow up to 4000 characters according to the attribute, far more than the other text
    ''' fields.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DebtAllowanceNotes Value)"
            Return Me.Debtor_DebtorLK?.DebtAllowanceNotes
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim Label As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DebtAllowanceNotes", Label) Then Label = EnsembleViewModel.GetTextString("DebtAllowanceNotes", "Debt Allowance Notes")
            Return Label
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Debtor_DebtAllowanceNotes = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DDSortCode Value)"
            Return Me.Debtor_DebtorLK?.DDSortCode
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim Label As String = ""
            ' Key "DDSortCode" falls back to the caption "DDSort Code", which is built from the
            ' key with a single space inserted.
            If Not Me.UserGetLabelDsc("Debtor_DDSortCode", Label) Then Label = EnsembleViewModel.GetTextString("DDSortCode", "DDSort Code")
            Return Label
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Debtor_DDSortCode = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DDAccountNo declares an 8-character limit, the same as DDSortCode.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DDAccountNo Value)"
            Return Me.Debtor_DebtorLK?.DDAccountNo
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim Label As String = ""
            ' The fallback caption "DDAccount No" follows the same spacing as "DDSort Code" above.
            If Not Me.UserGetLabelDsc("Debtor_DDAccountNo", Label) Then Label = EnsembleViewModel.GetTextString("DDAccountNo", "DDAccount No")
            Return Label
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Debtor_DDAccountNo = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DDAccountName allows 60 characters and follows the standard string proxy rules.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DDAccountName Value)"
            Return Me.Debtor_DebtorLK?.DDAccountName
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim Label As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDAccountName", Label) Then Label = EnsembleViewModel.GetTextString("DDAccountName", "DDAccount Name")
            Return Label
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.Debtor_DDAccountName = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            ' Design mode returns 1 so that the currency formatting below has a visible sample.
            If Bootstrapper.isDesignMode Then Return 1
            Return Me.Debtor_DebtorLK?.DDAmount
        End Get
    End Property

    ''' <summary>
    ''' Formats the amount as currency unless user code provides its own formatted text.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not Me.UserGetFormattedValue("Debtor_DDAmount", FormattedValue) Then
                ' String.Format without a provider uses the thread's current culture, not the UI
                ' culture used for the date above. For example, 12.5 under en-GB formats as
                ' £12.50.
                FormattedValue = String.Format("{0:c}", Me.Debtor_DDAmount)
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim Label As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDAmount", Label) Then Label = EnsembleViewModel.GetTextString("DDAmount", "DDAmount")
            Return Label
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' For this numeric field a zero amount counts as empty and is hidden in
                        ' Display mode, while in other modes it stays visible.
                        If Me.Debtor_DDAmount = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

End Class
