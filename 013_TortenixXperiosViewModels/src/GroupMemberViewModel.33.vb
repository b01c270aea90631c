' Exposes read-only fields of related records to the group member view, each reached through a
' lookup object: the ProgressedFrom group-member lookup, the interest source lookup and the leave
' reason lookup. Most fields come as a group: a value getter, a Label getter and a Visible getter.
' A value getter returns a placeholder in design mode, a default when the lookup is Nothing, and
' otherwise the lookup's field. A Label getter takes a user override first and otherwise a
' translated string. A Visible getter asks user code first and otherwise hides empty values in
' View mode. Nothing is cached, and each Visible getter calls its value getter again.
Option Strict On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Partial Public Class GroupMemberViewModel

' tblGroupMember:ProgressedFrom ----
' tblServiceType:UseOfferProcess ----
    Public ReadOnly Property ProgressedFrom_UseOfferProcess_Label As String
        Get
            ' Label starts empty and is handed to UserGetLabelDsc. If that call returns True,
            ' whatever Label then holds is returned as is, with no translation fallback.
            Dim Label As String = ""
            ' The override key carries the relation prefix "ProgressedFrom_", but the translation
            ' key below is the bare column name. So an override can change this one screen field
            ' while the translation stays shared with every other field that uses the
            ' "UseOfferProcess" key.
            If UserGetLabelDsc("ProgressedFrom_UseOfferProcess", Label) = False Then
                ' This line runs only when no override was supplied. The second argument is the
                ' English text written into the code for the "UseOfferProcess" key.
                Label = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            ' The result is the override text, the translated text, or the empty starting value
            ' when an override call returned True without writing anything.
            Return (Label)
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in two stages: a user-code verdict first, then a built-in default.
    ''' This field has no value getter in this file, so the default cannot depend on a value.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_UseOfferProcess_Visible As Boolean
        Get
            ' UserCodeCheckVisibility maps as follows: Hide gives False, Show gives True,
            ' Notspecified falls through to the view-mode default, and any other enum value gives
            ' False.
            Select Case UserCodeCheckVisibility("ProgressedFrom_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The ViewMode Select has no cases, so Notspecified reaches the Return True
                    ' below in every view mode.
                    Select Case Me.ViewMode
                    End Select
                    Return (True)
                Case Else
                    ' Any CheckVisibilityEnum value other than the three named ones hides the
                    ' field rather than showing it.
                    Return (False)
            End Select
        End Get
    End Property

' tblGroupMember:ProgressedFrom ----
' tblServiceType:InvoiceFrequency ----
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_InvoiceFrequency As String
        Get
            ' In design mode the getter returns the literal placeholder before touching the
            ' lookup, so a designer shows text without loading data. Being non-empty, the
            ' placeholder also keeps the field visible under the View-mode rule.
            If Bootstrapper.IsDesignMode Then
                Return ("(InvoiceFrequency Value)")
            End If
            ' The lookup property is read once into a local, so the Nothing test and the field
            ' read below use the same object within one call.
            Dim LK As LKGroupMemberViewModel = Me.ProgressedFrom_GroupMemberLK
            If LK Is Nothing Then
                ' A missing lookup yields Nothing, not an empty string. VB's string = treats
                ' Nothing and "" as equal, so the Visible getter below still hides this case in
                ' View mode.
                Return (Nothing)
            End If
            ' The stored value is returned without trimming or checking against the MaxLength of 1
            ' declared on the attribute.
            Return (LK.InvoiceFrequency)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_InvoiceFrequency_Label As String
        Get
            Dim Label As String = ""
            ' For example, when no override exists for "ProgressedFrom_InvoiceFrequency", the
            ' label comes from the shared "InvoiceFrequency" key, with "Invoice Frequency" as the
            ' written-in text.
            If UserGetLabelDsc("ProgressedFrom_InvoiceFrequency", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_InvoiceFrequency_Visible As Boolean
        Get
            ' The lookup key passed to user code is the same relation-prefixed name used for the
            ' label override, so one name governs both label and visibility.
            Select Case UserCodeCheckVisibility("ProgressedFrom_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only View mode applies an emptiness test. For example, in View mode with no
                    ' ProgressedFrom lookup, the value is Nothing, Nothing = "" is True, and False
                    ' is returned. In any other view mode the same empty field falls through to
                    ' True, so it stays on screen.
                    Select Case Me.ViewMode
                        Case DataStateEnum.View
                            ' This calls the value getter again, repeating its design-mode and
                            ' lookup checks rather than reusing an earlier result.
                            If Me.ProgressedFrom_InvoiceFrequency = "" Then
                                Return (False)
                            End If
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
' tblGroupMember:ProgressedFrom ----
' tblServiceType:DirectPurchase ----
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ProgressedFrom_DirectPurchase As Boolean
        Get
            ' The design-mode placeholder for a Boolean is simply False, the same value a missing
            ' lookup produces below.
            If Bootstrapper.IsDesignMode Then
                Return (False)
            End If
            Dim LK As LKGroupMemberViewModel = Me.ProgressedFrom_GroupMemberLK
            ' With no lookup the result is False. Callers cannot tell "no progressed-from record"
            ' apart from a record whose DirectPurchase is False.
            If LK Is Nothing Then
                Return (False)
            End If
            Return (LK.DirectPurchase)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DirectPurchase_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ProgressedFrom_DirectPurchase", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like the other Boolean fields here, there is no View-mode emptiness test, so
                    ' Notspecified always shows DirectPurchase, including when it is False or the
                    ' lookup is missing.
                    Select Case Me.ViewMode
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
' tblGroupMember:ProgressedFrom ----
' tblContact:FirstName ----
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ProgressedFrom_FirstName As String
        Get
            ' The design-mode text "(FirstName Value)" is non-empty, so FirstName is shown in the
            ' designer even in View mode.
            If Bootstrapper.IsDesignMode Then
                Return ("(FirstName Value)")
            End If
            ' FirstName is read from the same group-member lookup as the service-type fields
            ' above. One ProgressedFrom_GroupMemberLK object supplies columns that the attributes
            ' attribute to several tables.
            Dim LK As LKGroupMemberViewModel = Me.ProgressedFrom_GroupMemberLK
            If LK Is Nothing Then
                Return (Nothing)
            End If
            ' The returned string is not trimmed, so the View-mode test below sees a
            ' whitespace-only name as non-empty.
            Return (LK.FirstName)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_FirstName_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ProgressedFrom_FirstName", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DataStateEnum.View
                            ' Only Nothing or "" hides the field. For example, a FirstName of " "
                            ' fails this test, and the field stays visible.
                            If Me.ProgressedFrom_FirstName = "" Then
                                Return (False)
                            End If
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
' tblGroupMember:ProgressedFrom ----
' tblContact:LastName ----
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ProgressedFrom_LastName As String
        Get
            ' LastName follows the FirstName pattern: a placeholder in design mode, Nothing when
            ' there is no lookup, otherwise the lookup's LastName as stored.
            If Bootstrapper.IsDesignMode Then
                Return ("(LastName Value)")
            End If
            Dim LK As LKGroupMemberViewModel = Me.ProgressedFrom_GroupMemberLK
            If LK Is Nothing Then
                Return (Nothing)
            End If
            Return (LK.LastName)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LastName_Label As String
        Get
            Dim Label As String = ""
            ' The override key "ProgressedFrom_LastName" is looked up before the shared "LastName"
            ' translation.
            If UserGetLabelDsc("ProgressedFrom_LastName", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DataStateEnum.View
                            ' In View mode, a missing lookup or an empty LastName hides the field.
                            ' Elsewhere it is shown even when blank, so it can still be edited.
                            If Me.ProgressedFrom_LastName = "" Then
                                Return (False)
                            End If
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
' tblGroupMember:ProgressedFrom ----
' tblContact:BlockAllCommunication ----
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ProgressedFrom_BlockAllCommunication As Boolean
        Get
            ' Design mode and a missing lookup both give False for BlockAllCommunication. A
            ' designer therefore shows an unchecked value.
            If Bootstrapper.IsDesignMode Then
                Return (False)
            End If
            Dim LK As LKGroupMemberViewModel = Me.ProgressedFrom_GroupMemberLK
            If LK Is Nothing Then
                Return (False)
            End If
            ' The lookup's Boolean is returned directly, with no nullable wrapper, so there is no
            ' "unknown" state at this level.
            Return (LK.BlockAllCommunication)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_BlockAllCommunication_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ProgressedFrom_BlockAllCommunication", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No case in this ViewMode Select means Notspecified shows the flag in every
                    ' mode.
                    Select Case Me.ViewMode
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
' tblGroupMember:ProgressedFrom ----
' tblGroupMember:ProgressedFrom ----
    <VSEditor("tblGroupMember", "ProgressedFrom")>
    Public ReadOnly Property ProgressedFrom_ProgressedFrom As Guid?
        Get
            ' The design-mode value is a non-Nothing Guid. This keeps the field visible in
            ' design-time View mode, where the Is Nothing test below would otherwise hide it.
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            ' This reads the ProgressedFrom column of the linked group-member record itself, using
            ' the same lookup the other ProgressedFrom_ fields use.
            Dim LK As LKGroupMemberViewModel = Me.ProgressedFrom_GroupMemberLK
            If LK Is Nothing Then
                ' Returning Nothing from a Guid? getter gives an empty nullable, so two different
                ' causes give the same result: a missing lookup, or a lookup whose own
                ' ProgressedFrom is empty.
                Return (Nothing)
            End If
            Return (LK.ProgressedFrom)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedFrom_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ProgressedFrom_ProgressedFrom", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DataStateEnum.View
                            ' Nullable values are tested with Is Nothing instead of string
                            ' equality. An empty Guid? hides the field in View mode, whichever of
                            ' the two causes produced it.
                            If Me.ProgressedFrom_ProgressedFrom Is Nothing Then
                                Return (False)
                            End If
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
' tblGroupMember:ProgressedFrom ----
' tblGroupMember:ProgressedTo ----
    <VSEditor("tblGroupMember", "ProgressedTo")>
    Public ReadOnly Property ProgressedFrom_ProgressedTo As Guid?
        Get
            ' ProgressedTo uses the same design-mode placeholder and lookup path as
            ' ProgressedFrom_ProgressedFrom just above.
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            Dim LK As LKGroupMemberViewModel = Me.ProgressedFrom_GroupMemberLK
            If LK Is Nothing Then
                Return (Nothing)
            End If
            ' The lookup's nullable ProgressedTo is passed through unchanged, including when it
            ' holds no value.
            Return (LK.ProgressedTo)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedTo_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ProgressedFrom_ProgressedTo", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DataStateEnum.View
                            ' In View mode, the field is hidden when there is no lookup or the
                            ' lookup has no ProgressedTo. In any other mode it is shown with an
                            ' empty value.
                            If Me.ProgressedFrom_ProgressedTo Is Nothing Then
                                Return (False)
                            End If
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
' tblGroupMember:ProgressedFrom ----
' tblGroupMember:ProgressedNotification ----
    <VSEditor("tblGroupMember", "ProgressedNotification")>
    Public ReadOnly Property ProgressedFrom_ProgressedNotification As Date?
        Get
            ' A fixed non-null Date is returned in design mode, so the Formatted getter produces
            ' text and the Visible getter shows the field in the designer.
            If Bootstrapper.IsDesignMode Then
                Return (CDate("01-Jan-2000"))
            End If
            Dim LK As LKGroupMemberViewModel = Me.ProgressedFrom_GroupMemberLK
            If LK Is Nothing Then
                Return (Nothing)
            End If
            ' The lookup's nullable date is returned as is. The Formatted getter, not this one,
            ' turns it into display text.
            Return (LK.ProgressedNotification)
        End Get
    End Property

    ''' <summary>
    ''' Display text for the date comes from a user-supplied formatted value, falling back to a
    ''' fixed pattern. With neither available, the result is "".
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ProgressedNotification_Formatted As String
        Get
            Dim Value As String = ""
            ' The override key matches the one used for the label and visibility of this field.
            ' When the override call returns True, its text is used even if the date itself is
            ' empty.
            If UserGetFormattedValue("ProgressedFrom_ProgressedNotification", Value) = False Then
                ' The HasValue guard skips formatting for an empty date, so Value keeps its empty
                ' starting string.
                If Me.ProgressedFrom_ProgressedNotification.HasValue Then
                    ' The Date? is boxed to its underlying Date for String.Format, so "dd-MMM-yy"
                    ' applies. The result is a two-digit day, the month abbreviation from
                    ' CurrentUICulture (the UI language, not CurrentCulture), and a two-digit
                    ' year, joined by hyphens.
                    Value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedFrom_ProgressedNotification)
                End If
            End If
            ' The result is either the override text, the culture-formatted date, or "" when there
            ' is no override and no date.
            Return (Value)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedNotification_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ProgressedFrom_ProgressedNotification", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DataStateEnum.View
                            ' Visibility tests the raw date, not the formatted text. So an
                            ' override that formats an empty date as non-empty text still leaves
                            ' the field hidden in View mode.
                            If Me.ProgressedFrom_ProgressedNotification Is Nothing Then
                                Return (False)
                            End If
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
' tblGroupMember:ProgressedFrom ----
' tblGroupMember:TransferedFrom ----
    <VSEditor("tblGroupMember", "TransferedFrom")>
    Public ReadOnly Property ProgressedFrom_TransferedFrom As Guid?
        Get
            ' TransferedFrom is spelled as it stands in the attribute, property name, label key
            ' and lookup member. Renaming any one of them separates it from the others.
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            Dim LK As LKGroupMemberViewModel = Me.ProgressedFrom_GroupMemberLK
            If LK Is Nothing Then
                Return (Nothing)
            End If
            ' The lookup's nullable TransferedFrom is passed through, and Nothing stays Nothing.
            Return (LK.TransferedFrom)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TransferedFrom_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ProgressedFrom_TransferedFrom", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TransferedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_TransferedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DataStateEnum.View
                            ' In View mode, an empty TransferedFrom, whether from a missing lookup
                            ' or an empty field, hides this field.
                            If Me.ProgressedFrom_TransferedFrom Is Nothing Then
                                Return (False)
                            End If
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
' tblGroupMember:ProgressedFrom ----
' tblGroupMember:TransferedTo ----
    <VSEditor("tblGroupMember", "TransferedTo")>
    Public ReadOnly Property ProgressedFrom_TransferedTo As Guid?
        Get
            ' TransferedTo mirrors TransferedFrom: a non-null placeholder in design mode, Nothing
            ' without a lookup.
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            Dim LK As LKGroupMemberViewModel = Me.ProgressedFrom_GroupMemberLK
            If LK Is Nothing Then
                Return (Nothing)
            End If
            ' The value comes from the same ProgressedFrom group-member lookup, not from a
            ' separate transfer lookup.
            Return (LK.TransferedTo)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TransferedTo_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ProgressedFrom_TransferedTo", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TransferedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_TransferedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DataStateEnum.View
                            ' The rule is the same as for TransferedFrom: the field is hidden only
                            ' when in View mode and the nullable is empty.
                            If Me.ProgressedFrom_TransferedTo Is Nothing Then
                                Return (False)
                            End If
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
' tblGroupMember:ProgressedFrom ----
' tblGroup:LedgerCode ----
    <VSEditor("tblGroup", "LedgerCode")>
    Public ReadOnly Property ProgressedFrom_LedgerCode As Guid?
        Get
            ' The attribute names tblGroup, but the value still comes through the ProgressedFrom
            ' group-member lookup, like the other columns here.
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            Dim LK As LKGroupMemberViewModel = Me.ProgressedFrom_GroupMemberLK
            If LK Is Nothing Then
                Return (Nothing)
            End If
            ' LedgerCode is a nullable Guid, so a lookup without a ledger code and a missing
            ' lookup both yield Nothing.
            Return (LK.LedgerCode)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LedgerCode_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ProgressedFrom_LedgerCode", Label) = False Then
                ' The default text "Ledger Code" here is identical to the default for
                ' LedgerCodeDsc further down. Only the keys "LedgerCode" and "LedgerCodeDsc"
                ' differ.
                Label = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DataStateEnum.View
                            ' Hiding depends on the Guid, not on the description. For example, a
                            ' record with a LedgerCode but a blank LedgerCodeDsc shows this field
                            ' and hides the description field in View mode.
                            If Me.ProgressedFrom_LedgerCode Is Nothing Then
                                Return (False)
                            End If
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
' tblGroupMember:ProgressedFrom ----
' tblLedgerCode:LedgerCodeDsc ----
    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)>
    Public ReadOnly Property ProgressedFrom_LedgerCodeDsc As String
        Get
            ' The placeholder "(LedgerCodeDsc Value)" only stands in for the description in the
            ' designer. No ledger record is read.
            If Bootstrapper.IsDesignMode Then
                Return ("(LedgerCodeDsc Value)")
            End If
            Dim LK As LKGroupMemberViewModel = Me.ProgressedFrom_GroupMemberLK
            If LK Is Nothing Then
                Return (Nothing)
            End If
            ' The description is taken from the same lookup object as LedgerCode, so both reflect
            ' one ProgressedFrom record.
            Return (LK.LedgerCodeDsc)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LedgerCodeDsc_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ProgressedFrom_LedgerCodeDsc", Label) = False Then
                ' Because the written-in text matches the LedgerCode label, only a translation or
                ' an override for "LedgerCodeDsc" makes the two labels differ on screen.
                Label = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LedgerCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_LedgerCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DataStateEnum.View
                            ' A missing lookup returns Nothing, which equals "" under VB string
                            ' comparison, so the description is hidden in View mode.
                            If Me.ProgressedFrom_LedgerCodeDsc = "" Then
                                Return (False)
                            End If
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
' tblGroupMember:ProgressedFrom ----
' tblLedgerCode:LedgerCodeRef ----
    <VSEditor("tblLedgerCode", "LedgerCodeRef", MaxLength:=50)>
    Public ReadOnly Property ProgressedFrom_LedgerCodeRef As String
        Get
            ' LedgerCodeRef follows the string-field pattern, with the non-empty design-mode
            ' placeholder "(LedgerCodeRef Value)".
            If Bootstrapper.IsDesignMode Then
                Return ("(LedgerCodeRef Value)")
            End If
            Dim LK As LKGroupMemberViewModel = Me.ProgressedFrom_GroupMemberLK
            If LK Is Nothing Then
                Return (Nothing)
            End If
            ' The reference string is returned untrimmed, with no check against its declared
            ' MaxLength of 50.
            Return (LK.LedgerCodeRef)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LedgerCodeRef_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ProgressedFrom_LedgerCodeRef", Label) = False Then
                ' The written-in text is "Ledger Code Ref", which keeps the reference label
                ' distinct from the two "Ledger Code" labels above.
                Label = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LedgerCodeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_LedgerCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DataStateEnum.View
                            ' An empty or Nothing reference is hidden in View mode. In any other
                            ' mode it is shown.
                            If Me.ProgressedFrom_LedgerCodeRef = "" Then
                                Return (False)
                            End If
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
' tblGroupMember:ProgressedFrom ----
' tblCentre:Area ----
    <VSEditor("tblCentre", "Area")>
    Public ReadOnly Property ProgressedFrom_Area As Guid?
        Get
            ' The attribute names tblCentre for Area, yet the value is read from the
            ' ProgressedFrom group-member lookup like the rest.
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If
            Dim LK As LKGroupMemberViewModel = Me.ProgressedFrom_GroupMemberLK
            If LK Is Nothing Then
                Return (Nothing)
            End If
            ' Area is a nullable Guid passed through from the lookup, and it is Nothing when no
            ' lookup exists.
            Return (LK.Area)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Area_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ProgressedFrom_Area", Label) = False Then
                ' The override key is "ProgressedFrom_Area", while the translation key "Area" is
                ' bare and shared with any other field using it.
                Label = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DataStateEnum.View
                            ' For example, in View mode, a linked record with no Area hides this
                            ' field, while in any other mode it remains visible and empty.
                            If Me.ProgressedFrom_Area Is Nothing Then
                                Return (False)
                            End If
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

