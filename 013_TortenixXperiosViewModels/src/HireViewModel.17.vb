' Exposes fields of two invoice lines, reached through the Term4 and Term5 invoice-line lookups,
' as read-only properties of the hire view model for binding. Most fields come as a set of
' properties: the value, copied from the lookup view model or the type's default when that lookup
' is Nothing; a label that prefers a user override over a language string; a visibility flag that
' asks user code first and then applies a per-field rule; and sometimes a formatted text. The
' Term5 lookup is loaded on a background task under a single-permit write lock, and a change
' notification follows so bound value properties are read again. In design mode every value getter
' returns a fixed result without touching a lookup.
Option Strict On
Option Explicit On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class HireViewModel


#Region "   Term4InvoiceLineID_LedgerCode"

    ''' <summary>
    ''' Ledger code of the Term4 invoice line, read through the lookup view model on each get, so it
    ''' follows whatever lookup is currently held. When the lookup is Nothing, VB converts the
    ''' returned Nothing to the Guid default, so callers cannot tell "no line" apart from that value
    ''' here.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term4InvoiceLineID_LedgerCode As System.Guid
        Get
            ' Returns before the lookup property is read, so a designer rendering the view never
            ' triggers a lookup.
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim l As ViewModels.LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK
            If l Is Nothing = True Then
                Return Nothing
            Else
                Return l.LedgerCode
            End If

        End Get
    End Property

    ''' <summary>
    ''' A user-supplied label wins when UserGetLabelDsc reports True; otherwise the text comes from
    ''' the language table under key "LedgerCode", with "Ledger Code" used when that key has no
    ''' entry.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_LedgerCode_Label As String
        Get
            Dim ll As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_LedgerCode", ll) = False Then
                ll = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return ll
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from user code are final. For Notspecified both ViewMode branches return True,
    ''' so without a user rule the field shows in every mode. Case Else hides the field for any
    ''' other enum value.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.EditMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "   Term4InvoiceLineID_ServiceType"

    ''' <summary>
    ''' Service type of the Term4 line, with the same lookup and Nothing-to-default behaviour as the
    ''' ledger code above.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term4InvoiceLineID_ServiceType As System.Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim l As ViewModels.LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK
            If l Is Nothing = True Then
                Return Nothing
            Else
                Return l.ServiceType
            End If

        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_ServiceType_Label As String
        Get
            Dim ll As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_ServiceType", ll) = False Then
                ll = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return ll
        End Get
    End Property

    ''' <summary>
    ''' Same three-way rule as the ledger code: shown unless user code returns Hide or an unlisted
    ''' enum value.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.EditMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "   Term4InvoiceLineID_SourceType"

    ''' <summary>
    ''' Byte code of the Term4 line's source. With no lookup, Nothing becomes 0 for a Byte, which
    ''' the formatted text below renders as "Manual".
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term4InvoiceLineID_SourceType As Byte
        Get
            ' Design mode yields 0, so a designer sees the "Manual" text.
            If Bootstrapper.IsDesignMode = True Then Return 0
            Dim l As ViewModels.LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK
            If l Is Nothing = True Then
                Return Nothing
            Else
                Return l.SourceType
            End If

        End Get
    End Property

    ''' <summary>
    ''' Display text for the source code. User code may supply the text; otherwise the code is
    ''' mapped by hand. Examples: 3 gives "Hire Charge", 20 gives "Exam Certificate Cost", and 7 has
    ''' no case, so it gives an empty string.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_Formatted As String
        Get
            Dim ll As String = ""
            ' ll is returned at the end only when UserGetFormattedValue reports True; on False
            ' every path leaves through the Select or the empty-string return.
            If UserGetFormattedValue("Term4InvoiceLineID_SourceType", ll) = False Then

                ' Select Case matches by value, so the mixed textual order (19 before 2, 21 before
                ' 3) does not matter. A new code needs its own Case here and, to be controllable,
                ' a matching per-value visibility property below.
                Select Case Term4InvoiceLineID_SourceType
                    Case 0
                        Return "Manual"
                    Case 1
                        Return "Tuition Charge"
                    Case 11
                        Return "Audition"
                    Case 12
                        Return "Event Charge"
                    Case 13
                        Return "Study Charge"
                    Case 15
                        Return "Exam Session Charge"
                    Case 16
                        Return "Group Membership Extra"
                    Case 17
                        Return "Event Extra"
                    Case 18
                        Return "Exam Session Accompanist"
                    Case 19
                        Return "Delivery Charge"
                    Case 2
                        Return "Group Membership"
                    Case 20
                        Return "Exam Certificate Cost"
                    Case 21
                        Return "Resource Purchase"
                    Case 3
                        Return "Hire Charge"
                    Case 4
                        Return "School Contract"
                    Case 5
                        Return "Tuition Subsidy"
                    Case 6
                        Return "Hire Subsidy"
                End Select
                ' Codes with no Case, such as 7 to 10, 14 or anything above 21, end here with an
                ' empty text.
                Return ""

            End If
            Return ll
        End Get
    End Property

    ''' <summary>
    ''' Label falls back to the language key "SourceType", with "Source Type" as the English
    ''' default.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_Label As String
        Get
            Dim ll As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_SourceType", ll) = False Then
                ll = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return ll
        End Get
    End Property

    ''' <summary>
    ''' Field-level visibility for the source code, using the same rule as the ledger code: shown
    ''' unless user code hides it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.EditMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-value visibility: the key is the field name plus the value's name, here "Manual" for
    ''' code 0. Notspecified returns True without looking at ViewMode, unlike the field-level rules,
    ''' so a value is hidden only by an explicit Hide or by an unlisted enum value.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_Manual")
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

    ''' <summary>
    ''' Controls the entry for code 1, "Tuition Charge"; its key suffix drops the space from the
    ''' display name.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_TuitionCharge")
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

    ''' <summary>
    ''' Controls the entry for code 11, "Audition"; the rules are the same as for Manual.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_Audition")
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

    ''' <summary>
    ''' Controls the entry for code 12, "Event Charge", with key suffix EventCharge.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_EventCharge")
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

    ''' <summary>
    ''' Controls the entry for code 13, "Study Charge"; Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_StudyCharge")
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

    ''' <summary>
    ''' Controls the entry for code 15, "Exam Session Charge". No property exists for 14 because the
    ''' formatted mapping has no code 14.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_ExamSessionCharge")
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

    ''' <summary>
    ''' Controls the entry for code 16, "Group Membership Extra", keyed GroupMembershipExtra.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_GroupMembershipExtra")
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

    ''' <summary>
    ''' Controls the entry for code 17, "Event Extra"; only an explicit Hide or an unlisted enum
    ''' value hides it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_EventExtra")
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

    ''' <summary>
    ''' Controls the entry for code 18, "Exam Session Accompanist".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_ExamSessionAccompanist")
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

    ''' <summary>
    ''' Controls the entry for code 19, "Delivery Charge".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_DeliveryCharge")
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

    ''' <summary>
    ''' Controls the entry for code 2, "Group Membership". Its key differs from the code 16 key only
    ''' by the missing "Extra" suffix.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_GroupMembership")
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

    ''' <summary>
    ''' Controls the entry for code 20, "Exam Certificate Cost".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_ExamCertificateCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_ExamCertificateCost")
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

    ''' <summary>
    ''' Controls the entry for code 21, "Resource Purchase", the highest code the formatted text
    ''' maps.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_ResourcePurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_ResourcePurchase")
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

    ''' <summary>
    ''' Controls the entry for code 3, "Hire Charge".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_HireCharge")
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

    ''' <summary>
    ''' Controls the entry for code 4, "School Contract".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_SchoolContract")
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

    ''' <summary>
    ''' Controls the entry for code 5, "Tuition Subsidy".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_TuitionSubsidy")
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

    ''' <summary>
    ''' Controls the entry for code 6, "Hire Subsidy". With this one, every code in the formatted
    ''' mapping has a matching visibility key.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceType_HireSubsidy")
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

