' Exposes read-only bindable properties on the partial DiaryViewModel for fields of two related
' records. One set reads from EventDelegate_EventDelegateLK and the other from
' GroupMemberID_GroupMemberLK, each through the null-conditional operator, so a missing record
' yields Nothing or a fallback instead of an exception. Each field has a value property, a label
' property and a visibility property; amounts, dates and the status code also have a
' formatted-text property. Every label, format and visibility accessor first asks a user hook
' (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and uses its built-in default
' only when the hook declines. In design mode the value properties return fixed placeholders, and
' for most fields a Notspecified visibility hides empty values only in Edit mode.
Imports Tortenix.XPerios.ClientSDK
Imports Newtonsoft.Json
Imports VelneNor
Imports Tortenix.Xperios.Core
Imports System.Reflection.Emit
Imports Tortenix.Xperios.DataModel
Imports Tortenix.Xperios.DataProxy

Partial Public Class DiaryViewModel

    ''' <summary>
    ''' Value property for the first name. It reads FirstName from EventDelegate_EventDelegateLK
    ''' through ?., so when that lookup is Nothing the result is Nothing rather than an exception.
    ''' The attribute names a table, a column and a MaxLength of 30; nothing in this getter checks
    ''' or trims to that length.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property EventDelegate_FirstName As String
        Get
            ' The design-mode test comes before any lookup access, so a designer surface gets a
            ' fixed placeholder string without loaded data.
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If

            Return EventDelegate_EventDelegateLK?.FirstName
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc gets the first say on the label text. Only when it returns False does the
    ''' language lookup run, with key "FirstName" and default "First Name". When the hook returns
    ''' True, whatever it left in lngOverrideLabel is returned, which is the initial empty string if
    ''' it assigned nothing.
    ''' </summary>
    Public ReadOnly Property EventDelegate_FirstName_Label As String
        Get
            Dim lngOverrideLabel As String = ""
            If UserGetLabelDsc("EventDelegate_FirstName", lngOverrideLabel) = False Then
                lngOverrideLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return lngOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility is resolved in two layers. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright. Notspecified falls through to the binding condition below, and any other enum
    ''' value hides the field.
    ''' </summary>
    Public ReadOnly Property EventDelegate_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Look at binding conditions
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' String comparison with = treats Nothing as equal to "". In Edit mode the
                        ' field therefore hides both when the first name is empty and when the
                        ' lookup itself is Nothing. In every other ViewMode it stays visible even
                        ' when empty.
                        If EventDelegate_FirstName = "" Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Follows the same pattern as the first name, reading LastName with the same MaxLength of 30
    ''' and the same Nothing result when the lookup is missing.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property EventDelegate_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If

            Return EventDelegate_EventDelegateLK?.LastName
        End Get
    End Property

    Public ReadOnly Property EventDelegate_LastName_Label As String
        Get
            Dim lngOverrideLabel As String = ""
            If UserGetLabelDsc("EventDelegate_LastName", lngOverrideLabel) = False Then
                ' The language key is the bare column name, while the hook key passed to
                ' UserGetLabelDsc keeps the EventDelegate_ prefix. The two keys are matched
                ' independently.
                lngOverrideLabel = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return lngOverrideLabel
        End Get
    End Property

    Public ReadOnly Property EventDelegate_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Look at binding conditions
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' An empty or missing last name hides the field only in Edit mode, because
                        ' Nothing compares equal to "" here.
                        If EventDelegate_LastName = "" Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' The If coalesce turns a missing lookup into False, so this Boolean never carries Nothing. A
    ''' binding cannot tell a missing delegate record apart from a stored False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property EventDelegate_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' Reading BlockAllCommunication through ?. yields a nullable Boolean; If collapses its
            ' Nothing case to False.
            Return If(EventDelegate_EventDelegateLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property EventDelegate_BlockAllCommunication_Label As String
        Get
            Dim lngOverrideLabel As String = ""
            If UserGetLabelDsc("EventDelegate_BlockAllCommunication", lngOverrideLabel) = False Then
                lngOverrideLabel = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return lngOverrideLabel
        End Get
    End Property

    Public ReadOnly Property EventDelegate_BlockAllCommunication_Visible As Boolean
        Get
            ' Visibility only honours the hook's Hide or Show; the value itself is never
            ' consulted.
            Select Case UserCodeCheckVisibility("EventDelegate_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Unlike the text fields, Notspecified shows this flag in every ViewMode, and no
                ' value test is made. A False flag, including the fallback for a missing lookup,
                ' never hides it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim lngVM = ViewMode
                    Return True

                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Nullable decimal read directly from the lookup. Both a missing lookup and a missing amount
    ''' come back as Nothing. The attribute's table name is empty for this field and PaidValue,
    ''' unlike the tblContact fields above.
    ''' </summary>
    <VSEditor("", "TransValue")>
    Public ReadOnly Property EventDelegate_TransValue As Decimal?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If

            Return EventDelegate_EventDelegateLK?.TransValue
        End Get
    End Property

    ''' <summary>
    ''' Display text for the amount; a True result from UserGetFormattedValue replaces the default
    ''' formatting entirely.
    ''' </summary>
    Public ReadOnly Property EventDelegate_TransValue_Formatted As String
        Get
            Dim lngFV As String = ""

            If UserGetFormattedValue("EventDelegate_TransValue", lngFV) = False Then
                ' The default uses the "c" currency format with the current culture because no
                ' provider is passed. For example, 1234.5 becomes "$1,234.50" under en-US. A
                ' Nothing amount is boxed as Nothing, and String.Format renders it as an empty
                ' string.
                lngFV = String.Format("{0:c}", EventDelegate_TransValue)
            End If

            Return lngFV
        End Get
    End Property

    Public ReadOnly Property EventDelegate_TransValue_Label As String
        Get
            Dim lngOverrideLabel As String = ""
            If UserGetLabelDsc("EventDelegate_TransValue", lngOverrideLabel) = False Then
                ' The language key "TransValue" omits the EventDelegate_ prefix that the hook key
                ' carries.
                lngOverrideLabel = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return lngOverrideLabel
        End Get
    End Property

    Public ReadOnly Property EventDelegate_TransValue_Visible As Boolean
        Get
            ' The same Hide, Show, Notspecified and fallback rules apply as for the name fields;
            ' only the Notspecified test differs.
            Select Case UserCodeCheckVisibility("EventDelegate_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' This is a lifted nullable comparison. If TransValue is Nothing, Nothing
                        ' = 0D yields Nothing, which If treats as not true. In Edit mode only an
                        ' actual zero hides the field, and a missing amount stays visible. This
                        ' differs from the string fields, where Nothing and "" both hide.
                        If EventDelegate_TransValue = 0D Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Same shape as TransValue, reading PaidValue from the same lookup; Nothing when the lookup or
    ''' the amount is missing.
    ''' </summary>
    <VSEditor("", "PaidValue")>
    Public ReadOnly Property EventDelegate_PaidValue As Decimal?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If

            Return EventDelegate_EventDelegateLK?.PaidValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_PaidValue_Formatted As String
        Get
            Dim lngFV As String = ""

            If UserGetFormattedValue("EventDelegate_PaidValue", lngFV) = False Then
                ' Uses the same current-culture currency format as TransValue; a Nothing paid
                ' amount produces an empty string.
                lngFV = String.Format("{0:c}", EventDelegate_PaidValue)
            End If

            Return lngFV
        End Get
    End Property

    Public ReadOnly Property EventDelegate_PaidValue_Label As String
        Get
            Dim lngOverrideLabel As String = ""
            If UserGetLabelDsc("EventDelegate_PaidValue", lngOverrideLabel) = False Then
                lngOverrideLabel = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return lngOverrideLabel
        End Get
    End Property

    Public ReadOnly Property EventDelegate_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A zero paid amount hides the field in Edit mode. A Nothing amount makes
                        ' the comparison Nothing, so the field stays visible.
                        If EventDelegate_PaidValue = 0D Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Non-nullable Guid. If coalesces a missing GroupMemberID_GroupMemberLK to Guid.Empty, so
    ''' bindings always receive a Guid value and never Nothing. Design mode returns a parsed
    ''' constant without touching the lookup.
    ''' </summary>
    <VSEditor("tblGroupMember", "GroupID")>
    Public ReadOnly Property GroupMemberID_GroupID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return If(GroupMemberID_GroupMemberLK?.GroupID, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_GroupID_Label As String
        Get
            Dim lngOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_GroupID", lngOverrideLabel) = False Then
                lngOverrideLabel = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return lngOverrideLabel
        End Get
    End Property

    ''' <summary>
    ''' The group ID has no emptiness rule, so only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' Notspecified shows the group ID in every ViewMode. No emptiness test is made, so
                ' the Guid.Empty fallback is displayed too.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim lngVM = ViewMode
                    Return True

                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Nullable Guid, unlike GroupID. A missing lookup and a null PupilID both give Nothing, and
    ''' there is no Guid.Empty fallback.
    ''' </summary>
    <VSEditor("tblGroupMember", "PupilID")>
    Public ReadOnly Property GroupMemberID_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return GroupMemberID_GroupMemberLK?.PupilID
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_PupilID_Label As String
        Get
            Dim lngOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_PupilID", lngOverrideLabel) = False Then
                lngOverrideLabel = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return lngOverrideLabel
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Look at binding conditions
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Is Nothing catches both a missing lookup and a null PupilID, hiding the
                        ' field in Edit mode. Outside Edit mode it stays visible.
                        If GroupMemberID_PupilID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' A single-character code with MaxLength 1. The design-mode placeholder "A" maps to "Active"
    ''' in the formatted property below.
    ''' </summary>
    <VSEditor("tblGroupMember", "Status", MaxLength:=1)>
    Public ReadOnly Property GroupMemberID_Status As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "A"
            End If

            Return GroupMemberID_GroupMemberLK?.Status
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Status_Formatted As String
        Get
            Dim lngFV As String = ""

            ' A hook that returns True fully replaces the mapping below. Otherwise a Nothing
            ' status gives an empty string, and each known one-letter code maps to a fixed English
            ' description. These descriptions are not routed through XperiosLanguage, unlike the
            ' labels.
            If UserGetFormattedValue("GroupMemberID_Status", lngFV) = False Then
                If GroupMemberID_Status Is Nothing Then
                    lngFV = ""
                Else
                    ' Twelve codes are mapped: A, C, D, E, L, M, O, R, S, V, W and Z. For example,
                    ' "W" becomes "Waiting List" and "Z" becomes "Progressing".
                    Select Case GroupMemberID_Status
                        Case "A"
                            lngFV = "Active"
                        Case "C"
                            lngFV = "Cancelled Application"
                        Case "D"
                            lngFV = "Offer Declined"
                        Case "E"
                            lngFV = "Evaluating"
                        Case "L"
                            lngFV = "Considering"
                        Case "M"
                            lngFV = "Modification Requested"
                        Case "O"
                            lngFV = "Offered"
                        Case "R"
                            lngFV = "Requested Cancellation"
                        Case "S"
                            lngFV = "Submitted For Audition"
                        Case "V"
                            lngFV = "Validation Required"
                        Case "W"
                            lngFV = "Waiting List"
                        Case "Z"
                            lngFV = "Progressing"

                        ' Codes not listed, including an empty string, produce an empty string
                        ' rather than the raw code. An unrecognised status therefore shows blank
                        ' text.
                        Case Else
                            lngFV = ""
                    End Select
                End If
            End If

            Return lngFV

        End Get

    End Property

    Public ReadOnly Property GroupMemberID_Status_Label As String
        Get
            Dim lngOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_Status", lngOverrideLabel) = False Then
                ' Here the language key and the English default are the same word.
                lngOverrideLabel = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return lngOverrideLabel
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Nothing and "" both compare equal to "", so in Edit mode the status
                        ' hides when missing. An unrecognised non-empty code keeps it visible,
                        ' even though its formatted text from the mapping above is blank.
                        If GroupMemberID_Status = "" Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' These are per-status visibility flags, each keyed by its own hook name. They consult only
    ''' UserCodeCheckVisibility and never look at the current Status value or ViewMode. Without a
    ''' hook answer every one is True, and any unexpected enum value makes it False.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Look at binding conditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hook key is GroupMemberID_Status_Cancelled. Nothing in this code links it to the "C"
    ''' mapping above, so hook code must test for this exact string.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Look at binding conditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule set as the other status flags; only the key string passed to the hook differs.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Look at binding conditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Status_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Look at binding conditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hook key uses "Considering", which matches the description text for code "L" rather than
    ''' the code letter itself.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Considering_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Considering")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Look at binding conditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' True under Notspecified in every ViewMode, whatever status the record holds.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Look at binding conditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Status_Offered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Offered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Look at binding conditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key reads RequestedCancellation, while the description text above reads "Requested
    ''' Cancellation"; hooks see only the key.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Look at binding conditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hook key is SubmittedAudition, which differs from the description text "Submitted For
    ''' Audition". The key string is what a hook must match.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_SubmittedAudition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_SubmittedAudition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Look at binding conditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Like its siblings, this flag is evaluated independently of GroupMemberID_Status_Visible.
    ''' Hiding the status field does not hide it.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Look at binding conditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key is GroupMemberID_Status_Waiting, shorter than the "Waiting List" description text.
    ''' Hook code must use this exact string.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Look at binding conditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the last of the twelve status flags, one for each mapped code, and it follows the
    ''' identical Hide, Show, Notspecified and fallback sequence.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status_Progressing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Progressing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Look at binding conditions
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Live values come from the lookup's StartDate and are Nothing when either the lookup or the
    ''' date is missing. Design mode returns a fixed placeholder instead.
    ''' </summary>
    <VSEditor("tblGroupMember", "StartDate")>
    Public ReadOnly Property GroupMemberID_StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If

            Return GroupMemberID_GroupMemberLK?.StartDate
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_StartDate_Formatted As String
        Get
            Dim lngFV As String = ""

            If UserGetFormattedValue("GroupMemberID_StartDate", lngFV) = False Then
                ' The HasValue guard leaves the result as an empty string for a missing date.
                If GroupMemberID_StartDate.HasValue Then
                    ' Formatting uses CurrentUICulture, not CurrentCulture, so month abbreviations
                    ' follow the UI language. The output is a two-digit day, an abbreviated month
                    ' name and a two-digit year, joined by hyphens. The currency properties above
                    ' instead format with the current culture.
                    lngFV = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_StartDate)
                End If
            End If

            Return lngFV

        End Get

    End Property

    Public ReadOnly Property GroupMemberID_StartDate_Label As String
        Get
            Dim lngOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_StartDate", lngOverrideLabel) = False Then
                lngOverrideLabel = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return lngOverrideLabel
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Look at binding conditions
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Is Nothing on a Date? hides an unset start date in Edit mode; in other
                        ' modes the field shows with empty formatted text.
                        If GroupMemberID_StartDate Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Same shape as StartDate, reading FinishDate from the same lookup; Nothing when either is
    ''' missing.
    ''' </summary>
    <VSEditor("tblGroupMember", "FinishDate")>
    Public ReadOnly Property GroupMemberID_FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If

            Return GroupMemberID_GroupMemberLK?.FinishDate
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_FinishDate_Formatted As String
        Get
            Dim lngFV As String = ""

            If UserGetFormattedValue("GroupMemberID_FinishDate", lngFV) = False Then
                If GroupMemberID_FinishDate.HasValue Then
                    ' Uses the same UI-culture pattern as the start date, so both dates render
                    ' with matching month names and layout.
                    lngFV = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_FinishDate)
                End If
            End If

            Return lngFV

        End Get

    End Property

    Public ReadOnly Property GroupMemberID_FinishDate_Label As String
        Get
            Dim lngOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_FinishDate", lngOverrideLabel) = False Then
                lngOverrideLabel = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return lngOverrideLabel
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' An open-ended record with no finish date hides this field in Edit mode
                        ' only.
                        If GroupMemberID_FinishDate Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Nullable Guid read from the lookup's Subject. Unlike GroupID, it has no Guid.Empty fallback,
    ''' so a missing lookup gives Nothing.
    ''' </summary>
    <VSEditor("tblGroupMember", "Subject")>
    Public ReadOnly Property GroupMemberID_Subject As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return GroupMemberID_GroupMemberLK?.Subject
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Subject_Label As String
        Get
            Dim lngOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_Subject", lngOverrideLabel) = False Then
                lngOverrideLabel = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return lngOverrideLabel
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Look at binding conditions
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Is Nothing covers both a missing lookup and an unset subject, hiding the
                        ' field in Edit mode.
                        If GroupMemberID_Subject Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Text field with MaxLength 50, read from the lookup's Part; Nothing when the lookup is
    ''' missing.
    ''' </summary>
    <VSEditor("tblGroupMember", "Part", MaxLength:=50)>
    Public ReadOnly Property GroupMemberID_Part As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Part Value)"
            End If

            Return GroupMemberID_GroupMemberLK?.Part
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Part_Label As String
        Get
            Dim lngOverrideLabel As String = ""
            If UserGetLabelDsc("GroupMemberID_Part", lngOverrideLabel) = False Then
                lngOverrideLabel = XperiosLanguage.GetLanguageString("Part", "Part")
            End If
            Return lngOverrideLabel
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Part_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Part")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Look at binding conditions
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' As with the name fields, Nothing compares equal to "". In Edit mode an
                        ' empty or missing part hides the field; outside Edit mode it always shows
                        ' unless a hook says Hide.
                        If GroupMemberID_Part = "" Then
                            Return False
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select

        End Get

    End Property


End Class
