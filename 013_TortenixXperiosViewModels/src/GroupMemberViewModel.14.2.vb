' Exposes read-only display fields for a group-member view model, taken from two related lookup
' records: an invoice line reached through Term6InvoiceLineID_DLInvoiceLineLK, and a group reached
' through GroupID_GroupLK. Each field is a set of properties: the value, a _Label text and a
' _Visible flag, plus a _Formatted string for the paid amount. Labels, formatting and visibility
' first ask inherited user-code hooks (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) and fall back to built-in defaults only when the hook gives no answer.
' The _Visible getters read the value getters and the inherited ViewMode, so in single-record read
' mode empty fields are hidden while other modes show them. The partial class compiles only when
' both updateable and schema_tblGroupMember are defined.
Imports Tortenix.Xperios.Core

#If updateable And schema_tblGroupMember Then
    Partial Public Class GroupMemberViewModel
        Inherits PupilActivityViewModel

        ''' <summary>
        ''' Visibility flag for one invoice-line source type; it has no matching value or label
        ''' property in this class. The next thirteen properties follow the same pattern and differ
        ''' only in the key string passed to the user-code hook, so a change to the rule must be
        ''' repeated in each of them.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_SourceType_EventCharge_Visible() As Boolean
            Get
                ' The key string is what user code matches on to decide visibility, so renaming it
                ' silently breaks any customisation keyed to the old text.
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_EventCharge")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    ' Hide and Show are explicit decisions from user code and win outright;
                    ' Notspecified means user code left the decision to this default.
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                                ' The whole class compiles only when updateable is defined, so
                                ' this branch is always the one compiled and an unspecified answer
                                ' makes the source type visible; the False branch below is never
                                ' built.
                                Return True
#Else
                                Return False
#End If
                    ' Any other enum value the hook might return is treated as hidden, so only an
                    ' explicit Show or an unspecified answer can make the field appear.
                    Case Else : Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Same pattern as the event-charge flag: Hide gives False, Show or Notspecified gives
        ''' True, anything else False.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_SourceType_StudyCharge_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_StudyCharge")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                                Return True
#Else
                                Return False
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Visibility of the exam-session-charge source type, decided by the user-code hook with
        ''' the same fallback to visible when unspecified.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamSessionCharge_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamSessionCharge")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                                Return True
#Else
                                Return False
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Flag for the group-membership-extra source type; note that its key differs from the
        ''' plain group-membership key further down, so user code must answer each separately.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_SourceType_GroupMembershipExtra_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_GroupMembershipExtra")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                                Return True
#Else
                                Return False
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Flag for the event-extra source type, separate from the event-charge key above even
        ''' though both concern events.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_SourceType_EventExtra_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_EventExtra")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                                Return True
#Else
                                Return False
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Flag for the exam-session-accompanist source type, following the same Hide, Show,
        ''' Notspecified mapping.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamSessionAccompanist_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamSessionAccompanist")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                                Return True
#Else
                                Return False
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Flag for the delivery-charge source type; with no user-code answer it defaults to
        ''' visible.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_SourceType_DeliveryCharge_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_DeliveryCharge")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                                Return True
#Else
                                Return False
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Flag for the group-membership source type, keyed independently of the
        ''' group-membership-extra flag.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_SourceType_GroupMembership_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_GroupMembership")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                                Return True
#Else
                                Return False
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Flag for the exam-certificate-cost source type, same mapping as the others.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_SourceType_ExamCertificateCost_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ExamCertificateCost")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                                Return True
#Else
                                Return False
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Flag for the resource-purchase source type, same mapping as the others.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_SourceType_ResourcePurchase_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_ResourcePurchase")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                                Return True
#Else
                                Return False
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Flag for the hire-charge source type; its hire-subsidy counterpart further down has its
        ''' own key.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_SourceType_HireCharge_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_HireCharge")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                                Return True
#Else
                                Return False
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Flag for the school-contract source type, same mapping as the others.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_SourceType_SchoolContract_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_SchoolContract")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                                Return True
#Else
                                Return False
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Flag for the tuition-subsidy source type, same mapping as the others.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_SourceType_TuitionSubsidy_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_TuitionSubsidy")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                                Return True
#Else
                                Return False
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Last of the source-type flags: hire subsidy. As with every flag above it, only Hide or
        ''' an unknown enum value makes it False.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_SourceType_HireSubsidy_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceType_HireSubsidy")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                                Return True
