' Exposes read-only fields of the group member reached through GroupMemberID_GroupMemberLK. Each
' field comes as a value, a caption and a visibility flag, and the one date field also has a
' formatted text. Value getters return fixed literals while Bootstrapper.IsDesignMode is True.
' Otherwise they read the matching member of the lookup through ?., so a missing lookup gives
' Nothing rather than a NullReferenceException for the nullable and string fields. Captions and
' visibility each ask a per-field hook first (UserGetLabelDsc, UserCodeCheckVisibility) and apply
' their own rule only when the hook declines. The string keys passed to the hooks equal the
' property names, so renaming a property without its key detaches any per-field hook.
Imports Tortenix.Xperios.Core

Partial Public Class DiaryViewModel

    ''' <summary>
    ''' Nullable Guid, so an empty invoice line reference, or no lookup at all, comes through as
    ''' Nothing. The Visible rule below relies on that to decide emptiness.
    ''' </summary>
    <VSEditor("tblGroupMember", "Term5InvoiceLineID")> _
Public ReadOnly Property GroupMemberID_Term5InvoiceLineID As Guid?
        Get
            ' The design-mode test comes first, so a designer renders this field without
            ' GroupMemberID_GroupMemberLK being read at all.
            If Bootstrapper.IsDesignMode = True Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If

            ' Nothing here is cached: every call, including the ones made from the Visible getter,
            ' reads the lookup again. If the lookup is Nothing, ?. short-circuits to Nothing.
            Return GroupMemberID_GroupMemberLK?.Term5InvoiceLineID
        End Get
    End Property
    ''' <summary>
    ''' A caption is resolved in two steps. First comes a per-field override from UserGetLabelDsc,
    ''' keyed by the full property name. Then comes the language string keyed by the bare column
    ''' name, with an English default.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term5InvoiceLineID_Label As String
        Get
            Dim Temp As String = ""
            ' When the hook returns True, Temp is returned exactly as the hook left it, so a hook
            ' that reports True without filling Temp yields an empty caption.
            If UserGetLabelDsc("GroupMemberID_Term5InvoiceLineID", Temp) = False Then
                ' The language key is the bare column name Term5InvoiceLineID, not the prefixed
                ' property name, so it is the same key any other caller passing that name would
                ' use.
                Temp = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If
            Return Temp
        End Get
    End Property
    ''' <summary>
    ''' This is a three-way decision. An explicit Hide or Show from UserCodeCheckVisibility wins
    ''' outright, and only Notspecified falls through to the code's own rule.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only in Develop view mode does emptiness matter. For example, in Develop
                    ' with no lookup loaded, the value getter returns Nothing and the field is
                    ' hidden. In design mode the getter returns its fixed non-null Guid, so the
                    ' field shows.
                    If Me.ViewMode = ModifyModeEnum.Develop Then
                        If Me.GroupMemberID_Term5InvoiceLineID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' This is reached when the hook returns a value matching none of the three cases,
            ' which is then treated as hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same shape as the Term 5 field, reading Term6InvoiceLineID from the lookup, with the same
    ''' design-mode short cut and the same Nothing on a missing lookup.
    ''' </summary>
    <VSEditor("tblGroupMember", "Term6InvoiceLineID")> _
Public ReadOnly Property GroupMemberID_Term6InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If

            Return GroupMemberID_GroupMemberLK?.Term6InvoiceLineID
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Term6InvoiceLineID_Label As String
        Get
            Dim Temp As String = ""
            ' The hook key GroupMemberID_Term6InvoiceLineID must stay equal to the property name
            ' for an override to reach this caption.
            If UserGetLabelDsc("GroupMemberID_Term6InvoiceLineID", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If
            Return Temp
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_Term6InvoiceLineID_Visible As Boolean
        Get
            ' Hook answers Hide and Show are final. Notspecified applies the Develop-mode
            ' emptiness test below.
            Select Case UserCodeCheckVisibility("GroupMemberID_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Outside Develop, the field is shown even when the invoice line reference is
                    ' Nothing.
                    If Me.ViewMode = ModifyModeEnum.Develop Then
                        If Me.GroupMemberID_Term6InvoiceLineID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This value is a non-nullable Guid. Its Visible rule therefore has no emptiness test and
    ''' never calls back into this getter.
    ''' </summary>
    <VSEditor("tblGroupMember", "VATCode")> _
Public ReadOnly Property GroupMemberID_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If

            Return GroupMemberID_GroupMemberLK?.VATCode
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_VATCode_Label As String
        Get
            Dim Temp As String = ""
            ' Falls back to the language key VATCode, whose default text is the key itself.
            If UserGetLabelDsc("GroupMemberID_VATCode", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return Temp
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_VATCode_Visible As Boolean
        Get
            ' Unlike the nullable fields, there is no Develop-mode special case for this one.
            Select Case UserCodeCheckVisibility("GroupMemberID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Select Case holds only Case Else, so under Notspecified the field is
                    ' shown in every view mode, Develop included.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute's MaxLength of 100 describes the column. The getter passes the text through
    ''' without trimming or checking its length.
    ''' </summary>
    <VSEditor("tblGroup", "GroupDsc", MaxLength:=100)> _
Public ReadOnly Property GroupMemberID_GroupDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns a fixed literal string instead of reading the lookup, so the
                ' Develop emptiness test below sees non-blank text and shows the field.
                Return ("(GroupDsc Value)")
            End If

            ' GroupDsc comes from tblGroup, per the attribute, yet is read from the same group
            ' member lookup as the tblGroupMember columns.
            Return GroupMemberID_GroupMemberLK?.GroupDsc
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_GroupDsc_Label As String
        Get
            Dim Temp As String = ""
            ' An override keyed GroupMemberID_GroupDsc replaces the default caption Group.
            If UserGetLabelDsc("GroupMemberID_GroupDsc", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("GroupDsc", "Group")
            End If
            Return Temp
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_GroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_GroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModifyModeEnum.Develop Then
                        ' In Develop mode a group with blank description text hides this field.
                        ' Outside Develop it stays visible regardless.
                        If Me.GroupMemberID_GroupDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid from tblGroup, read through the same lookup as the other fields.
    ''' </summary>
    <VSEditor("tblGroup", "ServiceType")> _