#End Region


#Region "   Term4InvoiceLineID_SourceID"

    ''' <summary>
    ''' Nullable source ID of the Term4 line. Here Nothing stays a Guid? without a value, so a
    ''' missing lookup and a line with no source both read as no value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term4InvoiceLineID_SourceID As System.Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim l As ViewModels.LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK
            If l Is Nothing = True Then
                Return Nothing
            Else
                Return l.SourceID
            End If

        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceID_Label As String
        Get
            Dim ll As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_SourceID", ll) = False Then
                ll = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return ll
        End Get
    End Property

    ''' <summary>
    ''' In edit mode this field is hidden when there is no source ID, and shown when there is one.
    ''' In any other mode it shows. Example: in edit mode with no lookup loaded, SourceID has no
    ''' value, so this returns False.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.EditMode Then
                        ' Is Nothing on a Guid? is True when it holds no value. This reads the
                        ' value property again, so it reflects the lookup at the moment of the
                        ' check.
                        If Term4InvoiceLineID_SourceID Is Nothing = True Then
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
        End Get
    End Property

#End Region


#Region "   Term4InvoiceLineID_ActivityRate"

    ''' <summary>
    ''' Nullable activity rate reference of the Term4 line; no lookup gives no value, as with
    ''' SourceID.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term4InvoiceLineID_ActivityRate As System.Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim l As ViewModels.LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK
            If l Is Nothing = True Then
                Return Nothing
            Else
                Return l.ActivityRate
            End If

        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_ActivityRate_Label As String
        Get
            Dim ll As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_ActivityRate", ll) = False Then
                ll = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return ll
        End Get
    End Property

    ''' <summary>
    ''' Edit mode hides the field when the activity rate has no value; all other modes show it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.EditMode Then
                        If Term4InvoiceLineID_ActivityRate Is Nothing = True Then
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
        End Get
    End Property

