' Exposes read-only values of the applicant's linked debtor contact and discount code to a view,
' each read through a held lookup view model (Debtor_DebtorLK or DiscountCodeID_DiscountCodeLK)
' with ?., so an absent lookup gives Nothing or a numeric default instead of an error. Each value
' has a label getter. It asks a user hook first and otherwise falls back to a language string.
' Each value also has a visibility getter: a user hook can force Hide or Show, and on Notspecified
' most of these getters hide empty values in View mode only. Some values also get a formatted
' getter built the same hook-first way, and in design mode every value getter returns a fixed
' value without touching a lookup. The invoice lookup is loaded on demand by an async method,
' which stores the result through a setter that raises change notifications.
Imports Tortenix.Xperios.Core.CoreInterfaces
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client

Public Partial Class AuditionApplicantViewModel



#Region "PROPERTIES"

#Region "Debtor"

#Region "Debtor_Mobile1"
    ''' <summary>
    ''' Visibility is settled in two stages: the hook's answer for the key "Debtor_Mobile1" wins
    ''' when it is Hide or Show, the view mode matters only on Notspecified, and any other enum
    ''' value falls to Case Else and hides the field.
    ''' </summary>
    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' VB's = treats Nothing and "" as equal, so a debtor lookup that is not
                        ' loaded hides this field in View mode just as an empty number does; in
                        ' every other mode the field is shown whatever it holds.
                        If Me.Debtor_Mobile1 = "" Then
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

#Region "Debtor_LandLine1"
    ''' <summary>
    ''' The attribute carries table tblContact, column LandLine1 and MaxLength 20; the property
    ''' itself has no setter, so its value changes only when the debtor lookup it reads from
    ''' changes.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)> _
Public ReadOnly Property Debtor_LandLine1() As String
        Get
            ' In design mode a placeholder text is returned and Debtor_DebtorLK is never read, so
            ' a designer gets visible text with no lookup loaded.
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                ' The ?. operator makes the result Nothing when no debtor lookup is held, rather
                ' than throwing.
                Return Me.Debtor_DebtorLK?.LandLine1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label text is resolved hook-first: UserGetLabelDsc is asked with the prefixed key
    ''' "Debtor_LandLine1", and if it reports True, whatever str_Result holds after the call is
    ''' returned as it is.
    ''' </summary>
    Public ReadOnly Property Debtor_LandLine1_Label() As String
        Get
            Dim str_Result As String = ""
            If UserGetLabelDsc("Debtor_LandLine1", str_Result) = False Then
                ' The fallback passes the bare column name "LandLine1" as the language key,
                ' together with an English text, and not the prefixed property name that the hook
                ' received.
                str_Result = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Example in View mode with Notspecified: LandLine1 as "" or Nothing gives
                        ' False, and any non-empty text gives True.
                        If Me.Debtor_LandLine1 = "" Then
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

#Region "Debtor_ZendevioContactID"
    <VSEditor("tblContact", "ZendevioContactID")> _
    Public ReadOnly Property Debtor_ZendevioContactID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The Guid? flows straight through, so no lookup and a lookup whose ID is Nothing
                ' both give Nothing.
                Return Me.Debtor_DebtorLK?.ZendevioContactID
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Label() As String
        Get
            Dim str_Result As String = ""
            If UserGetLabelDsc("Debtor_ZendevioContactID", str_Result) = False Then
                str_Result = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' For a Guid? value, emptiness means Is Nothing rather than a comparison
                        ' with "", so in View mode the field hides only when no ID is present.
                        If Me.Debtor_ZendevioContactID Is Nothing Then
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

#Region "Debtor_BlockAllCommunication"
    <VSEditor("tblContact", "BlockAllCommunication")> _