' tblInterestSource:InterestSourceDsc ----
    <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)>
    Public ReadOnly Property InterestSource_InterestSourceDsc As String
        Get
            ' Unlike the fields above, this value comes from the interest source lookup, so it is
            ' unaffected by whether a ProgressedFrom record exists.
            If Bootstrapper.IsDesignMode Then
                Return ("(InterestSourceDsc Value)")
            End If
            ' The lookup type here is LKInterestSourceViewModel, read from
            ' InterestSource_InterestSourceLK. Its absence is handled the same way as a missing
            ' group-member lookup.
            Dim LK As LKInterestSourceViewModel = Me.InterestSource_InterestSourceLK
            If LK Is Nothing Then
                Return (Nothing)
            End If
            ' The description is returned as stored, and the attribute's MaxLength of 100 is not
            ' applied here.
            Return (LK.InterestSourceDsc)
        End Get
    End Property

    Public ReadOnly Property InterestSource_InterestSourceDsc_Label As String
        Get
            Dim Label As String = ""
            ' The prefix "InterestSource_" in the override key groups these overrides by the
            ' interest source relation. The translation key "InterestSourceDsc" has the written-in
            ' text "Interest Source".
            If UserGetLabelDsc("InterestSource_InterestSourceDsc", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("InterestSourceDsc", "Interest Source")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property InterestSource_InterestSourceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource_InterestSourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DataStateEnum.View
                            ' A missing interest source lookup yields Nothing, which compares
                            ' equal to "" and so hides the field in View mode.
                            If Me.InterestSource_InterestSourceDsc = "" Then
                                Return (False)
                            End If
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property


    ''' <summary>
    ''' This Label has no value getter beside it in this file. It still follows the
    ''' override-then-translation order, with the bare key "Archive".
    ''' </summary>
    Public ReadOnly Property InterestSource_Archive_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("InterestSource_Archive", Label) = False Then
                ' The key "Archive" is generic, so any translation for it also applies to every
                ' other field that uses the same key.
                Label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property InterestSource_Archive_Visible As Boolean
        Get
            ' The visibility of the Archive field depends only on the user-code verdict, since no
            ' value is available to test.
            Select Case UserCodeCheckVisibility("InterestSource_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The empty ViewMode Select means Notspecified shows the Archive field in
                    ' every mode.
                    Select Case Me.ViewMode
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
' tblLeaveReason:LeaveReasonDsc ----
    <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
    Public ReadOnly Property LeaveReason_LeaveReasonDsc As String
        Get
            ' The leave reason fields read from the separate LKLeaveReasonViewModel lookup. Their
            ' design-mode and missing-lookup handling matches the string pattern above.
            If Bootstrapper.IsDesignMode Then
                Return ("(LeaveReasonDsc Value)")
            End If
            Dim LK As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
            If LK Is Nothing Then
                Return (Nothing)
            End If
            ' LeaveReasonDsc is returned as stored, and a missing lookup has already produced
            ' Nothing on the previous branch.
            Return (LK.LeaveReasonDsc)
        End Get
    End Property

    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("LeaveReason_LeaveReasonDsc", Label) = False Then
                ' The written-in text "Leave Reason" is used when neither an override for
                ' "LeaveReason_LeaveReasonDsc" nor a translation for "LeaveReasonDsc" applies.
                Label = XperiosLanguage.GetLanguageString("LeaveReasonDsc", "Leave Reason")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property LeaveReason_LeaveReasonDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case DataStateEnum.View
                            ' In View mode, an empty description, whether from a missing lookup or
                            ' a blank field, hides the field. Other modes always show it.
                            If Me.LeaveReason_LeaveReasonDsc = "" Then
                                Return (False)
                            End If
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
' tblLeaveReason:ApplyToTuition ----
    <VSEditor("tblLeaveReason", "ApplyToTuition")>
    Public ReadOnly Property LeaveReason_ApplyToTuition As Boolean
        Get
            ' In design mode and without a lookup, ApplyToTuition is False, so both read the same
            ' as a leave reason that does not apply to tuition.
            If Bootstrapper.IsDesignMode Then
                Return (False)
            End If
            Dim LK As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
            If LK Is Nothing Then
                Return (False)
            End If
            ' The Boolean is returned directly from the leave reason lookup.
            Return (LK.ApplyToTuition)
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToTuition_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToTuition", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ApplyToTuition", "Apply To Tuition")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There is no View-mode test for this Boolean, so Notspecified shows it in
                    ' every mode.
                    Select Case Me.ViewMode
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
' tblLeaveReason:ApplyToGroupMemberships ----
    <VSEditor("tblLeaveReason", "ApplyToGroupMemberships")>
    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships As Boolean
        Get
            ' ApplyToGroupMemberships uses the same False defaults as ApplyToTuition for design
            ' mode and a missing lookup.
            If Bootstrapper.IsDesignMode Then
                Return (False)
            End If
            Dim LK As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
            If LK Is Nothing Then
                Return (False)
            End If
            ' The flag is read from the same leave reason lookup object as the description and
            ' ApplyToTuition.
            Return (LK.ApplyToGroupMemberships)
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Label As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("LeaveReason_ApplyToGroupMemberships", Label) = False Then
                ' The override key "LeaveReason_ApplyToGroupMemberships" is checked before the
                ' shared "ApplyToGroupMemberships" translation.
                Label = XperiosLanguage.GetLanguageString("ApplyToGroupMemberships", "Apply To Group Memberships")
            End If
            Return (Label)
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ApplyToGroupMemberships_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason_ApplyToGroupMemberships")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified always shows this flag, with no empty check, like the other
                    ' Boolean fields here.
                    Select Case Me.ViewMode
                    End Select
                    Return (True)
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
' tblLeaveReason:ApplyToHires ----
    <VSEditor("tblLeaveReason", "ApplyToHires")>
    Public ReadOnly Property LeaveReason_ApplyToHires As Boolean
        Get
            ' ApplyToHires returns False in design mode, before the lookup is touched.
            If Bootstrapper.IsDesignMode Then
                Return (False)
            End If
            Dim LK As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
            ' A missing leave reason lookup gives False, the same as a stored False.
            If LK Is Nothing Then
                Return (False)
            End If
            ' The lookup's ApplyToHires is returned without any further mapping.
            Return (LK.ApplyToHires)
        End Get
    End Property
End Class