#End Region


#Region "   Term4InvoiceLineID_PupilID"

    ''' <summary>
    ''' Nullable pupil ID of the Term4 line; no lookup gives no value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term4InvoiceLineID_PupilID As System.Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim l As ViewModels.LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK
            If l Is Nothing = True Then
                Return Nothing
            Else
                Return l.PupilID
            End If

        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_PupilID_Label As String
        Get
            Dim ll As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_PupilID", ll) = False Then
                ll = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return ll
        End Get
    End Property

    ''' <summary>
    ''' Same rule as SourceID: hidden in edit mode when there is no pupil ID, otherwise shown.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.EditMode Then
                        If Term4InvoiceLineID_PupilID Is Nothing = True Then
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
        End Get
    End Property

    ''' <summary>
    ''' Loads the Term5 lookup into its backing field and then announces the change, so Term5 value
    ''' properties are re-read by bindings. The caller waits at most 20000 ms. If the load is
    ''' slower, this returns first and the field and notification arrive later from the background
    ''' task.
    ''' </summary>
    Public Async Function EnsureTerm5InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        ' The work runs through BackgroundInvokeWithStatus, with the localized "Loading..." text
        ' as busy status and an empty title.
        Await BackgroundInvokeWithStatus(Async Function()
                                             ' Taken synchronously before the await. The permit is
                                             ' then held across the whole lookup read, so a second
                                             ' load entering here blocks a pool thread until the
                                             ' first one exits.
                                             VMLock.EnterWriteLock()
                                             Try
                                                 Me.m_Term5InvoiceLineID_DLInvoiceLineLK = Await Term5InvoiceLineID_DLInvoiceLineLKAsync()
                                             Catch ex As Exception
                                                 ' Rethrows unchanged. The Finally still releases the
                                                 ' permit, and the change notification below is
                                                 ' skipped, so on failure the backing field keeps its
                                                 ' previous value.
                                                 Throw
                                             Finally
                                                 ' Releasing in Finally keeps the single permit from
                                                 ' being lost when the read throws; a lost permit
                                                 ' would block every later load forever.
                                                 VMLock.ExitWriteLock()
                                             End Try
                                             ' Raised after the lock is released and only after a
                                             ' successful assignment. It runs on the background
                                             ' task's thread, not the caller's.
                                             Me.OnPropertyChanged("Term5InvoiceLineID_DLInvoiceLineLK")
                                         End Function, 20000, "", XperiosLanguage.GetLanguageString("_BackgroundLoad", "Loading..."))
    End Function

    ''' <summary>
    ''' Reads the invoice line that Term5InvoiceLineID names; Nothing when no ID is set or the line
    ''' cannot be read.
    ''' </summary>
    Private Async Function Term5InvoiceLineID_DLInvoiceLineLKAsync() As Task(Of LKDLInvoiceLineViewModel)
        Return Await LKDLInvoiceLineViewModel.Current(Me.Term5InvoiceLineID)
    End Function

    ''' <summary>
    ''' Runs Work on a background task, showing Status as the busy text of the screen that holds this
    ''' hire while it runs, and waits for it at most TimeoutMilliseconds (the work then carries on
    ''' alone). An exception of Work reaches the caller. Title names the job.
    ''' </summary>
    Private Async Function BackgroundInvokeWithStatus(Work As Func(Of Task), TimeoutMilliseconds As Integer, Title As String, Status As String) As Task
        ' May be Nothing; then no busy text is shown, but the work still runs and is still waited
        ' for.
        Dim Screen As IUpdateableViewModel = Me.ParentUpdateableViewModel
        If Screen IsNot Nothing Then Screen.StartScreenUpdate(Status)
        Try
            ' Task.Run unwraps the Func(Of Task), so WorkTask completes when the async lambda
            ' finishes, not when it first yields.
            Dim WorkTask As Task = Task.Run(Work)
            ' WhenAny races the work against the timer. Awaiting WorkTask only when it wins is
            ' what carries its exception to the caller. When the timer wins, the work is not
            ' awaited, so a later failure is not observed here.
            If Await Task.WhenAny(WorkTask, Task.Delay(TimeoutMilliseconds)) Is WorkTask Then Await WorkTask
        Finally
            ' Ends the busy state on success, on exception and on timeout alike, so every
            ' StartScreenUpdate is paired with one EndScreenUpdate.
            If Screen IsNot Nothing Then Screen.EndScreenUpdate()
        End Try
    End Function

    ''' <summary>
    ''' Announces a change of the property PropertyName to the screens bound to this hire.
    ''' </summary>
    Protected Overloads Sub OnPropertyChanged(PropertyName As String)
        Me.RaisePropertyChanged(PropertyName)
    End Sub

    ''' <summary>
    ''' The write lock over this hire's loaded lookups. It has no thread affinity, so a load that
    ''' awaits between EnterWriteLock and ExitWriteLock may release it on another thread.
    ''' </summary>
    Private ReadOnly VMLock As New ViewModelWriteLock

    ''' <summary>
    ''' Binary lock built on a semaphore with one permit. It is not reentrant: a second
    ''' EnterWriteLock on the same path before ExitWriteLock waits forever.
    ''' </summary>
    Private Class ViewModelWriteLock
        ''' <summary>
        ''' Initial count 1 and maximum 1 allow one holder at a time. Releasing more often than
        ''' entering throws SemaphoreFullException.
        ''' </summary>
        Private ReadOnly Gate As New System.Threading.SemaphoreSlim(1, 1)

        Public Sub EnterWriteLock()
            ' Wait blocks the calling thread rather than awaiting, so callers should be on a pool
            ' thread, as the load above is through Task.Run.
            Gate.Wait()
        End Sub

        Public Sub ExitWriteLock()
            ' Must be called exactly once for each EnterWriteLock, on whatever thread finishes the
            ' work.
            Gate.Release()
        End Sub
    End Class