Public ReadOnly Property Debtor_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Returning Nothing from a Boolean property yields False, so design mode shows the
                ' unblocked state.
                Return Nothing
            Else
                ' The lookup is reached with ?., so when Debtor_DebtorLK is Nothing the
                ' Boolean? result is Nothing, which is replaced by False on return. A missing
                ' debtor therefore reads the same as one whose communication is not blocked.
                Return If(Me.Debtor_DebtorLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property
    ''' <summary>
    ''' The hook key is "Debtor_BlockAllCommunication"; the language fallback uses
    ''' "BlockAllCommunication" with its spaced English text.
    ''' </summary>
    Public ReadOnly Property Debtor_BlockAllCommunication_Label() As String
        Get
            Dim str_Result As String = ""
            If UserGetLabelDsc("Debtor_BlockAllCommunication", str_Result) = False Then
                str_Result = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified the result is True whatever ViewMode is, so a False flag
                    ' stays visible in View mode, unlike the text and ID fields, which hide when
                    ' empty.
                    If Me.ViewMode = ViewModeEnum.View Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Debtor_Archive"
    ''' <summary>
    ''' Debtor_Archive has only label and visibility getters here, and its label falls back to the
    ''' language key "Archive", the same key DiscountCodeID_Archive_Label uses, so one language
    ''' entry serves both.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Label() As String
        Get
            Dim str_Result As String = ""
            If UserGetLabelDsc("Debtor_Archive", str_Result) = False Then
                str_Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            ' As with BlockAllCommunication, no value is read to decide visibility: only the hook
            ' can hide it, and Notspecified gives True in every mode.
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                    Else
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#End Region

#Region "DiscountCodeID"

#Region "DiscountCodeID_DiscountCode"
    ''' <summary>
    ''' The discount-code values below all read from DiscountCodeID_DiscountCodeLK; this attribute
    ''' names table tblDiscountCode, column DiscountCode and MaxLength 50.
    ''' </summary>
    <VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)> _
Public ReadOnly Property DiscountCodeID_DiscountCode() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountCode Value)"
            Else
                ' With no discount-code lookup held this gives Nothing, which the matching
                ' visibility getter treats as empty through VB string equality.
                Return Me.DiscountCodeID_DiscountCodeLK?.DiscountCode
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCode_Label() As String
        Get
            Dim str_Result As String = ""
            ' The hook key keeps the "DiscountCodeID_" prefix, while the language fallback uses
            ' only "DiscountCode".
            If UserGetLabelDsc("DiscountCodeID_DiscountCode", str_Result) = False Then
                str_Result = XperiosLanguage.GetLanguageString("DiscountCode", "Discount Code")
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.DiscountCodeID_DiscountCode = "" Then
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

#Region "DiscountCodeID_DiscountCodeDsc"
    <VSEditor("tblDiscountCode", "DiscountCodeDsc", MaxLength:=255)> _
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountCodeDsc Value)"
            Else
                ' Reads the description through the same lookup, so it is Nothing whenever
                ' DiscountCodeID_DiscountCodeLK is Nothing.
                Return Me.DiscountCodeID_DiscountCodeLK?.DiscountCodeDsc
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Label() As String
        Get
            Dim str_Result As String = ""
            If UserGetLabelDsc("DiscountCodeID_DiscountCodeDsc", str_Result) = False Then
                str_Result = XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.DiscountCodeID_DiscountCodeDsc = "" Then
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

