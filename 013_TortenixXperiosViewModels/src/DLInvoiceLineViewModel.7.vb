' Exposes read-only display properties for fields taken from lookup items attached to an invoice
' line, each paired with a label and a visibility flag. Value getters return a fixed placeholder
' in design mode. Otherwise they read one member of a lookup property: Bursary1_BursaryLK,
' Bursary2_BursaryLK, DiscountCodeID_DiscountCodeLK or SubsidyTransLineID_DLInvoiceLineLK. Label
' getters first ask UserGetLabelDsc for an override and otherwise fall back to
' XperiosLanguage.GetLanguageString with a key and an English default. Visibility getters ask
' UserCodeCheckVisibility with a field key, where Hide and Show decide outright and Notspecified
' applies a built-in default. Formatted getters likewise try UserGetFormattedValue before their
' own formatting, and several visibility defaults call the value getters, so a visibility check
' can trigger a lookup read.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Client

Partial Public Class DLInvoiceLineViewModel

    ''' <summary>
    ''' UserCode Visibility "ActivityRate_BillingMethod" - "Visible" 
    ''' ["Schedule"]
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Schedule_Visible As Boolean
        Get
            ' The key names one choice under ActivityRate_BillingMethod rather than a data field,
            ' so no view mode or value is consulted: an unspecified answer shows the choice just
            ' as an explicit Show does.
            Select Case UserCodeCheckVisibility("ActivityRate_BillingMethod_Schedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any enum value other than the three handled ones hides the item. Every
                ' visibility getter in this class ends the same way, so a new CheckVisibilityEnum
                ' member would default to hidden throughout.
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Every label getter here follows one shape: result starts as an empty string and
    ''' UserGetLabelDsc gets first say. If it returns True, whatever it left in result is returned
    ''' unchanged, even if that is still empty.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ActivityRate_Archive", result) = False Then
                ' The language key "Archive" is shared by every Archive label in this class, so
                ' editing that language entry renames all of them. An override keyed
                ' "ActivityRate_Archive" changes only this one.
                result = ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            ' Archive visibility is the one field-level visibility here that never looks at a
            ' value, so the item can be shown even when the line has no related record.
            Select Case UserCodeCheckVisibility("ActivityRate_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Each branch of this inner Select returns True, so under Notspecified the
                    ' Archive item shows in Creation, Editing and any other mode. The split by
                    ' mode only matters once one branch is changed.
                    Select Case Me.ViewMode
                        Case XperiosModelState.XperiosViewMode.Creation
                            Return True
                        Case XperiosModelState.XperiosViewMode.Editing
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field Column: Bursary1 
    ''' [BursaryDsc]
    ''' </summary>
    <Core.VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc As String
        Get
            ' In design mode a fixed placeholder is returned without touching the lookup, so a
            ' bound control has text to show at design time.
            If Bootstrapper.IsDesignMode Then
                Return "(BursaryDsc Value)"
            Else
                ' The lookup is read once into a local so that the null test and the member access
                ' use the same item. A line with no Bursary1 item yields Nothing rather than an
                ' error.
                Dim item = Bursary1_BursaryLK
                Return If(item Is Nothing, Nothing, item.BursaryDsc)
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary1_BursaryDsc_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Bursary1_BursaryDsc", result) = False Then
                ' The default text "Bursary" is shared with Bursary2's description label, so
                ' without a per-key override both columns carry the same caption.
                result = ViewModels.XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
        Get
            ' The key passed here matches the value property's name, so user code addresses each
            ' field by that name, e.g. "Bursary1_BursaryDsc".
            Select Case UserCodeCheckVisibility("Bursary1_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Editing mode hides blank values; Creation and every other mode fall to
                    ' the Else branch and show the field regardless of its contents.
                    If Me.ViewMode = XperiosModelState.XperiosViewMode.Editing Then
                        ' VB's string = treats Nothing as equal to "", so both an empty
                        ' description and a missing Bursary1 lookup item hide the field in Editing
                        ' mode. The value getter is called again here, which reads the lookup
                        ' afresh.
                        If Me.Bursary1_BursaryDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Bursary1_Archive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Bursary1_Archive", result) = False Then
                result = ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Bursary1_Archive_Visible As Boolean
        Get
            ' Same Hide/Show/Notspecified handling as the other Archive items, but with its own
            ' key, so user code can hide Bursary1's Archive item independently of Bursary2's.
            Select Case UserCodeCheckVisibility("Bursary1_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosModelState.XperiosViewMode.Creation
                            Return True
                        Case XperiosModelState.XperiosViewMode.Editing
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field Column: Bursary2 
    ''' [BursaryDsc]
    ''' </summary>
    <Core.VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            ' Mirrors the Bursary1 description but reads Bursary2_BursaryLK, so the two columns
            ' can hold different bursaries while sharing formatting and defaults.
            If Bootstrapper.IsDesignMode Then
                Return "(BursaryDsc Value)"
            Else
                Dim item = Bursary2_BursaryLK
                Return If(item Is Nothing, Nothing, item.BursaryDsc)
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Bursary2_BursaryDsc", result) = False Then
                result = ViewModels.XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            ' Uses the key "Bursary2_BursaryDsc", separate from Bursary1's, so a user-code rule
            ' for one bursary column does not apply to the other.
            Select Case UserCodeCheckVisibility("Bursary2_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = XperiosModelState.XperiosViewMode.Editing Then
                        ' A blank or missing second bursary hides this field in Editing mode, e.g.
                        ' a line with only Bursary1 set shows Bursary1's description and hides
                        ' this one.
                        If Me.Bursary2_BursaryDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("Bursary2_Archive", result) = False Then
                result = ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            ' Under Notspecified this Archive item is shown in every view mode, as with the other
            ' Archive entries.
            Select Case UserCodeCheckVisibility("Bursary2_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosModelState.XperiosViewMode.Creation
                            Return True
                        Case XperiosModelState.XperiosViewMode.Editing
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Field Column: DiscountCodeID 
    ''' [DiscountCode]
    ''' </summary>
    <Core.VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)>
    Public ReadOnly Property DiscountCodeID_DiscountCode As String
        Get
            ' Every DiscountCodeID_* value getter below follows this pattern against the same
            ' lookup property, so they all become Nothing or empty together when the line has no
            ' discount code item.
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountCode Value)"
            Else
                ' DiscountCodeID_DiscountCodeLK is read anew on each getter call, so each value
                ' reflects the lookup's state at the moment it is asked for, not a cached copy.
                Dim item = DiscountCodeID_DiscountCodeLK
                Return If(item Is Nothing, Nothing, item.DiscountCode)
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCode_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_DiscountCode", result) = False Then
                result = ViewModels.XperiosLanguage.GetLanguageString("DiscountCode", "Discount Code")
            End If
            Return result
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
                    If Me.ViewMode = XperiosModelState.XperiosViewMode.Editing Then
                        ' In Editing mode a code of "" or Nothing hides the field; outside Editing
                        ' it stays visible even when empty.
                        If Me.DiscountCodeID_DiscountCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Field Column: DiscountCodeID 
    ''' [DiscountCodeDsc]
    ''' </summary>
    <Core.VSEditor("tblDiscountCode", "DiscountCodeDsc", MaxLength:=255)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountCodeDsc Value)"
            Else
                ' The description is read from the same lookup item as the code, so both change
                ' together when the line's discount code changes.
                Dim item = DiscountCodeID_DiscountCodeLK
                Return If(item Is Nothing, Nothing, item.DiscountCodeDsc)
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_DiscountCodeDsc", result) = False Then
                ' The default text "Discount Code" is the same as the code field's default.
                ' Without an override or a language entry for "DiscountCodeDsc", the two labels
                ' read alike.
                result = ViewModels.XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")
            End If
            Return result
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
                    If Me.ViewMode = XperiosModelState.XperiosViewMode.Editing Then
                        If Me.DiscountCodeID_DiscountCodeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Field Column: DiscountCodeID 
    ''' [DiscountCodeType]
    ''' </summary>
    <Core.VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns "P", so at design time the formatted getter shows
                ' "Percentage" and the Editing-mode visibility test sees a non-empty code.
                Return "P"
            Else
                Dim item = DiscountCodeID_DiscountCodeLK
                Return If(item Is Nothing, Nothing, item.DiscountCodeType)
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Formatted As String
        Get
            Dim result As String = ""
            ' The override runs first, and the built-in mapping below is used only when
            ' UserGetFormattedValue returns False.
            If UserGetFormattedValue("DiscountCodeID_DiscountCodeType", result) = False Then
                ' A missing lookup item gives Nothing here, which maps to empty text before the
                ' Select is reached.
                If Me.DiscountCodeID_DiscountCodeType Is Nothing Then
                    result = ""
                Else
                    ' Example: "V" becomes "Value" and "P" becomes "Percentage". Any other code,
                    ' including "", becomes empty text. These display words are fixed English and
                    ' are not passed through the language lookup that the labels use.
                    Select Case Me.DiscountCodeID_DiscountCodeType
                        Case "P"
                            result = "Percentage"
                        Case "V"
                            result = "Value"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_DiscountCodeType", result) = False Then
                result = ViewModels.XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Visible As Boolean
        Get
            ' This visibility tests the raw code, not the formatted text, so an unrecognised code
            ' such as "X" keeps the field visible in Editing mode even though it formats as empty
            ' text.
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = XperiosModelState.XperiosViewMode.Editing Then
                        If Me.DiscountCodeID_DiscountCodeType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' UserCode Visibility "DiscountCodeID_DiscountCodeType" - "Visible" 
    ''' ["Percentage"]
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Percentage_Visible As Boolean
        Get
            ' The Percentage and Value keys append the type's display words to the field key.
            ' Neither getter reads the actual type code, so both are shown when user code says
            ' nothing; any choice between them is left to UserCodeCheckVisibility.
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' UserCode Visibility "DiscountCodeID_DiscountCodeType" - "Visible" 
    ''' ["Value"]
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType_Value_Visible As Boolean
        Get
            ' Show is tested before Hide here, the reverse of most getters, but the cases are
            ' exclusive, so the result is the same for every enum value.
            Select Case UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Field Column: DiscountCodeID 
    ''' [DiscountCodeValue]
    ''' </summary>
    <Core.VSEditor("tblDiscountCode", "DiscountCodeValue")>
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, a non-zero value, so the Editing-mode test below keeps
                ' the field visible at design time.
                Return 1
            Else
                Dim item = DiscountCodeID_DiscountCodeLK
                Return If(item Is Nothing, Nothing, item.DiscountCodeValue)
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("DiscountCodeID_DiscountCodeValue", result) = False Then
                ' Without an override the value goes through String.Format with a bare "{0}",
                ' using the current culture and no fixed decimals. For example, 12.5 may show as
                ' "12.5" or "12,5", and no percent or currency sign is added even when the type
                ' code is "P".
                result = String.Format("{0}", Me.DiscountCodeID_DiscountCodeValue)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_DiscountCodeValue", result) = False Then
                ' Uses key "DiscountCodeValue" with default "Discount Code Value", separate from
                ' the type label, so the amount and its kind can be captioned independently.
                result = ViewModels.XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
            End If
            Return result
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
                    If Me.ViewMode = XperiosModelState.XperiosViewMode.Editing Then
                        ' The Single widens to compare with the Double literal 0.0, so only an
                        ' exact zero hides the field in Editing mode, e.g. 0.5 keeps it visible.
                        If Me.DiscountCodeID_DiscountCodeValue = 0.0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Field Column: DiscountCodeID 
    ''' [NoOfUses]
    ''' </summary>
    <Core.VSEditor("tblDiscountCode", "NoOfUses")>
    Public ReadOnly Property DiscountCodeID_NoOfUses As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 so the count is non-zero and visible at design time.
                Return 1
            Else
                Dim item = DiscountCodeID_DiscountCodeLK
                Return If(item Is Nothing, Nothing, item.NoOfUses)
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_NoOfUses_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_NoOfUses", result) = False Then
                result = ViewModels.XperiosLanguage.GetLanguageString("NoOfUses", "No Of Uses")
            End If
            Return result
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
                    If Me.ViewMode = XperiosModelState.XperiosViewMode.Editing Then
                        ' For an Integer, = Nothing compares against 0 and is not a null test, so
                        ' in Editing mode a limit of zero uses hides the field just as a missing
                        ' value would.
                        If Me.DiscountCodeID_NoOfUses = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Field Column: DiscountCodeID 
    ''' [NoUsed]
    ''' </summary>
    <Core.VSEditor("tblDiscountCode", "NoUsed")>
    Public ReadOnly Property DiscountCodeID_NoUsed As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' As with NoOfUses, the design value 1 keeps this count visible in design mode.
                Return 1
            Else
                Dim item = DiscountCodeID_DiscountCodeLK
                Return If(item Is Nothing, Nothing, item.NoUsed)
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_NoUsed_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_NoUsed", result) = False Then
                result = ViewModels.XperiosLanguage.GetLanguageString("NoUsed", "No Used")
            End If
            Return result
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
                    If Me.ViewMode = XperiosModelState.XperiosViewMode.Editing Then
                        ' A usage count of 0 hides the field in Editing mode; once the code has
                        ' been used at least once it is shown.
                        If Me.DiscountCodeID_NoUsed = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Field Column: DiscountCodeID 
    ''' [Email]
    ''' </summary>
    <Core.VSEditor("tblDiscountCode", "Email", MaxLength:=100)>
    Public ReadOnly Property DiscountCodeID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                Dim item = DiscountCodeID_DiscountCodeLK
                ' The email is read from the discount code item, not from the invoice line itself,
                ' so it changes when a different code is chosen.
                Return If(item Is Nothing, Nothing, item.Email)
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Email_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_Email", result) = False Then
                result = ViewModels.XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return result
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
                    If Me.ViewMode = XperiosModelState.XperiosViewMode.Editing Then
                        ' An empty or missing email hides the field in Editing mode, using the
                        ' same Nothing-equals-"" string rule as the other text fields.
                        If Me.DiscountCodeID_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Field Column: DiscountCodeID 
    ''' [ServiceType]
    ''' </summary>
    <Core.VSEditor("tblDiscountCode", "ServiceType")>
    Public ReadOnly Property DiscountCodeID_ServiceType As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim item = DiscountCodeID_DiscountCodeLK
                ' Unlike the text and number getters, this result is nullable, so its visibility
                ' test below checks HasValue instead of comparing with "" or 0.
                Return If(item Is Nothing, Nothing, item.ServiceType)
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ServiceType_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_ServiceType", result) = False Then
                result = ViewModels.XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return result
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
                    If Me.ViewMode = XperiosModelState.XperiosViewMode.Editing Then
                        ' In Editing mode only a missing value hides the field. Any Guid that is
                        ' present keeps it shown, whatever its value.
                        If Me.DiscountCodeID_ServiceType.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Field Column: DiscountCodeID 
    ''' [ActivitySection]
    ''' </summary>
    <Core.VSEditor("tblDiscountCode", "ActivitySection")>
    Public ReadOnly Property DiscountCodeID_ActivitySection As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim item = DiscountCodeID_DiscountCodeLK
                ' ActivitySection is read from the same discount code item as ServiceType, so both
                ' are absent together when the line has no discount code.
                Return If(item Is Nothing, Nothing, item.ActivitySection)
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ActivitySection_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_ActivitySection", result) = False Then
                result = ViewModels.XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return result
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
                    If Me.ViewMode = XperiosModelState.XperiosViewMode.Editing Then
                        ' Follows the same HasValue rule as ServiceType: hidden in Editing mode
                        ' only when the discount code carries no section.
                        If Me.DiscountCodeID_ActivitySection.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Field Column: DiscountCodeID 
    ''' [ActivityLevel]
    ''' </summary>
    <Core.VSEditor("tblDiscountCode", "ActivityLevel")>
    Public ReadOnly Property DiscountCodeID_ActivityLevel As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim item = DiscountCodeID_DiscountCodeLK
                ' Reads the ActivityLevel member of the discount code item; the design-mode and
                ' missing-item handling match the other Guid-valued fields.
                Return If(item Is Nothing, Nothing, item.ActivityLevel)
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ActivityLevel_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_ActivityLevel", result) = False Then
                result = ViewModels.XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return result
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
                    If Me.ViewMode = XperiosModelState.XperiosViewMode.Editing Then
                        ' Hidden in Editing mode only when the discount code has no level;
                        ' Creation and other modes always show it.
                        If Me.DiscountCodeID_ActivityLevel.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Field Column: DiscountCodeID 
    ''' [Audition]
    ''' </summary>
    <Core.VSEditor("tblDiscountCode", "Audition")>
    Public ReadOnly Property DiscountCodeID_Audition As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim item = DiscountCodeID_DiscountCodeLK
                ' Reads Audition from the discount code item in the same way as the other
                ' Guid-valued fields above.
                Return If(item Is Nothing, Nothing, item.Audition)
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Audition_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_Audition", result) = False Then
                result = ViewModels.XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return result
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
                    If Me.ViewMode = XperiosModelState.XperiosViewMode.Editing Then
                        ' Hidden in Editing mode only when the discount code has no audition
                        ' value.
                        If Me.DiscountCodeID_Audition.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Field Column: DiscountCodeID 
    ''' [ExamSession]
    ''' </summary>
    <Core.VSEditor("tblDiscountCode", "ExamSession")>
    Public ReadOnly Property DiscountCodeID_ExamSession As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim item = DiscountCodeID_DiscountCodeLK
                ' Reads ExamSession from the discount code item; a missing item takes the Nothing
                ' branch just as the other Guid fields do.
                Return If(item Is Nothing, Nothing, item.ExamSession)
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_ExamSession_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_ExamSession", result) = False Then
                result = ViewModels.XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return result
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
                    If Me.ViewMode = XperiosModelState.XperiosViewMode.Editing Then
                        ' Hidden in Editing mode only when the discount code has no exam session
                        ' value.
                        If Me.DiscountCodeID_ExamSession.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Field Column: DiscountCodeID 
    ''' [EventID]
    ''' </summary>
    <Core.VSEditor("tblDiscountCode", "EventID")>
    Public ReadOnly Property DiscountCodeID_EventID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim item = DiscountCodeID_DiscountCodeLK
                ' EventID is the last Guid-valued member read from the discount code item and
                ' follows the same pattern.
                Return If(item Is Nothing, Nothing, item.EventID)
            End If
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_EventID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_EventID", result) = False Then
                ' The key "EventID" gets the spaced default "Event ID", in the same way the other
                ' multi-word keys get spaced English captions.
                result = ViewModels.XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return result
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
                    If Me.ViewMode = XperiosModelState.XperiosViewMode.Editing Then
                        ' Hidden in Editing mode only when the discount code carries no event.
                        If Me.DiscountCodeID_EventID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property DiscountCodeID_Archive_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("DiscountCodeID_Archive", result) = False Then
                result = ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property DiscountCodeID_Archive_Visible As Boolean
        Get
            ' The discount code's Archive item has its own key, so user code can hide it
            ' separately from the Bursary and ActivityRate Archive items, though they share a
            ' caption.
            Select Case UserCodeCheckVisibility("DiscountCodeID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosModelState.XperiosViewMode.Creation
                            Return True
                        Case XperiosModelState.XperiosViewMode.Editing
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Field Column: SubsidyTransLineID 
    ''' [TransID]
    ''' </summary>
    <Core.VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property SubsidyTransLineID_TransID As System.Guid
        Get
            ' Unlike the fields above, this value comes from SubsidyTransLineID_DLInvoiceLineLK,
            ' and its editor attribute names tblDLInvoiceLine rather than tblDiscountCode. Its
            ' return type is a plain, non-nullable Guid.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim item = SubsidyTransLineID_DLInvoiceLineLK
                ' The lookup is read once into a local, so the null test and the TransID access
                ' see the same item.
                Return If(item Is Nothing, Nothing, item.TransID)
            End If
        End Get
    End Property
    Public ReadOnly Property SubsidyTransLineID_TransID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("SubsidyTransLineID_TransID", result) = False Then
                ' With no override the caption comes from key "TransID" with default "Trans ID";
                ' like the other labels, it does not depend on whether a lookup item exists.
                result = ViewModels.XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return result
        End Get
    End Property


End Class