#Else
                                Return False
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Source ID of the linked invoice line. The attribute ties the property to the SourceID
        ''' column of tblDLInvoiceLine for the editor. When the lookup record is missing, the
        ''' null-conditional read yields Nothing rather than throwing.
        ''' </summary>
        <VSEditor("tblDLInvoiceLine", "SourceID")>
        Public ReadOnly Property Term6InvoiceLineID_SourceID() As Guid?
            Get
                ' In the designer there is no loaded record, so a fixed parsed Guid is returned;
                ' because it has a value, the matching _Visible flag shows the field at design
                ' time.
                If (Bootstrapper.IsDesignMode) Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                ' The ?. operator short-circuits when the lookup is Nothing, so a member whose
                ' invoice line is not loaded reports no source ID.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.SourceID
            End Get
        End Property

        ''' <summary>
        ''' Caption for the source ID field. User code gets the first chance to supply it through
        ''' the ByRef string; only when the hook returns False is the language-table text used.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_SourceID_Label() As String
            Get
                Dim s As String = ""
                ' UserGetLabelDsc fills s by reference and returns whether it supplied a label; s
                ' starts empty so a False answer leaves nothing behind before the fallback.
                If Not UserGetLabelDsc("Term6InvoiceLineID_SourceID", s) Then
                    ' The first argument is the language-table key and the second the default text
                    ' used when that key has no entry.
                    s = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
                End If
                Return s
            End Get
        End Property

        ''' <summary>
        ''' Shows the source ID unless user code hides it; in single-record read mode an empty value
        ''' is hidden so blank rows do not appear on the read view.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_SourceID_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_SourceID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                        ' Only Read_Single hides empty values; every other view mode returns True
                        ' so the field stays available even when blank.
                        If Me.ViewMode = UI_ViewModel_Mode.Read_Single Then
                            ' Example: a member with no linked invoice line has a Nothing lookup,
                            ' so the source ID is Nothing, HasValue is False and the field is
                            ' hidden in single read mode.
                            If Term6InvoiceLineID_SourceID.HasValue Then
                                Return True
                            Else
                                Return False
                            End If
                        Else
                            Return True
                        End If
#Else
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Activity rate recorded on the linked invoice line, as a nullable Guid from the
        ''' ActivityRate column of tblDLInvoiceLine.
        ''' </summary>
        <VSEditor("tblDLInvoiceLine", "ActivityRate")>
        Public ReadOnly Property Term6InvoiceLineID_ActivityRate() As Guid?
            Get
                If (Bootstrapper.IsDesignMode) Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                ' Nothing when the invoice-line lookup is missing or the column itself holds no
                ' value; the two cases are not distinguished here.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.ActivityRate
            End Get
        End Property

        ''' <summary>
        ''' The fallback language key "ActivityRate" is shared with GroupID_ActivityRate_Label, so
        ''' editing that language entry renames both captions unless user code overrides one.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_ActivityRate_Label() As String
            Get
                Dim s As String = ""
                If Not UserGetLabelDsc("Term6InvoiceLineID_ActivityRate", s) Then
                    s = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
                End If
                Return s
            End Get
        End Property

        ''' <summary>
        ''' Visible unless user code hides it; in single-record read mode it follows whether the
        ''' invoice line carries an activity rate.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_ActivityRate_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_ActivityRate")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                        If Me.ViewMode = UI_ViewModel_Mode.Read_Single Then
                            ' This calls the value getter again, so the lookup is read once more
                            ' each time visibility is evaluated.
                            If Term6InvoiceLineID_ActivityRate.HasValue Then
                                Return True
                            Else
                                Return False
                            End If
                        Else
                            Return True
                        End If
#Else
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Pupil ID stored on the linked invoice line, read through the same lookup and Nothing
        ''' when that lookup is absent.
        ''' </summary>
        <VSEditor("tblDLInvoiceLine", "PupilID")>
        Public ReadOnly Property Term6InvoiceLineID_PupilID() As Guid?
            Get
                If (Bootstrapper.IsDesignMode) Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                Return Term6InvoiceLineID_DLInvoiceLineLK?.PupilID
            End Get
        End Property

        ''' <summary>
        ''' Caption for the invoice line's pupil ID, user-code override first, then the "PupilID"
        ''' language entry.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_PupilID_Label() As String
            Get
                Dim s As String = ""
                If Not UserGetLabelDsc("Term6InvoiceLineID_PupilID", s) Then
                    s = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
                End If
                Return s
            End Get
        End Property

        ''' <summary>
        ''' Same read-mode rule as the other nullable Guid fields: hidden in Read_Single when no
        ''' pupil ID is present, shown otherwise.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_PupilID_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_PupilID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                        If Me.ViewMode = UI_ViewModel_Mode.Read_Single Then
                            If Term6InvoiceLineID_PupilID.HasValue Then
                                Return True
                            Else
                                Return False
                            End If
                        Else
                            Return True
                        End If
#Else
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Amount paid on the linked invoice line as a non-nullable Decimal.
        ''' </summary>
        <VSEditor("tblDLInvoiceLine", "PaidValue")>
        Public ReadOnly Property Term6InvoiceLineID_PaidValue() As Decimal
            Get
                If (Bootstrapper.IsDesignMode) Then
                    ' The designer gets 1 rather than 0 so that the read-mode visibility rule,
                    ' which hides zero amounts, still shows the field at design time.
                    Return 1
                End If

                ' If(...) replaces a missing lookup or a null PaidValue with 0D, so callers never
                ' see Nothing; a paid amount of zero and no invoice line look the same.
                Return If(Term6InvoiceLineID_DLInvoiceLineLK?.PaidValue, 0D)
            End Get
        End Property
        ''' <summary>
        ''' Display text for the paid amount. User code may supply the full string; otherwise the
        ''' value is formatted as currency.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_PaidValue_Formatted() As String
            Get
                Dim s As String = ""
                ' UserGetFormattedValue fills s by reference and returns True only when it
                ' supplied the text, in which case the default formatting is skipped.
                If Not UserGetFormattedValue("Term6InvoiceLineID_PaidValue", s) Then
                    ' The "c" format uses the current culture's currency symbol and decimals, so
                    ' 12.5 shows as "$12.50" under en-US and "£12.50" under en-GB.
                    s = String.Format("{0:c}", Term6InvoiceLineID_PaidValue)
                End If
                Return s
            End Get
        End Property
        ''' <summary>
        ''' Caption for the paid amount, user-code override first, then the "PaidValue" language
        ''' entry.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_PaidValue_Label() As String
            Get
                Dim s As String = ""
                If Not UserGetLabelDsc("Term6InvoiceLineID_PaidValue", s) Then
                    s = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
                End If
                Return s
            End Get
        End Property

        ''' <summary>
        ''' Visible unless user code hides it; in single-record read mode a zero amount counts as
        ''' empty and is hidden.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_PaidValue_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_PaidValue")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                        If Me.ViewMode = UI_ViewModel_Mode.Read_Single Then
                            ' Example: no invoice line means PaidValue falls back to 0, this test
                            ' is True and the field is hidden in Read_Single; a paid value of
                            ' 25.00 makes it visible.
                            If Term6InvoiceLineID_PaidValue = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
#Else
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Free-text reference from the linked invoice line; MaxLength tells the editor the column
        ''' limit of 100 characters.
        ''' </summary>
        <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
        Public ReadOnly Property Term6InvoiceLineID_Reference() As String
            Get
                If (Bootstrapper.IsDesignMode) Then
                    ' A visible placeholder string so the designer shows the field with sample
                    ' text.
                    Return "(Reference Value)"
                End If

                ' Nothing when the invoice-line lookup is missing, with no substitution to an
                ' empty string.
                Return Term6InvoiceLineID_DLInvoiceLineLK?.Reference
            End Get
        End Property

        ''' <summary>
        ''' Caption for the reference field, resolved through the user-code hook and then the
        ''' "Reference" language entry.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_Reference_Label() As String
            Get
                Dim s As String = ""
                If Not UserGetLabelDsc("Term6InvoiceLineID_Reference", s) Then
                    s = XperiosLanguage.GetLanguageString("Reference", "Reference")
                End If
                Return s
            End Get
        End Property

        ''' <summary>
        ''' Visible unless user code hides it; in single-record read mode it is hidden when the
        ''' reference is blank.
        ''' </summary>
        Public ReadOnly Property Term6InvoiceLineID_Reference_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("Term6InvoiceLineID_Reference")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                        If Me.ViewMode = UI_ViewModel_Mode.Read_Single Then
                            ' Visual Basic string equality treats Nothing as equal to "", so both
                            ' a missing lookup and an empty reference make this True and hide the
                            ' field.
                            If Term6InvoiceLineID_Reference = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