#Region "DiscountCodeID_DiscountCodeType"
    <VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)> _
    Public ReadOnly Property DiscountCodeID_DiscountCodeType() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns "P", which the formatted getter maps to "Percentage", so the
                ' designer shows a real choice rather than blank text.
                Return "P"
            Else
                Return Me.DiscountCodeID_DiscountCodeLK?.DiscountCodeType
            End If
        End Get
    End Property
    ''' <summary>
    ''' The formatted value is hook-first: UserGetFormattedValue is tried with the field key, and if
    ''' it reports True, str_Result after the call is returned; otherwise the code maps the raw type
    ''' itself and returns from inside the branch.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Formatted() As String
        Get
            Dim str_Result As String = ""
            If UserGetFormattedValue("DiscountCodeID_DiscountCodeType", str_Result) = False Then
                ' Nothing is tested before the Select, so an absent lookup returns "" at once.
                If Me.DiscountCodeID_DiscountCodeType Is Nothing Then
                    Return ""
                Else
                    ' Worked values: "P" gives "Percentage", "V" gives "Value", and any other
                    ' code, including "", gives "". These texts are returned directly, not through
                    ' the language lookup that the labels use.
                    Select Case Me.DiscountCodeID_DiscountCodeType
                        Case "P"
                            Return "Percentage"
                        Case "V"
                            Return "Value"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Label() As String
        Get
            Dim str_Result As String = ""
            If UserGetLabelDsc("DiscountCodeID_DiscountCodeType", str_Result) = False Then
                str_Result = XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' The raw one-letter code decides emptiness, not the formatted text: an
                        ' unknown code such as "X" is still shown in View mode, although its
                        ' formatted text is "".
                        If Me.DiscountCodeID_DiscountCodeType = "" Then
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
    ''' This is visibility for the Percentage choice alone. The hook key adds "_Percentage", and
    ''' Notspecified gives True in every mode without looking at the current type.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Percentage")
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
    ''' The same rule applies to the Value choice under its own key; the two choice getters are
    ''' independent, so a hook can hide one choice and leave the other shown.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Value")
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

#Region "DiscountCodeID_DiscountCodeValue"
    <VSEditor("tblDiscountCode", "DiscountCodeValue")> _
Public ReadOnly Property DiscountCodeID_DiscountCodeValue() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 as a Single rather than placeholder text, because the
                ' property is numeric.
                Return 1
            Else
                ' With no discount code loaded, ?. yields Nothing, which is replaced by 0 as a
                ' Single. Callers cannot tell "no code" from a code whose value is zero.
                Return If(Me.DiscountCodeID_DiscountCodeLK?.DiscountCodeValue, 0F)
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Formatted() As String
        Get
            Dim str_Result As String = ""
            If UserGetFormattedValue("DiscountCodeID_DiscountCodeValue", str_Result) = False Then
                ' With no hook result, the Single is formatted with "{0}" in the current culture:
                ' 12.5 prints as "12.5" or "12,5" depending on the culture, and no unit or sign is
                ' added, whatever the discount type is.
                Return String.Format("{0}", Me.DiscountCodeID_DiscountCodeValue)
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Label() As String
        Get
            Dim str_Result As String = ""
            If UserGetLabelDsc("DiscountCodeID_DiscountCodeValue", str_Result) = False Then
                str_Result = XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' Example in View mode with Notspecified: a lookup value of 0 and no
                        ' lookup at all both reach here as 0 and return False, while 5 returns
                        ' True; in other modes 0 is shown.
                        If Me.DiscountCodeID_DiscountCodeValue = 0 Then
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

#Region "DiscountCodeID_NoOfUses"
    <VSEditor("tblDiscountCode", "NoOfUses")> _
Public ReadOnly Property DiscountCodeID_NoOfUses() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Same fallback for the count: no lookup, or a Nothing count, yields 0.
                Return If(Me.DiscountCodeID_DiscountCodeLK?.NoOfUses, 0)
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_NoOfUses_Label() As String
        Get
            Dim str_Result As String = ""
            If UserGetLabelDsc("DiscountCodeID_NoOfUses", str_Result) = False Then
                str_Result = XperiosLanguage.GetLanguageString("NoOfUses", "No Of Uses")
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_NoOfUses_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_NoOfUses")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' A count of 0 hides the field in View mode, so a code with 0 allowed uses
                        ' and no code at all look the same here; 3 is shown.
                        If Me.DiscountCodeID_NoOfUses = 0 Then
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

#Region "DiscountCodeID_NoUsed"
    <VSEditor("tblDiscountCode", "NoUsed")> _
