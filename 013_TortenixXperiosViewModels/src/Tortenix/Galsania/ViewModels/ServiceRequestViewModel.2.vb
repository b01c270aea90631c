' Exposes fields of the resource linked to a service request as read-only, display-ready
' properties for a view. Each field follows one pattern: a raw value read through
' ResourceID_ResourceLK, or a fixed placeholder under Bootstrapper.IsDesignMode, plus a _Label, a
' _Visible flag and, for coded, date and money fields, a _Formatted text. The formatted, label and
' visibility getters first call the user-code hooks UserGetFormattedValue, UserGetLabelDsc and
' UserCodeCheckVisibility with the field's base name. They fall back to built-in text or rules
' only when the hook does not supply an answer. Nothing is cached, so every read recomputes from
' the current lookup object and view mode.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.Core

Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class ServiceRequestViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Turns the stored one-letter disposal reason code into display text, unless the
    ''' formatted-value hook supplies its own text for this field.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfReason_Formatted As String
        Get
            ' Starts empty, so a declined hook followed by an unmatched code yields "".
            Dim value = ""
            ' When the hook returns True, whatever it left in value is returned and the code table
            ' below is skipped. The key is the property's base name, the same key the label and
            ' visibility hooks receive.
            If Not UserGetFormattedValue("ResourceID_DisposedOfReason", value) Then
                ' For example, a code of "T" gives "Stolen" and "U" gives "Held". These texts are
                ' fixed English strings and do not go through GalsaniaLanguage the way the labels
                ' do.
                Select Case ResourceID_DisposedOfReason
                    Case "E" : value = "Exchanged"
                    Case "L" : value = "Lost"
                    Case "S" : value = "Sold"
                    Case "T" : value = "Stolen"
                    Case "U" : value = "Held"
                    Case "W" : value = "Written Off"
                    ' Letters outside the six listed, an empty code and Nothing from a missing
                    ' lookup all end here.
                    Case Else : value = ""
                End Select
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' The caption comes from the label hook first. Otherwise it is looked up by a language key
    ''' that drops the ResourceID_ prefix, with the English caption passed as the default argument.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfReason_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceID_DisposedOfReason", value) Then value = GalsaniaLanguage.GetLanguageString("DisposedOfReason", "Disposed Of Reason")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Decides visibility in tiers: an explicit answer from user code, then a content check in the
    ''' Design view mode, then shown.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfReason_Visible As Boolean
        Get
            ' The hook reports its answer as a CheckVisibilityEnum value keyed by the field's base
            ' name.
            Dim mode = UserCodeCheckVisibility("ResourceID_DisposedOfReason")

            ' Show and Hide from the hook override the built-in rule in every view mode.
            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                ' The built-in rule below applies only when user code expresses no preference.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In the Design view mode the field is shown only when it holds content. In
                    ' any other view mode it is shown regardless of content.
                    If Me.ViewMode = ViewModes.Design Then
                        ' VB string equality treats Nothing as equal to "", so a missing resource
                        ' lookup hides the field here just as an empty code does.
                        If ResourceID_DisposedOfReason = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                ' An enum value not named above hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Flag for the Exchanged ("E") reason option, keyed by the field name plus the option name.
    ''' Unlike the field-level flag, it has no Design view-mode content check, so Notspecified means
    ''' shown.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfReason_Exchanged_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_DisposedOfReason_Exchanged")
            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Exchanged flag, for the "L" (Lost) option.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfReason_Lost_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_DisposedOfReason_Lost")
            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Exchanged flag, for the "S" (Sold) option.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfReason_Sold_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_DisposedOfReason_Sold")
            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Exchanged flag, for the "T" (Stolen) option; the option name follows the
    ''' text, not the letter.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfReason_Stolen_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_DisposedOfReason_Stolen")
            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Exchanged flag, for the "U" (Held) option.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfReason_Held_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_DisposedOfReason_Held")
            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Exchanged flag, for the "W" option. The property name drops the space found
    ''' in "Written Off".
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfReason_WrittenOff_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_DisposedOfReason_WrittenOff")
            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Disposal date of the linked resource, read only. The attribute names its tblResource column.
    ''' </summary>
    <VSEditor("tblResource", "DisposedOfDate")> Public ReadOnly Property ResourceID_DisposedOfDate As Nullable(Of Date)
        Get
            ' A fixed date is returned under Bootstrapper.IsDesignMode, so the formatted text and
            ' visibility can be previewed without data.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The null-conditional yields an empty Nullable when ResourceID_ResourceLK is Nothing,
            ' so callers see HasValue False rather than an exception.
            Return ResourceID_ResourceLK?.DisposedOfDate
        End Get
    End Property
    ''' <summary>
    ''' Gives the hook's text if it supplies one. Otherwise it formats the date as a short
    ''' day-month-year string, or returns "" when there is no date.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfDate_Formatted As String
        Get
            Dim value = ""
            If Not UserGetFormattedValue("ResourceID_DisposedOfDate", value) Then
                ' A missing date gives "" rather than a formatted default date.
                If ResourceID_DisposedOfDate.HasValue Then
                    ' The month abbreviation follows the current UI culture. For example, the
                    ' design placeholder of 1 January 2000 becomes "01-Jan-00" under an English UI
                    ' culture, because the two-digit year drops the century.
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ResourceID_DisposedOfDate)
                End If
            End If
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Same label pattern as the disposal reason, with the "DisposedOfDate" key.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfDate_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceID_DisposedOfDate", value) Then value = GalsaniaLanguage.GetLanguageString("DisposedOfDate", "Disposed Of Date")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Same tiers as the reason's visibility, but for a nullable date content means HasValue rather
    ''' than a non-empty string.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfDate_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_DisposedOfDate")

            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Design Then
                        ' An unset date and a missing lookup both hide the field in the Design
                        ' view mode.
                        If Not ResourceID_DisposedOfDate.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Free-text notes from the linked resource. The attribute records a 255-character limit for
    ''' the column.
    ''' </summary>
    <VSEditor("tblResource", "Notes", MaxLength:=255)> Public ReadOnly Property ResourceID_Notes As String
        Get
            ' The placeholder is non-empty, so the Design view-mode rule below shows the field
            ' whenever Bootstrapper.IsDesignMode is also set.
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            ' Returns Nothing when there is no linked resource.
            Return ResourceID_ResourceLK?.Notes
        End Get
    End Property
    Public ReadOnly Property ResourceID_Notes_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceID_Notes", value) Then value = GalsaniaLanguage.GetLanguageString("Notes", "Notes")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Notes has no _Formatted property, so views show the raw string.
    ''' </summary>
    Public ReadOnly Property ResourceID_Notes_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_Notes")

            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Design Then
                        ' Nothing and "" both count as empty here.
                        If ResourceID_Notes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Resource status as an integer code; its text comes from ResourceID_ResourceStatus_Formatted.
    ''' </summary>
    <VSEditor("tblResource", "ResourceStatus")> Public ReadOnly Property ResourceID_ResourceStatus As Integer
        Get
            ' The placeholder 0 is the code that formats as "Available". The Design view-mode rule
            ' treats it as empty, so with both design flags set the field is hidden.
            If Bootstrapper.IsDesignMode Then Return 0
            ' The null-conditional result is converted to the Integer return type.
            Return ResourceID_ResourceLK?.ResourceStatus
        End Get
    End Property
    ''' <summary>
    ''' Maps the status code to text unless the formatted-value hook answers first.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceStatus_Formatted As String
        Get
            Dim value = ""
            If Not UserGetFormattedValue("ResourceID_ResourceStatus", value) Then
                ' Tracing the table: 2 gives "Disposed" and 4 gives "With Teacher". Code 1 gives
                ' "InRepair" with no space, unlike "With Teacher".
                Select Case ResourceID_ResourceStatus
                    Case 0 : value = "Available"
                    Case 1 : value = "InRepair"
                    Case 2 : value = "Disposed"
                    Case 3 : value = "Assigned"
                    Case 4 : value = "With Teacher"
                    ' Negative codes and codes above 4 give "".
                    Case Else : value = ""
                End Select
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceID_ResourceStatus_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceID_ResourceStatus", value) Then value = GalsaniaLanguage.GetLanguageString("ResourceStatus", "Resource Status")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Same tiers as the other field-level flags, using zero as the empty test.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceStatus_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_ResourceStatus")

            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Design Then
                        ' A resource whose status is code 0 ("Available") is hidden in the Design
                        ' view mode, the same as one with no data, because zero is the only empty
                        ' test.
                        If ResourceID_ResourceStatus = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-status option flag for code 0. Notspecified means shown, with no view-mode check.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceStatus_Available_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_ResourceStatus_Available")
            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Available flag, for code 1.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceStatus_InRepair_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_ResourceStatus_InRepair")
            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Available flag, for code 2.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceStatus_Disposed_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_ResourceStatus_Disposed")
            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Available flag, for code 3.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceStatus_Assigned_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_ResourceStatus_Assigned")
            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Available flag, for code 4. The option name drops the space found in "With
    ''' Teacher".
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceStatus_WithTeacher_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_ResourceStatus_WithTeacher")
            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Original value of the linked resource as a Decimal, from its tblResource column.
    ''' </summary>
    <VSEditor("tblResource", "OriginalValue")> Public ReadOnly Property ResourceID_OriginalValue As Decimal
        Get
            ' The placeholder 1 is non-zero, so the field stays visible in previews under the
            ' Design view mode.
            If Bootstrapper.IsDesignMode Then Return 1
            Return ResourceID_ResourceLK?.OriginalValue
        End Get
    End Property
    ''' <summary>
    ''' Currency text unless the hook supplies its own. Unlike the dates, this has no empty case: a
    ''' value of 0 still formats as a currency amount.
    ''' </summary>
    Public ReadOnly Property ResourceID_OriginalValue_Formatted As String
        Get
            Dim value = ""
            If Not UserGetFormattedValue("ResourceID_OriginalValue", value) Then
                ' The "c" format uses the current culture, not the UI culture used for dates. For
                ' example, 1 becomes "$1.00" under en-US.
                value = String.Format("{0:c}", ResourceID_OriginalValue)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceID_OriginalValue_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceID_OriginalValue", value) Then value = GalsaniaLanguage.GetLanguageString("OriginalValue", "Original Value")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Same tiers as the other field-level flags, with zero as the empty test.
    ''' </summary>
    Public ReadOnly Property ResourceID_OriginalValue_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_OriginalValue")

            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Design Then
                        ' A genuine value of zero is treated as absent and hidden in the Design
                        ' view mode.
                        If ResourceID_OriginalValue = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Supplier name from the linked resource. The attribute records a 100-character limit.
    ''' </summary>
    <VSEditor("tblResource", "Supplier", MaxLength:=100)> Public ReadOnly Property ResourceID_Supplier As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Supplier Value)"
            ' Nothing when there is no linked resource; the visibility check treats that as empty.
            Return ResourceID_ResourceLK?.Supplier
        End Get
    End Property
    Public ReadOnly Property ResourceID_Supplier_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceID_Supplier", value) Then value = GalsaniaLanguage.GetLanguageString("Supplier", "Supplier")
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceID_Supplier_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_Supplier")

            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Design Then
                        ' Hides a Nothing or empty supplier in the Design view mode.
                        If ResourceID_Supplier = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Order number text, with the same 100-character limit and the same placeholder-then-lookup
    ''' order as Supplier.
    ''' </summary>
    <VSEditor("tblResource", "OrderNo", MaxLength:=100)> Public ReadOnly Property ResourceID_OrderNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(OrderNo Value)"
            Return ResourceID_ResourceLK?.OrderNo
        End Get
    End Property
    Public ReadOnly Property ResourceID_OrderNo_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceID_OrderNo", value) Then value = GalsaniaLanguage.GetLanguageString("OrderNo", "Order No")
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceID_OrderNo_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_OrderNo")

            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Design Then
                        ' Same empty test as Supplier: Nothing and "" both hide.
                        If ResourceID_OrderNo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Supplier's invoice number. The attribute records the shortest text limit in this group, 20
    ''' characters.
    ''' </summary>
    <VSEditor("tblResource", "SuppliersInvoiceNo", MaxLength:=20)> Public ReadOnly Property ResourceID_SuppliersInvoiceNo As String
        Get
            ' The placeholder is longer than 20 characters. It is returned directly and does not
            ' pass through the attribute's limit.
            If Bootstrapper.IsDesignMode Then Return "(SuppliersInvoiceNo Value)"
            Return ResourceID_ResourceLK?.SuppliersInvoiceNo
        End Get
    End Property
    Public ReadOnly Property ResourceID_SuppliersInvoiceNo_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceID_SuppliersInvoiceNo", value) Then value = GalsaniaLanguage.GetLanguageString("SuppliersInvoiceNo", "Suppliers Invoice No")
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceID_SuppliersInvoiceNo_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_SuppliersInvoiceNo")

            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Design Then
                        ' Nothing and "" both hide the field in the Design view mode.
                        If ResourceID_SuppliersInvoiceNo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Insured value, following the same Decimal pattern as ResourceID_OriginalValue.
    ''' </summary>
    <VSEditor("tblResource", "InsuranceValue")> Public ReadOnly Property ResourceID_InsuranceValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ResourceID_ResourceLK?.InsuranceValue
        End Get
    End Property
    ''' <summary>
    ''' Follows OriginalValue: the hook first, then currency text even for zero.
    ''' </summary>
    Public ReadOnly Property ResourceID_InsuranceValue_Formatted As String
        Get
            Dim value = ""
            If Not UserGetFormattedValue("ResourceID_InsuranceValue", value) Then
                ' Formatted with the current culture; an insured value of 0 still produces a
                ' currency string.
                value = String.Format("{0:c}", ResourceID_InsuranceValue)
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceID_InsuranceValue_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceID_InsuranceValue", value) Then value = GalsaniaLanguage.GetLanguageString("InsuranceValue", "Insurance Value")
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceID_InsuranceValue_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_InsuranceValue")

            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Design Then
                        ' Zero hides in the Design view mode, the same as
                        ' ResourceID_OriginalValue.
                        If ResourceID_InsuranceValue = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Insurance reference text with a 30-character limit, read from the linked resource.
    ''' </summary>
    <VSEditor("tblResource", "InsuranceRef", MaxLength:=30)> Public ReadOnly Property ResourceID_InsuranceRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(InsuranceRef Value)"
            Return ResourceID_ResourceLK?.InsuranceRef
        End Get
    End Property
    Public ReadOnly Property ResourceID_InsuranceRef_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceID_InsuranceRef", value) Then value = GalsaniaLanguage.GetLanguageString("InsuranceRef", "Insurance Ref")
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceID_InsuranceRef_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_InsuranceRef")

            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Design Then
                        ' Nothing and "" both hide the field in the Design view mode.
                        If ResourceID_InsuranceRef = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Owner text with a 30-character limit. It follows the same placeholder, lookup, label and
    ''' visibility pattern as the other text fields.
    ''' </summary>
    <VSEditor("tblResource", "Owner", MaxLength:=30)> Public ReadOnly Property ResourceID_Owner As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Owner Value)"
            Return ResourceID_ResourceLK?.Owner
        End Get
    End Property
    Public ReadOnly Property ResourceID_Owner_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceID_Owner", value) Then value = GalsaniaLanguage.GetLanguageString("Owner", "Owner")
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceID_Owner_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_Owner")

            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Design Then
                        If ResourceID_Owner = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Variation text with a 30-character limit, following the same pattern as Owner.
    ''' </summary>
    <VSEditor("tblResource", "Variation", MaxLength:=30)> Public ReadOnly Property ResourceID_Variation As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Variation Value)"
            Return ResourceID_ResourceLK?.Variation
        End Get
    End Property
    Public ReadOnly Property ResourceID_Variation_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceID_Variation", value) Then value = GalsaniaLanguage.GetLanguageString("Variation", "Variation")
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceID_Variation_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_Variation")

            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Design Then
                        ' Nothing and "" both hide the field in the Design view mode.
                        If ResourceID_Variation = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Date the resource was last tested. It is nullable, so an untested resource has no value
    ''' rather than a default date.
    ''' </summary>
    <VSEditor("tblResource", "DateLastTested")> Public ReadOnly Property ResourceID_DateLastTested As Nullable(Of Date)
        Get
            ' Uses the same 1 January 2000 placeholder as the disposal date.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ResourceID_ResourceLK?.DateLastTested
        End Get
    End Property
    ''' <summary>
    ''' Uses the same formatting as the disposal date: the hook first, then the UI-culture short
    ''' date, or "" when there is no date.
    ''' </summary>
    Public ReadOnly Property ResourceID_DateLastTested_Formatted As String
        Get
            Dim value = ""
            If Not UserGetFormattedValue("ResourceID_DateLastTested", value) Then
                If ResourceID_DateLastTested.HasValue Then
                    ' The UI culture supplies the month abbreviation; the two-digit year drops the
                    ' century.
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ResourceID_DateLastTested)
                End If
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceID_DateLastTested_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceID_DateLastTested", value) Then value = GalsaniaLanguage.GetLanguageString("DateLastTested", "Date Last Tested")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Same HasValue-based rule as the disposal date's visibility.
    ''' </summary>
    Public ReadOnly Property ResourceID_DateLastTested_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_DateLastTested")

            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Design Then
                        ' An unset test date or a missing lookup hides the field in the Design
                        ' view mode.
                        If Not ResourceID_DateLastTested.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Date of the last stock take, nullable and read from the linked resource like the other
    ''' dates.
    ''' </summary>
    <VSEditor("tblResource", "DateLastStockTake")> Public ReadOnly Property ResourceID_DateLastStockTake As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ResourceID_ResourceLK?.DateLastStockTake
        End Get
    End Property
    Public ReadOnly Property ResourceID_DateLastStockTake_Formatted As String
        Get
            Dim value = ""
            ' A hook answer replaces the date text entirely, including when the date is empty.
            If Not UserGetFormattedValue("ResourceID_DateLastStockTake", value) Then
                If ResourceID_DateLastStockTake.HasValue Then
                    ' An empty Nullable never reaches this line, so "" is returned instead of
                    ' formatted text.
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ResourceID_DateLastStockTake)
                End If
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property ResourceID_DateLastStockTake_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ResourceID_DateLastStockTake", value) Then value = GalsaniaLanguage.GetLanguageString("DateLastStockTake", "Date Last Stock Take")
            Return value
        End Get
    End Property
    ''' <summary>
    ''' Same HasValue-based rule as the other date fields.
    ''' </summary>
    Public ReadOnly Property ResourceID_DateLastStockTake_Visible As Boolean
        Get
            Dim mode = UserCodeCheckVisibility("ResourceID_DateLastStockTake")

            Select Case mode
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModes.Design Then
                        ' An unset stock-take date or a missing lookup hides the field in the
                        ' Design view mode.
                        If Not ResourceID_DateLastStockTake.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
End Class
End Namespace