#Else
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Description of the member's group, read from the group lookup; MaxLength mirrors the
        ''' 100-character column in tblGroup.
        ''' </summary>
        <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)>
        Public ReadOnly Property GroupID_GroupDsc() As String
            Get
                If (Bootstrapper.IsDesignMode) Then
                    Return "(GroupDsc Value)"
                End If

                ' Nothing when GroupID_GroupLK is not loaded.
                Return GroupID_GroupLK?.GroupDsc
            End Get
        End Property

        ''' <summary>
        ''' The fallback caption here is "Group", not the column name, unless the language table or
        ''' user code overrides it.
        ''' </summary>
        Public ReadOnly Property GroupID_GroupDsc_Label() As String
            Get
                Dim s As String = ""
                If Not UserGetLabelDsc("GroupID_GroupDsc", s) Then
                    s = XperiosLanguage.GetLanguageString("GroupDsc", "Group")
                End If
                Return s
            End Get
        End Property

        ''' <summary>
        ''' Visible unless user code hides it; in single-record read mode an empty description hides
        ''' the field.
        ''' </summary>
        Public ReadOnly Property GroupID_GroupDsc_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("GroupID_GroupDsc")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                        If Me.ViewMode = UI_ViewModel_Mode.Read_Single Then
                            ' Like the reference check, a Nothing description from a missing group
                            ' lookup compares equal to "" and hides the field.
                            If GroupID_GroupDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
