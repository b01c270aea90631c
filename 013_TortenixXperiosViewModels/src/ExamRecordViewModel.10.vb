' Exposes, read-only, the details of the group member and the pupil linked to an exam record, so a
' view can bind to them without walking the lookup objects itself. Every group-member value is
' read through GroupMemberID_GroupMemberLK, and every pupil value through PupilID_PupilLK, using
' null-conditional access. Most fields come as a set: the value itself, a _Label that a user hook
' may override before localized text is used, and a _Visible flag that a user hook decides first
' and ViewMode decides next. Two fields also have a _Formatted string, again with a user hook
' tried first. In design mode each value getter returns a fixed placeholder so the designer can
' show something without loaded data.
Imports Tortenix.Xperios.Core

Partial Public Class ExamRecordViewModel

    ''' <summary>
    ''' The attribute records the source table and column for the value, plus a maximum length for
    ''' string columns. Here the table is tblServiceType, yet the value is still read from the
    ''' group-member lookup, as it is for every GroupMemberID_ field below whatever table the
    ''' attribute names.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property GroupMemberID_InvoiceFrequency As String
        Get

            ' Design mode is checked before the lookup is touched, so the designer never depends
            ' on GroupMemberID_GroupMemberLK being loaded. String fields return their column name
            ' in brackets as a visible placeholder.
            If Bootstrapper.IsDesignMode Then
                Return "(InvoiceFrequency Value)"
            End If
            ' The ?. operator yields Nothing when no group member has been looked up, so a missing
            ' lookup reads as a Nothing string rather than raising an error.
            Return Me.GroupMemberID_GroupMemberLK?.InvoiceFrequency
        End Get

    End Property
    ''' <summary>
    ''' Label text comes from two sources in turn: a per-property override first, then the shared
    ''' language table. Every _Label property in this class follows the same two steps.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InvoiceFrequency_Label As String
        Get
            Dim Result As String = ""
            ' The override is looked up by the full property name, prefix included, so each
            ' property can be relabelled on its own. When the hook returns True, whatever it left
            ' in Result is returned and the language table is not consulted.
            If Not Me.UserGetLabelDsc("GroupMemberID_InvoiceFrequency", Result) Then
                ' The language table is keyed by the bare column name, without the GroupMemberID_
                ' prefix. The second argument is the English text used when that key has no entry.
                Result = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return Result
        End Get

    End Property
    ''' <summary>
    ''' Visibility is settled in three layers: an explicit Show or Hide from user code, then a rule
    ''' that depends on ViewMode, then a default of visible.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InvoiceFrequency_Visible As Boolean
        Get
            ' The user-code answer always wins when it is Show or Hide. ViewMode is only consulted
            ' when it reports Notspecified.
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosClientSaveModes.Completion
                            ' In VB a Nothing string compares equal to "". So in Completion mode
                            ' the field hides both when the value is empty and when no group
                            ' member is loaded. For example, a lookup of Nothing makes
                            ' GroupMemberID_InvoiceFrequency Nothing, the test is True, and the
                            ' result is False.
                            If Me.GroupMemberID_InvoiceFrequency = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                ' Any enum value other than the three handled above hides the field. An unexpected
                ' answer from the hook therefore fails toward not showing it.
                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Boolean column, so the attribute carries no MaxLength. The design-mode placeholder is False.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property GroupMemberID_DirectPurchase As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Me.GroupMemberID_GroupMemberLK?.DirectPurchase
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_DirectPurchase_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_DirectPurchase", Result) Then
                Result = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return Result
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_DirectPurchase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For this Boolean the Select has only Case Else. Under Notspecified it is
                    ' visible in every view mode, Completion included. A False value is never
                    ' treated as empty the way a blank string is.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' The attribute names tblContact, but the value is still read from the same group-member
    ''' lookup object.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property GroupMemberID_FirstName As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            Return Me.GroupMemberID_GroupMemberLK?.FirstName
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_FirstName_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_FirstName", Result) Then
                Result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return Result
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosClientSaveModes.Completion
                            ' Same Completion rule as the other string fields. A first name that
                            ' is blank or Nothing hides the field; any non-empty text shows it.
                            If Me.GroupMemberID_FirstName = "" Then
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

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property GroupMemberID_LastName As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            Return Me.GroupMemberID_GroupMemberLK?.LastName
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_LastName_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_LastName", Result) Then
                ' The language key "LastName" is the same one PupilID_LastName_Label uses, so both
                ' share a default caption. Their override keys differ, so user code can still
                ' relabel each one separately.
                Result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return Result
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosClientSaveModes.Completion
                            If Me.GroupMemberID_LastName = "" Then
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
    ''' Second Boolean field. Like DirectPurchase, its visibility under Notspecified does not depend
    ''' on its value.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property GroupMemberID_BlockAllCommunication As Boolean
        Get

            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Me.GroupMemberID_GroupMemberLK?.BlockAllCommunication
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_BlockAllCommunication_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_BlockAllCommunication", Result) Then
                Result = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return Result
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Case Else exists here, so in Completion mode a False value still shows,
                    ' unlike the string and nullable fields.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Nullable Guid fields take their value from the lookup as it is. When the lookup is Nothing,
    ''' ?. yields a Guid? with no value.
    ''' </summary>
    <VSEditor("tblGroupMember", "ProgressedFrom")>
    Public ReadOnly Property GroupMemberID_ProgressedFrom As Guid?
        Get

            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' If either the lookup or its ProgressedFrom is empty, the result has no value. The
            ' _Visible property below relies on that.
            Return Me.GroupMemberID_GroupMemberLK?.ProgressedFrom
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_ProgressedFrom_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_ProgressedFrom", Result) Then
                Result = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return Result
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_ProgressedFrom_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosClientSaveModes.Completion
                            ' Nullable fields use HasValue instead of a comparison with "". In
                            ' Completion mode the field is hidden when no group member is loaded
                            ' or the stored Guid is absent, and shown when any Guid is present.
                            If Me.GroupMemberID_ProgressedFrom.HasValue = False Then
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

    <VSEditor("tblGroupMember", "ProgressedTo")>
    Public ReadOnly Property GroupMemberID_ProgressedTo As Guid?
        Get

            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.GroupMemberID_GroupMemberLK?.ProgressedTo
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_ProgressedTo_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_ProgressedTo", Result) Then
                Result = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If
            Return Result
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_ProgressedTo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosClientSaveModes.Completion
                            If Me.GroupMemberID_ProgressedTo.HasValue = False Then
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
    ''' Nullable date read from the group-member lookup. In design mode it returns a fixed date so
    ''' the formatted property below has something to render.
    ''' </summary>
    <VSEditor("tblGroupMember", "ProgressedNotification")>
    Public ReadOnly Property GroupMemberID_ProgressedNotification As Date?
        Get

            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Me.GroupMemberID_GroupMemberLK?.ProgressedNotification
        End Get

    End Property
    ''' <summary>
    ''' Display text for the date. It returns an empty string when there is no date and the hook
    ''' supplies nothing.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ProgressedNotification_Formatted As String
        Get
            Dim Result As String = ""
            ' A user hook may supply the whole formatted string, keyed by the value property's
            ' name. Built-in formatting runs only when the hook returns False.
            If Not Me.UserGetFormattedValue("GroupMemberID_ProgressedNotification", Result) Then
                ' The pattern gives a two-digit day, the abbreviated month name, and a two-digit
                ' year. The month name comes from the thread's UI culture, not its formatting
                ' culture, so it follows the interface language. Without a value Result stays "".
                If Me.GroupMemberID_ProgressedNotification.HasValue Then Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.GroupMemberID_ProgressedNotification)
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ProgressedNotification_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_ProgressedNotification", Result) Then
                Result = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return Result
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_ProgressedNotification_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosClientSaveModes.Completion
                            ' This checks the raw date, not the formatted text. A hook that
                            ' formats a missing date as some text does not make the field visible
                            ' in Completion mode.
                            If Me.GroupMemberID_ProgressedNotification.HasValue = False Then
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
    ''' Works the same way as ProgressedFrom: a nullable Guid taken directly from the group-member
    ''' lookup.
    ''' </summary>
    <VSEditor("tblGroupMember", "TransferedFrom")>
    Public ReadOnly Property GroupMemberID_TransferedFrom As Guid?
        Get

            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.GroupMemberID_GroupMemberLK?.TransferedFrom
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_TransferedFrom_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_TransferedFrom", Result) Then
                Result = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If
            Return Result
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_TransferedFrom_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_TransferedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosClientSaveModes.Completion
                            If Me.GroupMemberID_TransferedFrom.HasValue = False Then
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

    <VSEditor("tblGroupMember", "TransferedTo")>
    Public ReadOnly Property GroupMemberID_TransferedTo As Guid?
        Get

            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when either the lookup or its TransferedTo is missing. Completion mode then
            ' hides the field.
            Return Me.GroupMemberID_GroupMemberLK?.TransferedTo
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_TransferedTo_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_TransferedTo", Result) Then
                Result = XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
            End If
            Return Result
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_TransferedTo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_TransferedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosClientSaveModes.Completion
                            If Me.GroupMemberID_TransferedTo.HasValue = False Then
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
    ''' The attribute names tblGroup, yet the Guid comes from the group-member lookup like the
    ''' others. Its descriptive text and reference are exposed separately as LedgerCodeDsc and
    ''' LedgerCodeRef.
    ''' </summary>
    <VSEditor("tblGroup", "LedgerCode")>
    Public ReadOnly Property GroupMemberID_LedgerCode As Guid?
        Get

            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.GroupMemberID_GroupMemberLK?.LedgerCode
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_LedgerCode_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_LedgerCode", Result) Then
                Result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return Result
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_LedgerCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosClientSaveModes.Completion
                            If Me.GroupMemberID_LedgerCode.HasValue = False Then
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
    ''' String companion to LedgerCode, limited to 50 characters per the attribute.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
    Public ReadOnly Property GroupMemberID_LedgerCodeDsc As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(LedgerCodeDsc Value)"
            End If
            Return Me.GroupMemberID_GroupMemberLK?.LedgerCodeDsc
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_LedgerCodeDsc_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_LedgerCodeDsc", Result) Then
                ' The default English caption matches the one for GroupMemberID_LedgerCode. Only
                ' the language key, or an override keyed by property name, tells the two captions
                ' apart.
                Result = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
            End If
            Return Result
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_LedgerCodeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosClientSaveModes.Completion
                            If Me.GroupMemberID_LedgerCodeDsc = "" Then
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
    ''' Second string companion of LedgerCode, also limited to 50 characters.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
    Public ReadOnly Property GroupMemberID_LedgerCodeRef As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(LedgerCodeRef Value)"
            End If
            Return Me.GroupMemberID_GroupMemberLK?.LedgerCodeRef
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_LedgerCodeRef_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_LedgerCodeRef", Result) Then
                Result = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
            End If
            Return Result
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_LedgerCodeRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosClientSaveModes.Completion
                            ' A blank or Nothing reference hides the field in Completion mode, as
                            ' with LedgerCodeDsc.
                            If Me.GroupMemberID_LedgerCodeRef = "" Then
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
    ''' Nullable Guid whose attribute points at tblCentre. It is read from the group-member lookup
    ''' and follows the HasValue visibility rule.
    ''' </summary>
    <VSEditor("tblCentre", "Area")>
    Public ReadOnly Property GroupMemberID_Area As Guid?
        Get

            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.GroupMemberID_GroupMemberLK?.Area
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_Area_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("GroupMemberID_Area", Result) Then
                Result = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return Result
        End Get

    End Property
    Public ReadOnly Property GroupMemberID_Area_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosClientSaveModes.Completion
                            If Me.GroupMemberID_Area.HasValue = False Then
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
    ''' From here on, values come from the pupil lookup, PupilID_PupilLK, instead of the
    ''' group-member one. This field is a plain Integer, and its design-mode placeholder is 1.
    ''' </summary>
    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo As Integer
        Get

            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' PupilNo is reached through ?., which produces a nullable result. It is returned
            ' through the Integer property type.
            Return Me.PupilID_PupilLK?.PupilNo
        End Get

    End Property
    Public ReadOnly Property PupilID_PupilNo_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("PupilID_PupilNo", Result) Then
                Result = XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
            End If
            Return Result
        End Get

    End Property
    Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_PupilNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosClientSaveModes.Completion
                            ' For this Integer, zero counts as empty. In Completion mode a pupil
                            ' number of 0 hides the field, and any other number, negative ones
                            ' included, shows it.
                            If Me.PupilID_PupilNo = 0 Then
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
    ''' Reads LastName from the pupil lookup, although its attribute matches GroupMemberID_LastName.
    ''' The two properties stay independent because their override and visibility keys carry
    ''' different prefixes.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            Return Me.PupilID_PupilLK?.LastName
        End Get

    End Property
    Public ReadOnly Property PupilID_LastName_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("PupilID_LastName", Result) Then
                Result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return Result
        End Get

    End Property
    Public ReadOnly Property PupilID_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosClientSaveModes.Completion
                            If Me.PupilID_LastName = "" Then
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
    ''' Long free-text field, with the attribute allowing up to 10000 characters. Visibility uses
    ''' the blank-or-Nothing rule.
    ''' </summary>
    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(DietaryNeeds Value)"
            End If
            Return Me.PupilID_PupilLK?.DietaryNeeds
        End Get

    End Property
    Public ReadOnly Property PupilID_DietaryNeeds_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("PupilID_DietaryNeeds", Result) Then
                Result = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            End If
            Return Result
        End Get

    End Property
    Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosClientSaveModes.Completion
                            If Me.PupilID_DietaryNeeds = "" Then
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
    ''' Another long free-text pupil field, with the same length limit and Completion rule as
    ''' DietaryNeeds.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(MedicalNotes Value)"
            End If
            Return Me.PupilID_PupilLK?.MedicalNotes
        End Get

    End Property
    Public ReadOnly Property PupilID_MedicalNotes_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("PupilID_MedicalNotes", Result) Then
                Result = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            End If
            Return Result
        End Get

    End Property
    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosClientSaveModes.Completion
                            If Me.PupilID_MedicalNotes = "" Then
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
    ''' The raw stored text, returned unchanged. Display text is produced separately by the
    ''' _Formatted property below.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(MedicalInformationXML Value)"
            End If
            Return Me.PupilID_PupilLK?.MedicalInformationXML
        End Get

    End Property
    ''' <summary>
    ''' Display form of the medical information. A user hook gets the first chance to supply it.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetFormattedValue("PupilID_MedicalInformationXML", Result) Then
                ' When the hook declines, CoreFunctions.FormatXMLContent builds the text from the
                ' raw value. It is called even when no pupil is loaded and the raw value is
                ' Nothing.
                Result = CoreFunctions.FormatXMLContent(Me.PupilID_MedicalInformationXML)
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("PupilID_MedicalInformationXML", Result) Then
                Result = XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
            End If
            Return Result
        End Get

    End Property
    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosClientSaveModes.Completion
                            ' Visibility is judged on the raw value, not the formatted text. Blank
                            ' or Nothing raw content hides the field in Completion mode, whatever
                            ' formatting would produce.
                            If Me.PupilID_MedicalInformationXML = "" Then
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
    ''' String pupil field of up to 50 characters, read from the pupil lookup with a bracketed
    ''' placeholder in design mode.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID As String
        Get

            If Bootstrapper.IsDesignMode Then
                Return "(UPID Value)"
            End If
            Return Me.PupilID_PupilLK?.UPID
        End Get

    End Property
    ''' <summary>
    ''' Label for UPID, using the same override-then-language-table steps, with the key and default
    ''' text both "UPID".
    ''' </summary>
    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            Dim Result As String = ""
            If Not Me.UserGetLabelDsc("PupilID_UPID", Result) Then
                Result = XperiosLanguage.GetLanguageString("UPID", "UPID")
            End If
            Return Result
        End Get

    End Property
End Class