Public ReadOnly Property DiscountCodeID_NoUsed() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' NoUsed is read on its own; nothing in this getter compares it with NoOfUses.
                Return If(Me.DiscountCodeID_DiscountCodeLK?.NoUsed, 0)
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_NoUsed_Label() As String
        Get
            Dim str_Result As String = ""
            If UserGetLabelDsc("DiscountCodeID_NoUsed", str_Result) = False Then
                str_Result = XperiosLanguage.GetLanguageString("NoUsed", "No Used")
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_NoUsed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_NoUsed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' As with NoOfUses, 0 hides the field in View mode only, so an unused code
                        ' shows no used count when viewed.
                        If Me.DiscountCodeID_NoUsed = 0 Then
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

#Region "DiscountCodeID_Email"
    ''' <summary>
    ''' This attribute names column Email of tblDiscountCode with MaxLength 100; the value is
    ''' Nothing when no discount-code lookup is held.
    ''' </summary>
    <VSEditor("tblDiscountCode", "Email", MaxLength:=100)> _
    Public ReadOnly Property DiscountCodeID_Email() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                Return Me.DiscountCodeID_DiscountCodeLK?.Email
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Email_Label() As String
        Get
            Dim str_Result As String = ""
            If UserGetLabelDsc("DiscountCodeID_Email", str_Result) = False Then
                str_Result = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' The = "" test also catches Nothing, so an absent lookup and an empty
                        ' email both hide the field in View mode.
                        If Me.DiscountCodeID_Email = "" Then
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

#Region "DiscountCodeID_ServiceType"
    <VSEditor("tblDiscountCode", "ServiceType")> _
    Public ReadOnly Property DiscountCodeID_ServiceType() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' ServiceType and the Guid? fields after it pass the lookup's value through
                ' unchanged, with Nothing when no lookup is held.
                Return Me.DiscountCodeID_DiscountCodeLK?.ServiceType
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ServiceType_Label() As String
        Get
            Dim str_Result As String = ""
            If UserGetLabelDsc("DiscountCodeID_ServiceType", str_Result) = False Then
                str_Result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' As with the other Guid? fields, only Nothing hides the field in View
                        ' mode; any parsed Guid value counts as present.
                        If Me.DiscountCodeID_ServiceType Is Nothing Then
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

#Region "DiscountCodeID_ActivitySection"
    <VSEditor("tblDiscountCode", "ActivitySection")> _
    Public ReadOnly Property DiscountCodeID_ActivitySection() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' ActivitySection is Nothing both when the lookup is absent and when the code has
                ' no section.
                Return Me.DiscountCodeID_DiscountCodeLK?.ActivitySection
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ActivitySection_Label() As String
        Get
            Dim str_Result As String = ""
            If UserGetLabelDsc("DiscountCodeID_ActivitySection", str_Result) = False Then
                str_Result = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' View mode hides the section when it is Nothing; any other mode shows it
                        ' even when it is empty.
                        If Me.DiscountCodeID_ActivitySection Is Nothing Then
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

#Region "DiscountCodeID_ActivityLevel"
    <VSEditor("tblDiscountCode", "ActivityLevel")> _
    Public ReadOnly Property DiscountCodeID_ActivityLevel() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' ActivityLevel is read from the same held lookup, so it is Nothing exactly when
                ' the lookup or its level is Nothing.
                Return Me.DiscountCodeID_DiscountCodeLK?.ActivityLevel
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ActivityLevel_Label() As String
        Get
            Dim str_Result As String = ""
            If UserGetLabelDsc("DiscountCodeID_ActivityLevel", str_Result) = False Then
                str_Result = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.DiscountCodeID_ActivityLevel Is Nothing Then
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

#Region "DiscountCodeID_Audition"
    <VSEditor("tblDiscountCode", "Audition")> _
    Public ReadOnly Property DiscountCodeID_Audition() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Audition is read from the discount-code lookup, not from the applicant, so it
                ' reflects the code's own Audition value.
                Return Me.DiscountCodeID_DiscountCodeLK?.Audition
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Audition_Label() As String
        Get
            Dim str_Result As String = ""
            If UserGetLabelDsc("DiscountCodeID_Audition", str_Result) = False Then
                str_Result = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.DiscountCodeID_Audition Is Nothing Then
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