#Else
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Service type of the member's group. Unlike the nullable Guid properties, this one is
        ''' declared as a plain Guid, so the nullable result of the ?. read is converted on return.
        ''' </summary>
        <VSEditor("tblGroup", "ServiceType")>
        Public ReadOnly Property GroupID_ServiceType() As Guid
            Get
                If (Bootstrapper.IsDesignMode) Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                Return GroupID_GroupLK?.ServiceType
            End Get
        End Property

        ''' <summary>
        ''' Caption for the group's service type, user-code override first, then the "ServiceType"
        ''' language entry.
        ''' </summary>
        Public ReadOnly Property GroupID_ServiceType_Label() As String
            Get
                Dim s As String = ""
                If Not UserGetLabelDsc("GroupID_ServiceType", s) Then
                    s = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
                End If
                Return s
            End Get
        End Property

        ''' <summary>
        ''' Visible unless user code hides it; for this non-nullable field there is no emptiness
        ''' test.
        ''' </summary>
        Public ReadOnly Property GroupID_ServiceType_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("GroupID_ServiceType")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                        ' Both branches of this mode check are empty, so the view mode has no
                        ' effect and the Return below gives True in every mode.
                        If Me.ViewMode = UI_ViewModel_Mode.Read_Single Then

                        Else

                        End If
                        Return True