#End Region


#Region "   Term5InvoiceLineID_TransID"

    ''' <summary>
    ''' Transaction ID of the Term5 line. It reads the backing lookup set by the load above; before
    ''' that load completes, or if it fails, the Guid default is returned.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term5InvoiceLineID_TransID As System.Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim l As ViewModels.LKDLInvoiceLineViewModel = Me.Term5InvoiceLineID_DLInvoiceLineLK
            If l Is Nothing = True Then
                Return Nothing
            Else
                Return l.TransID
            End If

        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_TransID_Label As String
        Get
            Dim ll As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_TransID", ll) = False Then
                ll = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return ll
        End Get
    End Property

    ''' <summary>
    ''' Shown in every mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.EditMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "   Term5InvoiceLineID_TransLineNo"

    ''' <summary>
    ''' Line number of the Term5 line. With no lookup, Nothing becomes 0 for an Integer.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term5InvoiceLineID_TransLineNo As Integer
        Get
            ' Design mode yields 1, so the edit-mode test below keeps the field visible in a
            ' designer.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim l As ViewModels.LKDLInvoiceLineViewModel = Me.Term5InvoiceLineID_DLInvoiceLineLK
            If l Is Nothing = True Then
                Return Nothing
            Else
                Return l.TransLineNo
            End If

        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_TransLineNo_Label As String
        Get
            Dim ll As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_TransLineNo", ll) = False Then
                ll = XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return ll
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.EditMode Then
                        ' A line number of 0, including the 0 produced when the Term5 lookup is
                        ' not loaded, hides the field in edit mode.
                        If Term5InvoiceLineID_TransLineNo = 0 Then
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
        End Get
    End Property

#End Region


#Region "   Term5InvoiceLineID_VATCode"

    ''' <summary>
    ''' VAT code of the Term5 line; no lookup gives the Guid default.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term5InvoiceLineID_VATCode As System.Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim l As ViewModels.LKDLInvoiceLineViewModel = Me.Term5InvoiceLineID_DLInvoiceLineLK
            If l Is Nothing = True Then
                Return Nothing
            Else
                Return l.VATCode
            End If

        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_VATCode_Label As String
        Get
            Dim ll As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_VATCode", ll) = False Then
                ' The English fallback has no space, unlike most labels in this class.
                ll = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return ll
        End Get
    End Property

    ''' <summary>
    ''' Shown in every mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.EditMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "   Term5InvoiceLineID_VATRate"

    ''' <summary>
    ''' VAT rate of the Term5 line. With no lookup, Nothing becomes 0 for a Decimal.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term5InvoiceLineID_VATRate As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim l As ViewModels.LKDLInvoiceLineViewModel = Me.Term5InvoiceLineID_DLInvoiceLineLK
            If l Is Nothing = True Then
                Return Nothing
            Else
                Return l.VATRate
            End If

        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_VATRate_Formatted As String
        Get
            Dim ll As String = ""
            If UserGetFormattedValue("Term5InvoiceLineID_VATRate", ll) = False Then
                ' Uses the current culture and keeps the Decimal's stored scale. Example: 20.00
                ' formats as "20.00" under a culture with a point separator and "20,00" under one
                ' with a comma.
                Return String.Format("{0}", Term5InvoiceLineID_VATRate)
            End If
            Return ll
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_VATRate_Label As String
        Get
            Dim ll As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID_VATRate", ll) = False Then
                ' The language key and English fallback are both "VATRate", with no space.
                ll = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return ll
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.EditMode Then
                        ' Comparing a Decimal with Nothing compares with 0. A real rate of 0 is
                        ' therefore hidden in edit mode just like an unloaded lookup.
                        If Term5InvoiceLineID_VATRate = Nothing Then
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
        End Get
    End Property

#End Region


#Region "   Term5InvoiceLineID_Cost"

    ''' <summary>
    ''' Cost of the Term5 line; design mode yields 1, and no lookup gives 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term5InvoiceLineID_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim l As ViewModels.LKDLInvoiceLineViewModel = Me.Term5InvoiceLineID_DLInvoiceLineLK
            If l Is Nothing = True Then
                Return Nothing
            Else
                Return l.Cost
            End If

        End Get
    End Property

#End Region


#Region "   Term4InvoiceLineID_Reference"

    ''' <summary>
    ''' Reference text of the Term4 line, at most 100 characters by its editor attribute. With no
    ''' lookup the result is Nothing, not an empty string.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term4InvoiceLineID_Reference As String
        Get
            ' A fixed non-empty design-mode text, so the edit-mode test below shows the field in a
            ' designer.
            If Bootstrapper.IsDesignMode = True Then Return "(Reference Value)"
            Dim l As ViewModels.LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK
            If l Is Nothing = True Then
                Return Nothing
            Else
                Return l.Reference
            End If

        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Reference_Label As String
        Get
            Dim ll As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_Reference", ll) = False Then
                ' The language key and English fallback are both "Reference".
                ll = XperiosLanguage.GetLanguageString("Reference", "Reference")
            End If
            Return ll
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Reference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.EditMode Then
                        ' VB string equality treats Nothing as "", so both a missing lookup and an
                        ' empty reference hide the field in edit mode.
                        If Term4InvoiceLineID_Reference = "" Then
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
        End Get
    End Property

#End Region


#Region "  Term4InvoiceLineID_CalculationDsc"

    ''' <summary>
    ''' Calculation description of the Term4 line, allowing up to 10000 characters by its editor
    ''' attribute; with no lookup it returns Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
    Public ReadOnly Property Term4InvoiceLineID_CalculationDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(CalculationDsc Value)"
            Dim l As ViewModels.LKDLInvoiceLineViewModel = Me.Term4InvoiceLineID_DLInvoiceLineLK
            If l Is Nothing = True Then
                Return Nothing
            Else
                Return l.CalculationDsc
            End If

        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_CalculationDsc_Label As String
        Get
            Dim ll As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID_CalculationDsc", ll) = False Then
                ' The key is "CalculationDsc", but the English fallback reads just "Calculation".
                ll = XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
            End If
            Return ll
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_CalculationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_CalculationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.EditMode Then
                        ' As with Reference, Nothing and empty text both compare equal to "", so
                        ' the description is hidden in edit mode when the lookup is missing or the
                        ' text is blank.
                        If Term4InvoiceLineID_CalculationDsc = "" Then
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
        End Get
    End Property

#End Region


End Class