Public ReadOnly Property GroupMemberID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If

            Return GroupMemberID_GroupMemberLK?.ServiceType
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ServiceType_Label As String
        Get
            Dim Temp As String = ""
            If UserGetLabelDsc("GroupMemberID_ServiceType", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return Temp
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ServiceType_Visible As Boolean
        Get
            ' Only an explicit Hide from the hook removes this field.
            Select Case UserCodeCheckVisibility("GroupMemberID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The lone Case Else makes ViewMode irrelevant here: Notspecified always ends
                    ' in True.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The description text of the service type, capped by the attribute at 100 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)> _
Public ReadOnly Property GroupMemberID_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return ("(ServiceTypeDsc Value)")
            End If

            Return GroupMemberID_GroupMemberLK?.ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ServiceTypeDsc_Label As String
        Get
            Dim Temp As String = ""
            If UserGetLabelDsc("GroupMemberID_ServiceTypeDsc", Temp) = False Then
                ' The default caption Service Type is the same as GroupMemberID_ServiceType's, but
                ' the language key ServiceTypeDsc differs, so the two captions can be translated
                ' apart.
                Temp = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return Temp
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModifyModeEnum.Develop Then
                        ' A blank service type description hides the field only in Develop mode.
                        If Me.GroupMemberID_ServiceTypeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Byte value. Design mode returns 1, and no emptiness test applies to it in the Visible
    ''' rule.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")> _
Public ReadOnly Property GroupMemberID_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return (1)
            End If

            ' Read through the same lookup as the other columns of tblServiceType.
            Return GroupMemberID_GroupMemberLK?.ServiceTypeCategory
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ServiceTypeCategory_Label As String
        Get
            Dim Temp As String = ""
            If UserGetLabelDsc("GroupMemberID_ServiceTypeCategory", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return Temp
        End Get
    End Property
    ''' <summary>
    ''' Visibility rests only on the hook: Hide and Show decide, and Notspecified shows in every
    ''' mode.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag. Design mode returns False.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")> _
Public ReadOnly Property GroupMemberID_UseOfferProcess As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return (False)
            End If

            ' Read from the lookup on every call, like the other fields.
            Return GroupMemberID_GroupMemberLK?.UseOfferProcess
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_UseOfferProcess_Label As String
        Get
            Dim Temp As String = ""
            If UserGetLabelDsc("GroupMemberID_UseOfferProcess", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            Return Temp
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_UseOfferProcess_Visible As Boolean
        Get
            ' A False flag is not treated as empty, so under Notspecified the field is shown
            ' whatever its value.
            Select Case UserCodeCheckVisibility("GroupMemberID_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute gives this column a MaxLength of 1.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)> _
Public ReadOnly Property GroupMemberID_InvoiceFrequency As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return ("(InvoiceFrequency Value)")
            End If

            ' A missing lookup yields Nothing here, which the Develop-mode test below compares
            ' with blank text.
            Return GroupMemberID_GroupMemberLK?.InvoiceFrequency
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_InvoiceFrequency_Label As String
        Get
            Dim Temp As String = ""
            If UserGetLabelDsc("GroupMemberID_InvoiceFrequency", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return Temp
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModifyModeEnum.Develop Then
                        ' In Develop mode a blank frequency hides the field. Every other mode
                        ' shows it.
                        If Me.GroupMemberID_InvoiceFrequency = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag from tblServiceType. Design mode returns False.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")> _
Public ReadOnly Property GroupMemberID_DirectPurchase As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return (False)
            End If

            Return GroupMemberID_GroupMemberLK?.DirectPurchase
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_DirectPurchase_Label As String
        Get
            Dim Temp As String = ""
            If UserGetLabelDsc("GroupMemberID_DirectPurchase", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return Temp
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_DirectPurchase_Visible As Boolean
        Get
            ' The same hook-first rule as the other Boolean fields: Notspecified always shows it.
            Select Case UserCodeCheckVisibility("GroupMemberID_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Contact name text from tblContact, reached through the same group member lookup. The
    ''' attribute caps it at 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)> _
Public ReadOnly Property GroupMemberID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return ("(FirstName Value)")
            End If

            ' The name is not trimmed or combined here. The lookup's FirstName is returned
            ' unchanged.
            Return GroupMemberID_GroupMemberLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_FirstName_Label As String
        Get
            Dim Temp As String = ""
            If UserGetLabelDsc("GroupMemberID_FirstName", Temp) = False Then
                ' The default caption applies only when no override is registered under
                ' GroupMemberID_FirstName.
                Temp = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return Temp
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModifyModeEnum.Develop Then
                        ' A blank first name hides the field in Develop mode only.
                        If Me.GroupMemberID_FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same treatment as the first name, reading LastName with a MaxLength of 30.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)> _
Public ReadOnly Property GroupMemberID_LastName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return ("(LastName Value)")
            End If

            Return GroupMemberID_GroupMemberLK?.LastName
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LastName_Label As String
        Get
            Dim Temp As String = ""
            If UserGetLabelDsc("GroupMemberID_LastName", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return Temp
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModifyModeEnum.Develop Then
                        ' Blank text hides the field in Develop mode. Outside Develop it always
                        ' shows.
                        If Me.GroupMemberID_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A contact-level Boolean. Design mode returns False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")> _
Public ReadOnly Property GroupMemberID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return (False)
            End If

            ' The value is returned as read and does not alter the visibility of any other field
            ' in this class.
            Return GroupMemberID_GroupMemberLK?.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_BlockAllCommunication_Label As String
        Get
            Dim Temp As String = ""
            If UserGetLabelDsc("GroupMemberID_BlockAllCommunication", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return Temp
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The only case is Case Else, so under Notspecified the field shows in every
                    ' view mode, whether the flag is True or False.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid referring to another record, so Nothing means no progression is recorded or
    ''' no lookup is present.
    ''' </summary>
    <VSEditor("tblGroupMember", "ProgressedFrom")> _
Public ReadOnly Property GroupMemberID_ProgressedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If

            Return GroupMemberID_GroupMemberLK?.ProgressedFrom
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ProgressedFrom_Label As String
        Get
            Dim Temp As String = ""
            If UserGetLabelDsc("GroupMemberID_ProgressedFrom", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return Temp
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ProgressedFrom_Visible As Boolean
        Get
            ' An override from UserCodeCheckVisibility for this key bypasses the emptiness test
            ' entirely.
            Select Case UserCodeCheckVisibility("GroupMemberID_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModifyModeEnum.Develop Then
                        ' In Develop mode a member with no ProgressedFrom reference has this field
                        ' hidden.
                        If Me.GroupMemberID_ProgressedFrom Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same shape as ProgressedFrom, reading ProgressedTo from the lookup.
    ''' </summary>
    <VSEditor("tblGroupMember", "ProgressedTo")> _
Public ReadOnly Property GroupMemberID_ProgressedTo As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If

            Return GroupMemberID_GroupMemberLK?.ProgressedTo
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ProgressedTo_Label As String
        Get
            Dim Temp As String = ""
            If UserGetLabelDsc("GroupMemberID_ProgressedTo", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If
            Return Temp
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ProgressedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModifyModeEnum.Develop Then
                        ' A Nothing reference hides the field only in Develop view mode.
                        If Me.GroupMemberID_ProgressedTo Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Date, so an unset notification, or no lookup, is Nothing. The formatted text below
    ''' then becomes empty.
    ''' </summary>
    <VSEditor("tblGroupMember", "ProgressedNotification")> _
Public ReadOnly Property GroupMemberID_ProgressedNotification As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The literal is a string, so Visual Basic converts it to Date? implicitly at run
                ' time. This runs only in design mode.
                Return ("01-Jan-2000")
            End If

            Return GroupMemberID_GroupMemberLK?.ProgressedNotification
        End Get
    End Property
    ''' <summary>
    ''' This is the text shown for the date. A per-field UserGetFormattedValue hook wins. Otherwise
    ''' a present date is formatted, and an absent one leaves the empty string.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ProgressedNotification_Formatted As String
        Get
            Dim Temp As String = ""
            If UserGetFormattedValue("GroupMemberID_ProgressedNotification", Temp) = False Then
                ' The HasValue guard keeps a missing date as empty text without calling
                ' String.Format.
                If Me.GroupMemberID_ProgressedNotification.HasValue Then
                    ' The pattern dd-MMM-yy gives a two-digit day, the abbreviated month name and
                    ' a two-digit year. Using CurrentUICulture rather than CurrentCulture makes
                    ' the month abbreviation follow the interface culture.
                    Temp = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.GroupMemberID_ProgressedNotification)
                End If
            End If
            Return Temp
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ProgressedNotification_Label As String
        Get
            Dim Temp As String = ""
            If UserGetLabelDsc("GroupMemberID_ProgressedNotification", Temp) = False Then
                ' Only the label is shown here. Formatting is handled separately by the Formatted
                ' property above.
                Temp = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return Temp
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_ProgressedNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModifyModeEnum.Develop Then
                        ' The test is on the raw Date? value, not the formatted text, so a
                        ' formatting hook that returns blank text does not hide the field.
                        If Me.GroupMemberID_ProgressedNotification Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid reference. Nothing means no transfer source is recorded or no lookup is
    ''' present.
    ''' </summary>
    <VSEditor("tblGroupMember", "TransferedFrom")> _
Public ReadOnly Property GroupMemberID_TransferedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If

            Return GroupMemberID_GroupMemberLK?.TransferedFrom
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_TransferedFrom_Label As String
        Get
            Dim Temp As String = ""
            If UserGetLabelDsc("GroupMemberID_TransferedFrom", Temp) = False Then
                ' The language key TransferedFrom keeps the spelling used by the column and
                ' property.
                Temp = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If
            Return Temp
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_TransferedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_TransferedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModifyModeEnum.Develop Then
                        ' In Develop mode, a member without a TransferedFrom reference has this
                        ' field hidden.
                        If Me.GroupMemberID_TransferedFrom Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same shape as TransferedFrom, reading TransferedTo from the lookup.
    ''' </summary>
    <VSEditor("tblGroupMember", "TransferedTo")> _
Public ReadOnly Property GroupMemberID_TransferedTo As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If

            Return GroupMemberID_GroupMemberLK?.TransferedTo
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_TransferedTo_Label As String
        Get
            Dim Temp As String = ""
            If UserGetLabelDsc("GroupMemberID_TransferedTo", Temp) = False Then
                Temp = XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
            End If
            Return Temp
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_TransferedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_TransferedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModifyModeEnum.Develop Then
                        ' Hidden in Develop mode only when the reference is Nothing. Every other
                        ' view mode shows it.
                        If Me.GroupMemberID_TransferedTo Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid from tblGroup. Unlike the non-nullable VATCode and ServiceType, its Visible
    ''' rule can test for Nothing.
    ''' </summary>
    <VSEditor("tblGroup", "LedgerCode")> _
Public ReadOnly Property GroupMemberID_LedgerCode As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            End If

            Return GroupMemberID_GroupMemberLK?.LedgerCode
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LedgerCode_Label As String
        Get
            Dim Temp As String = ""
            If UserGetLabelDsc("GroupMemberID_LedgerCode", Temp) = False Then
                ' If no UserGetLabelDsc override exists for GroupMemberID_LedgerCode, the caption
                ' comes from the LedgerCode language key.
                Temp = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return Temp
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ModifyModeEnum.Develop Then
                        ' In Develop mode a group without a ledger code reference has this field
                        ' hidden.
                        If Me.GroupMemberID_LedgerCode Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Ledger code description text, capped by the attribute at 50 characters rather than the 100
    ''' used for the group and service type descriptions.
    ''' </summary>
    <VSEditor("tblLedgerCode", "LedgerCodeDsc", MaxLength:=50)> _
Public ReadOnly Property GroupMemberID_LedgerCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return ("(LedgerCodeDsc Value)")
            End If

            ' Like the other fields, this is read through ?., so no lookup yields Nothing.
            Return GroupMemberID_GroupMemberLK?.LedgerCodeDsc
        End Get
    End Property
    Public ReadOnly Property GroupMemberID_LedgerCodeDsc_Label As String
        Get
            Dim Temp As String = ""
            If UserGetLabelDsc("GroupMemberID_LedgerCodeDsc", Temp) = False Then
                ' The default caption Ledger Code matches GroupMemberID_LedgerCode's. The separate
                ' keys LedgerCodeDsc and LedgerCode let each caption be translated on its own.
                Temp = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
            End If
            Return Temp
        End Get
    End Property

End Class