#Else
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Centre of the member's group, also declared as a plain Guid and read through the group
        ''' lookup.
        ''' </summary>
        <VSEditor("tblGroup", "CentreID")>
        Public ReadOnly Property GroupID_CentreID() As Guid
            Get
                If (Bootstrapper.IsDesignMode) Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                Return GroupID_GroupLK?.CentreID
            End Get
        End Property

        ''' <summary>
        ''' Caption for the group's centre, user-code override first, then the "CentreID" language
        ''' entry.
        ''' </summary>
        Public ReadOnly Property GroupID_CentreID_Label() As String
            Get
                Dim s As String = ""
                If Not UserGetLabelDsc("GroupID_CentreID", s) Then
                    s = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
                End If
                Return s
            End Get
        End Property

        Public ReadOnly Property GroupID_CentreID_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("GroupID_CentreID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                        ' As with the service type, this mode check does nothing; an unspecified
                        ' answer always shows the centre.
                        If Me.ViewMode = UI_ViewModel_Mode.Read_Single Then

                        Else

                        End If
                        Return True
#Else
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Genre of the member's group as a nullable Guid; Nothing when the lookup is missing or no
        ''' genre is set.
        ''' </summary>
        <VSEditor("tblGroup", "Genre")>
        Public ReadOnly Property GroupID_Genre() As Guid?
            Get
                If (Bootstrapper.IsDesignMode) Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                Return GroupID_GroupLK?.Genre
            End Get
        End Property

        ''' <summary>
        ''' Caption for the genre, resolved through the user-code hook and then the "Genre" language
        ''' entry.
        ''' </summary>
        Public ReadOnly Property GroupID_Genre_Label() As String
            Get
                Dim s As String = ""
                If Not UserGetLabelDsc("GroupID_Genre", s) Then
                    s = XperiosLanguage.GetLanguageString("Genre", "Genre")
                End If
                Return s
            End Get
        End Property

        ''' <summary>
        ''' Visible unless user code hides it; in single-record read mode it is shown only when a
        ''' genre is set.
        ''' </summary>
        Public ReadOnly Property GroupID_Genre_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("GroupID_Genre")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                        If Me.ViewMode = UI_ViewModel_Mode.Read_Single Then
                            ' Both a missing group lookup and a group without a genre give
                            ' HasValue False here.
                            If GroupID_Genre.HasValue Then
                                Return True
                            Else
                                Return False
                            End If
                        Else
                            Return True
                        End If
#Else
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Group flag read from the UsePart column; the property is a plain Boolean, so the
        ''' nullable result of the ?. read is converted on return.
        ''' </summary>
        <VSEditor("tblGroup", "UsePart")>
        Public ReadOnly Property GroupID_UsePart() As Boolean
            Get
                If (Bootstrapper.IsDesignMode) Then
                    ' False is the design-time sample value for this flag.
                    Return False
                End If

                Return GroupID_GroupLK?.UsePart
            End Get
        End Property

        ''' <summary>
        ''' Caption for the UsePart flag, user-code override first, then the "UsePart" language
        ''' entry.
        ''' </summary>
        Public ReadOnly Property GroupID_UsePart_Label() As String
            Get
                Dim s As String = ""
                If Not UserGetLabelDsc("GroupID_UsePart", s) Then
                    s = XperiosLanguage.GetLanguageString("UsePart", "Use Part")
                End If
                Return s
            End Get
        End Property

        ''' <summary>
        ''' Visible unless user code hides it; because False is an ordinary answer for a flag, no
        ''' emptiness test applies.
        ''' </summary>
        Public ReadOnly Property GroupID_UsePart_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("GroupID_UsePart")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                        If Me.ViewMode = UI_ViewModel_Mode.Read_Single Then

                        Else

                        End If
                        ' The mode check above has empty branches, so an unspecified answer shows
                        ' the flag in every view mode.
                        Return True
#Else
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Group flag read from the UseMemberNo column, returned as a plain Boolean in the same way
        ''' as UsePart.
        ''' </summary>
        <VSEditor("tblGroup", "UseMemberNo")>
        Public ReadOnly Property GroupID_UseMemberNo() As Boolean
            Get
                If (Bootstrapper.IsDesignMode) Then
                    Return False
                End If

                Return GroupID_GroupLK?.UseMemberNo
            End Get
        End Property

        ''' <summary>
        ''' Caption for the UseMemberNo flag, user-code override first, then the "UseMemberNo"
        ''' language entry.
        ''' </summary>
        Public ReadOnly Property GroupID_UseMemberNo_Label() As String
            Get
                Dim s As String = ""
                If Not UserGetLabelDsc("GroupID_UseMemberNo", s) Then
                    s = XperiosLanguage.GetLanguageString("UseMemberNo", "Use Member No")
                End If
                Return s
            End Get
        End Property

        ''' <summary>
        ''' Visible unless user code hides it; shown in every view mode when user code gives no
        ''' answer.
        ''' </summary>
        Public ReadOnly Property GroupID_UseMemberNo_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("GroupID_UseMemberNo")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                        If Me.ViewMode = UI_ViewModel_Mode.Read_Single Then

                        Else

                        End If
                        Return True
#Else
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Activity rate set on the group itself, distinct from the invoice line's activity rate
        ''' above although both map to an ActivityRate column.
        ''' </summary>
        <VSEditor("tblGroup", "ActivityRate")>
        Public ReadOnly Property GroupID_ActivityRate() As Guid?
            Get
                If (Bootstrapper.IsDesignMode) Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                Return GroupID_GroupLK?.ActivityRate
            End Get
        End Property

        ''' <summary>
        ''' Shares the "ActivityRate" language key with the invoice-line caption; only user code
        ''' keyed on "GroupID_ActivityRate" can give this one a different caption.
        ''' </summary>
        Public ReadOnly Property GroupID_ActivityRate_Label() As String
            Get
                Dim s As String = ""
                If Not UserGetLabelDsc("GroupID_ActivityRate", s) Then
                    s = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
                End If
                Return s
            End Get
        End Property

        ''' <summary>
        ''' Visible unless user code hides it; in single-record read mode it is hidden when the
        ''' group has no activity rate.
        ''' </summary>
        Public ReadOnly Property GroupID_ActivityRate_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("GroupID_ActivityRate")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                        If Me.ViewMode = UI_ViewModel_Mode.Read_Single Then
                            If GroupID_ActivityRate.HasValue Then
                                Return True
                            Else
                                Return False
                            End If
                        Else
                            Return True
                        End If
#Else
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property
        ''' <summary>
        ''' VAT code of the member's group as a nullable Guid, Nothing when the lookup is missing or
        ''' no code is set.
        ''' </summary>
        <VSEditor("tblGroup", "VATCode")>
        Public ReadOnly Property GroupID_VATCode() As Guid?
            Get
                If (Bootstrapper.IsDesignMode) Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                Return GroupID_GroupLK?.VATCode
            End Get
        End Property

        Public ReadOnly Property GroupID_VATCode_Label() As String
            Get
                Dim s As String = ""
                If Not UserGetLabelDsc("GroupID_VATCode", s) Then
                    ' The default text has no space, so without a language entry or user override
                    ' the caption reads exactly "VATCode".
                    s = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
                End If
                Return s
            End Get
        End Property

        ''' <summary>
        ''' Visible unless user code hides it; in single-record read mode it is shown only when a
        ''' VAT code is present.
        ''' </summary>
        Public ReadOnly Property GroupID_VATCode_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("GroupID_VATCode")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                        If Me.ViewMode = UI_ViewModel_Mode.Read_Single Then
                            If GroupID_VATCode.HasValue Then
                                Return True
                            Else
                                Return False
                            End If
                        Else
                            Return True
                        End If
#Else
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Group flag read from the GAEnabled column, returned as a plain Boolean like the other
        ''' group flags.
        ''' </summary>
        <VSEditor("tblGroup", "GAEnabled")>
        Public ReadOnly Property GroupID_GAEnabled() As Boolean
            Get
                If (Bootstrapper.IsDesignMode) Then
                    Return False
                End If

                Return GroupID_GroupLK?.GAEnabled
            End Get
        End Property

        Public ReadOnly Property GroupID_GAEnabled_Label() As String
            Get
                Dim s As String = ""
                If Not UserGetLabelDsc("GroupID_GAEnabled", s) Then
                    ' The default caption is the bare column name "GAEnabled" unless the language
                    ' table or user code supplies another.
                    s = XperiosLanguage.GetLanguageString("GAEnabled", "GAEnabled")
                End If
                Return s
            End Get
        End Property

        ''' <summary>
        ''' Visible unless user code hides it; the empty mode check below means an unspecified
        ''' answer shows it in every mode.
        ''' </summary>
        Public ReadOnly Property GroupID_GAEnabled_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("GroupID_GAEnabled")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                        If Me.ViewMode = UI_ViewModel_Mode.Read_Single Then

                        Else

                        End If
                        Return True
#Else
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Teacher assigned to the member's group as a nullable Guid, read through the group
        ''' lookup.
        ''' </summary>
        <VSEditor("tblGroup", "TeacherID")>
        Public ReadOnly Property GroupID_TeacherID() As Guid?
            Get
                If (Bootstrapper.IsDesignMode) Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If

                Return GroupID_GroupLK?.TeacherID
            End Get
        End Property

        ''' <summary>
        ''' Caption for the group's teacher, user-code override first, then the "TeacherID" language
        ''' entry.
        ''' </summary>
        Public ReadOnly Property GroupID_TeacherID_Label() As String
            Get
                Dim s As String = ""
                If Not UserGetLabelDsc("GroupID_TeacherID", s) Then
                    s = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
                End If
                Return s
            End Get
        End Property

        ''' <summary>
        ''' Visible unless user code hides it; in single-record read mode it is hidden when the
        ''' group has no teacher.
        ''' </summary>
        Public ReadOnly Property GroupID_TeacherID_Visible() As Boolean
            Get
                Select Case UserCodeCheckVisibility("GroupID_TeacherID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
#If updateable Then
                        If Me.ViewMode = UI_ViewModel_Mode.Read_Single Then
                            ' Example: a group record with no teacher yields HasValue False, so
                            ' Read_Single hides the field while the other modes still show it.
                            If GroupID_TeacherID.HasValue Then
                                Return True
                            Else
                                Return False
                            End If
                        Else
                            Return True
                        End If
#Else
#End If
                    Case Else : Return False
                End Select
            End Get
        End Property
    End Class
#End If
