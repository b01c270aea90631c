' Exposes read-only display properties for fields taken from the purchase's linked service-type
' and VAT-code lookup records: each value, its formatted text, its caption and whether it is
' shown. Values are read through null-conditional access on the lookup objects, and fixed sample
' values are returned in design mode. Captions, formatting and visibility first ask user-code
' hooks and fall back to the language table or built-in defaults only when the hook does not
' answer. In View mode an empty value hides its field, while other modes show it unless a hook
' hides it. The closing functions load the purchase by PurchaseID only when no ItemModel is held
' yet.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModel

#Region "ServiceType.Area"
    Public ReadOnly Property ServiceType_Area_Visible As Boolean
        Get
            ' The user-code hook decides first: Hide and Show are final, only Notspecified falls
            ' through to the mode rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("ServiceType_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.View
                            ' In View mode an area with no value is hidden so no blank field
                            ' appears; in every other mode the field is shown even when empty.
                            If Not ServiceType_Area.HasValue Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.InvoiceFrom"
    ''' <summary>
    ''' The attribute ties this property to column InvoiceFrom of tblServiceType; the value comes
    ''' from the loaded service-type lookup, not from the purchase itself.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property ServiceType_InvoiceFrom As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Fixed sample date for the designer, so the bound field has something to render
                ' without a loaded lookup.
                Return CDate("01-Jan-2000")
            End If
            ' The null-conditional call yields Nothing when no service-type lookup is loaded,
            ' which the formatter and visibility check below rely on.
            Return ServiceType_ServiceTypeLK?.InvoiceFrom
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' When the hook returns True its text is used as is, even if it is empty, and the
            ' default formatting is skipped.
            If UserGetFormattedValue("ServiceType_InvoiceFrom", FormattedValue) Then
                Return FormattedValue
            End If
            ' A missing date formats as an empty string rather than throwing.
            If ServiceType_InvoiceFrom Is Nothing Then Return FormattedValue
            ' Pattern dd-MMM-yy gives a two-digit day, the month abbreviation in the current UI
            ' culture and a two-digit year, so month names follow the user's language.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ServiceType_InvoiceFrom)
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrom_Label As String
        Get
            Dim DynamicDsc As String = ""
            ' A True result from the hook overrides the language table; otherwise key
            ' "InvoiceFrom" is looked up with "Invoice From" as the fallback text.
            If UserGetLabelDsc("ServiceType_InvoiceFrom", DynamicDsc) = True Then
                Return DynamicDsc
            End If
            Return XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.View
                            ' Same rule as the area field: in View mode a missing invoice date
                            ' hides the field.
                            If Not ServiceType_InvoiceFrom.HasValue Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ServiceType.Archive"
    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim DynamicDsc As String = ""
            If UserGetLabelDsc("ServiceType_Archive", DynamicDsc) = True Then
                Return DynamicDsc
            End If
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both mode branches return True, so the archive caption is shown in every
                    ' mode unless the hook hides it.
                    Select Case ViewMode
                        Case ModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "VATCode.VATCodeDsc"
    ''' <summary>
    ''' Also mapped through the attribute, here with a maximum length of 30 characters for
    ''' VATCodeDsc in tblVATCode.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Placeholder text shown only in the designer.
                Return "(VATCodeDsc Value)"
            End If
            Return VATCode_VATCodeLK?.VATCodeDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim DynamicDsc As String = ""
            If UserGetLabelDsc("VATCode_VATCodeDsc", DynamicDsc) = True Then
                Return DynamicDsc
            End If
            Return XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.View
                            ' VB string equality treats Nothing as equal to "", so both a blank
                            ' description and a missing VAT lookup hide the field in View mode.
                            If VATCode_VATCodeDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property
#End Region

#Region "VATCode.VATRate"
    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time sample rate of 1.
                Return 1
            End If
            ' A missing lookup gives 0D instead of Nothing, so callers always receive a plain
            ' Decimal.
            Return If(VATCode_VATCodeLK?.VATRate, 0D)
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("VATCode_VATRate", FormattedValue) Then
                Return FormattedValue
            End If
            ' Uses the current culture with no fixed number of decimals; a Decimal keeps its
            ' stored scale, so 20.00 formats as "20.00" and 20 as "20".
            Return String.Format("{0}", VATCode_VATRate)
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim DynamicDsc As String = ""
            If UserGetLabelDsc("VATCode_VATRate", DynamicDsc) = True Then
                Return DynamicDsc
            End If
            Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.View
                            ' Zero stands for both a missing lookup and a real 0% rate, so in View
                            ' mode either case hides the rate.
                            If VATCode_VATRate = 0 Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "VATCode.VATCodeRef"
    <VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VATCodeRef Value)"
            End If
            ' Returns Nothing when no VAT-code lookup is loaded; the visibility check below treats
            ' that like an empty reference.
            Return VATCode_VATCodeLK?.VATCodeRef
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeRef_Label As String
        Get
            Dim DynamicDsc As String = ""
            If UserGetLabelDsc("VATCode_VATCodeRef", DynamicDsc) = True Then
                Return DynamicDsc
            End If
            Return XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ModeEnum.View
                            ' As with the description, Nothing and "" both count as empty and hide
                            ' the reference in View mode.
                            If VATCode_VATCodeRef = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "VATCode.Archive"
    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim DynamicDsc As String = ""
            If UserGetLabelDsc("VATCode_Archive", DynamicDsc) = True Then
                Return DynamicDsc
            End If
            ' Shares the "Archive" language key with the service-type archive caption, so both
            ' captions translate the same unless a hook supplies text.
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both mode branches return True, so only the hook can hide this caption.
                    Select Case ViewMode
                        Case ModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Loads the purchase on demand: when ItemModel is already set, a new ServerReplyContext is
    ''' returned without a server call, so repeated calls after the first load cost nothing.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel IsNot Nothing Then
            Return New ServerReplyContext
        End If
        ' Passes a dependants mask of 0 through the override below, which fetches by this model's
        ' PurchaseID.
        Return Await GetItemAsync(0)
    End Function

    ''' <summary>
    ''' Forwards to the overload that takes an ID, supplying PurchaseID so callers only pass the
    ''' mask; PurchaseID must be set before this is called.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(PurchaseID, IncludeDependantsMask)
    End Function

End Class