#Region "DiscountCodeID_ExamSession"
    <VSEditor("tblDiscountCode", "ExamSession")> _
    Public ReadOnly Property DiscountCodeID_ExamSession() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' ExamSession follows the same pass-through rule: the lookup's value unchanged, or
                ' Nothing with no lookup.
                Return Me.DiscountCodeID_DiscountCodeLK?.ExamSession
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ExamSession_Label() As String
        Get
            Dim str_Result As String = ""
            If UserGetLabelDsc("DiscountCodeID_ExamSession", str_Result) = False Then
                str_Result = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.DiscountCodeID_ExamSession Is Nothing Then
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

#Region "DiscountCodeID_EventID"
    <VSEditor("tblDiscountCode", "EventID")> _
    Public ReadOnly Property DiscountCodeID_EventID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.DiscountCodeID_DiscountCodeLK?.EventID
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_EventID_Label() As String
        Get
            Dim str_Result As String = ""
            If UserGetLabelDsc("DiscountCodeID_EventID", str_Result) = False Then
                ' The fallback language key is the column name "EventID", and the hook key is
                ' "DiscountCodeID_EventID".
                str_Result = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode an EventID of Nothing hides the field, and any present
                        ' value shows it.
                        If Me.DiscountCodeID_EventID Is Nothing Then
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

#Region "DiscountCodeID_Archive"
    ''' <summary>
    ''' This label falls back to the shared language key "Archive", as Debtor_Archive_Label does,
    ''' while the hook still sees the distinct key "DiscountCodeID_Archive".
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Archive_Label() As String
        Get
            Dim str_Result As String = ""
            If UserGetLabelDsc("DiscountCodeID_Archive", str_Result) = False Then
                str_Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return str_Result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified this field is shown in every mode, since no value is read
                    ' to test for emptiness.
                    If Me.ViewMode = ViewModeEnum.View Then
                    Else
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

#Region "LOOKUP VIEWMODELS"

#Region "DLInvoiceLK"
    ''' <summary>
    ''' Loads only when no invoice lookup is held and InvoiceTransID has a value. Once the lookup is
    ''' set, later calls return at once, and while InvoiceTransID is Nothing the lookup stays
    ''' Nothing.
    ''' </summary>
    Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoadedAsync() As Task
        If Me.DLInvoiceLK Is Nothing AndAlso Me.InvoiceTransID IsNot Nothing Then
            ' The loader is asked for an LKDLInvoiceViewModel from tblInvoice, keyed by the pair
            ' of "InvoiceTransID" and the current ID. Assigning through the property rather than
            ' the field is what makes the setter raise its notifications.
            Me.DLInvoiceLK = Await JoinLoader.EnsureLKLoaded(Of LKDLInvoiceViewModel)("tblInvoice", {{"InvoiceTransID", Me.InvoiceTransID}})
        End If
    End Function

    ''' <summary>
    ''' The invoice lookup as its loader reads and sets it: the held lookup of InvoiceTransID_DLInvoiceLK
    ''' (its field, as that getter starts the loader), and on setting the notifications of the
    ''' lookup and of the name shown for it.
    ''' </summary>
    Private Property DLInvoiceLK As LKDLInvoiceViewModel
        Get
            Return m_InvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            m_InvoiceTransID_DLInvoiceLK = value
            ' Assigning Nothing only clears the field: no change notification is raised and
            ' LookupPopulated is not called.
            If value Is Nothing Then Return
            ' Both names are raised, so views bound to the lookup or to InvoiceTransID_DisplayName
            ' are told to read them again.
            RaisePropertyChanged("InvoiceTransID_DLInvoiceLK")
            RaisePropertyChanged("InvoiceTransID_DisplayName")
            ' LookupPopulated runs only after both notifications and receives the same property
            ' name as the first one.
            Me.LookupPopulated("InvoiceTransID_DLInvoiceLK")
        End Set
    End Property
#End Region

#End Region

End Class
