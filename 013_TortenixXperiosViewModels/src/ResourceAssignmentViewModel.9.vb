' Exposes fields of the resource record held in ResourceID_ResourceLK as read-only display
' properties, each with a label and a visibility flag, and a formatted text for the money and date
' fields. Value getters return a fixed sample in design mode and Nothing when the lookup object is
' absent; otherwise they return the lookup's field. Label, format and visibility getters first ask
' user code, through UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility, keyed by
' the value property's name. They fall back to built-in rules only when that code declines. Under
' those rules, a field with no value is usually hidden in ModifiedCopy view.
Imports System.Threading
Imports Tortenix.Xperios.Core

Partial Public Class ResourceAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' The visibility key here is a literal string, not a NameOf of a value property, so user code
    ''' must match this exact text. Notspecified shows the field with no view-mode or emptiness
    ''' test.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceStatus_Assigned_Visible() As Boolean
        Get
            ' Hide gives False, and Show or Notspecified gives True. Any other enum value reaches
            ' Case Else and hides the field.
            Select Case UserCodeCheckVisibility("ResourceID_ResourceStatus_Assigned")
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
    ''' Follows the same rule as the Assigned flag above, under its own literal key. No value is
    ''' read, so an empty field cannot hide it.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceStatus_WithTeacher_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceStatus_WithTeacher")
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
    ''' The amount comes straight from the lookup record. The attribute names the table and column,
    ''' and the property has no setter, so the view cannot write the amount back through it.
    ''' </summary>
    <VSEditor("tblResource", "OriginalValue")>
    Public ReadOnly Property ResourceID_OriginalValue As Decimal
        Get
            ' Design mode returns a sample amount before the lookup is touched, so a designer can
            ' render the field without any loaded record.
            If IsDesignMode Then Return 1
            ' Returning Nothing from a Decimal property yields 0 in VB. A missing lookup therefore
            ' looks the same as a real zero amount to the formatter and the visibility rule.
            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.OriginalValue
        End Get
    End Property
    ''' <summary>
    ''' Lets user code override the display text; otherwise formats the amount as currency.
    ''' </summary>
    Public ReadOnly Property ResourceID_OriginalValue_Formatted As String
        Get
            Dim ReturnValue As String = ""
            ' The key passed to user code is the value property's own name. Renaming that property
            ' changes the key user code must answer to.
            If Not UserGetFormattedValue(NameOf(ResourceID_OriginalValue), ReturnValue) Then
                ' Without a provider, String.Format uses the thread's current culture, not the UI
                ' culture used for the dates below. For example, 1234.5 becomes "$1,234.50" under
                ' en-US, and a missing lookup shows the culture's zero amount.
                Return String.Format("{0:c}", ResourceID_OriginalValue)
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' User code may supply the caption. If it declines, the language table is searched under
    ''' "OriginalValue", with "Original Value" as the fallback text.
    ''' </summary>
    Public ReadOnly Property ResourceID_OriginalValue_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_OriginalValue), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("OriginalValue", "Original Value")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show from user code are final. For Notspecified, the field shows unless the view is
    ''' a ModifiedCopy and the amount is zero.
    ''' </summary>
    Public ReadOnly Property ResourceID_OriginalValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID_OriginalValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This test sits only inside the Notspecified branch, so user code can still
                    ' force Show on an empty amount in a ModifiedCopy.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ModifiedCopy Then
                        ' For example, in ModifiedCopy view an amount of 0, or a missing lookup,
                        ' gives False, while 12.50 gives True. In every other view mode the result
                        ' is True.
                        If ResourceID_OriginalValue = 0 Then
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
    ''' The attribute's MaxLength is 100 for this text. In design mode a bracketed placeholder
    ''' string is returned instead.
    ''' </summary>
    <VSEditor("tblResource", "Supplier", MaxLength:=100)>
    Public ReadOnly Property ResourceID_Supplier As String
        Get
            If IsDesignMode Then Return "(Supplier Value)"
            ' A missing lookup returns a Nothing string, not an empty one. Callers that
            ' concatenate or measure it must allow for that.
            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.Supplier
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from user code, or else from the language string keyed "Supplier".
    ''' </summary>
    Public ReadOnly Property ResourceID_Supplier_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_Supplier), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("Supplier", "Supplier")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same three-way rule as the amount above, with emptiness judged on the supplier
    ''' text.
    ''' </summary>
    Public ReadOnly Property ResourceID_Supplier_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID_Supplier))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ModifiedCopy Then
                        ' VB's string = treats Nothing as equal to "". This test therefore hides
                        ' the field in ModifiedCopy both for a blank supplier and for a missing
                        ' lookup.
                        If ResourceID_Supplier = "" Then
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
    ''' Order number text, with MaxLength 100 in the attribute and the same placeholder and Nothing
    ''' rules as the supplier.
    ''' </summary>
    <VSEditor("tblResource", "OrderNo", MaxLength:=100)>
    Public ReadOnly Property ResourceID_OrderNo As String
        Get
            If IsDesignMode Then Return "(OrderNo Value)"
            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.OrderNo
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to the language key "OrderNo", shown as "Order No" when the table has
    ''' no entry.
    ''' </summary>
    Public ReadOnly Property ResourceID_OrderNo_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_OrderNo), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("OrderNo", "Order No")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ModifiedCopy view when the order number is blank or Nothing; otherwise shown
    ''' unless user code says Hide.
    ''' </summary>
    Public ReadOnly Property ResourceID_OrderNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID_OrderNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ModifiedCopy Then
                        If ResourceID_OrderNo = "" Then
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
    ''' Invoice number text, with the attribute's MaxLength at 20, shorter than the supplier and
    ''' order fields.
    ''' </summary>
    <VSEditor("tblResource", "SuppliersInvoiceNo", MaxLength:=20)>
    Public ReadOnly Property ResourceID_SuppliersInvoiceNo As String
        Get
            If IsDesignMode Then Return "(SuppliersInvoiceNo Value)"
            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.SuppliersInvoiceNo
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to the language key "SuppliersInvoiceNo", with English text
    ''' "Suppliers Invoice No".
    ''' </summary>
    Public ReadOnly Property ResourceID_SuppliersInvoiceNo_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_SuppliersInvoiceNo), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("SuppliersInvoiceNo", "Suppliers Invoice No")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' The emptiness test relies on VB string equality, so Nothing from a missing lookup counts as
    ''' blank here too.
    ''' </summary>
    Public ReadOnly Property ResourceID_SuppliersInvoiceNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID_SuppliersInvoiceNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ModifiedCopy Then
                        If ResourceID_SuppliersInvoiceNo = "" Then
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
    ''' Insured amount, read and defaulted like the original value. A missing lookup becomes 0
    ''' through VB's conversion of Nothing to a Decimal.
    ''' </summary>
    <VSEditor("tblResource", "InsuranceValue")>
    Public ReadOnly Property ResourceID_InsuranceValue As Decimal
        Get
            If IsDesignMode Then Return 1
            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.InsuranceValue
        End Get
    End Property
    ''' <summary>
    ''' User code may supply the text. Otherwise the amount uses currency format in the current
    ''' culture, so 0 from a missing lookup still prints as a currency zero, not a blank.
    ''' </summary>
    Public ReadOnly Property ResourceID_InsuranceValue_Formatted As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue(NameOf(ResourceID_InsuranceValue), ReturnValue) Then
                Return String.Format("{0:c}", ResourceID_InsuranceValue)
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to the language key "InsuranceValue", shown as "Insurance Value".
    ''' </summary>
    Public ReadOnly Property ResourceID_InsuranceValue_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_InsuranceValue), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("InsuranceValue", "Insurance Value")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' In ModifiedCopy view a zero amount hides the field. Because a missing lookup also reads as
    ''' 0, it hides the field too.
    ''' </summary>
    Public ReadOnly Property ResourceID_InsuranceValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID_InsuranceValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ModifiedCopy Then
                        If ResourceID_InsuranceValue = 0 Then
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
    ''' Insurance reference text, with MaxLength 30. In design mode the bracketed placeholder is
    ''' returned.
    ''' </summary>
    <VSEditor("tblResource", "InsuranceRef", MaxLength:=30)>
    Public ReadOnly Property ResourceID_InsuranceRef As String
        Get
            If IsDesignMode Then Return "(InsuranceRef Value)"
            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.InsuranceRef
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to the language key "InsuranceRef".
    ''' </summary>
    Public ReadOnly Property ResourceID_InsuranceRef_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_InsuranceRef), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("InsuranceRef", "Insurance Ref")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shown unless user code hides it, or the view is a ModifiedCopy and the reference is blank or
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property ResourceID_InsuranceRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID_InsuranceRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ModifiedCopy Then
                        If ResourceID_InsuranceRef = "" Then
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
    ''' Owner text from the lookup, with MaxLength 30. A missing lookup yields Nothing.
    ''' </summary>
    <VSEditor("tblResource", "Owner", MaxLength:=30)>
    Public ReadOnly Property ResourceID_Owner As String
        Get
            If IsDesignMode Then Return "(Owner Value)"
            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.Owner
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to the language key "Owner", with "Owner" as the default text.
    ''' </summary>
    Public ReadOnly Property ResourceID_Owner_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_Owner), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("Owner", "Owner")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other text fields: blank or Nothing in ModifiedCopy view hides the field.
    ''' </summary>
    Public ReadOnly Property ResourceID_Owner_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID_Owner))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ModifiedCopy Then
                        If ResourceID_Owner = "" Then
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
    ''' Variation text, with MaxLength 30, placeholder in design mode and Nothing without a lookup.
    ''' </summary>
    <VSEditor("tblResource", "Variation", MaxLength:=30)>
    Public ReadOnly Property ResourceID_Variation As String
        Get
            If IsDesignMode Then Return "(Variation Value)"
            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.Variation
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to the language key "Variation".
    ''' </summary>
    Public ReadOnly Property ResourceID_Variation_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_Variation), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("Variation", "Variation")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ModifiedCopy view only when the variation text compares equal to "", which
    ''' includes Nothing.
    ''' </summary>
    Public ReadOnly Property ResourceID_Variation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID_Variation))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ModifiedCopy Then
                        If ResourceID_Variation = "" Then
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
    ''' A nullable date, so a missing lookup yields a date with no value rather than a default date.
    ''' The formatter and visibility rule test that with HasValue.
    ''' </summary>
    <VSEditor("tblResource", "DateLastTested")>
    Public ReadOnly Property ResourceID_DateLastTested As Date?
        Get
            ' The design-mode sample is built with CDate from a text literal, so it is parsed
            ' under the current culture's rules.
            If IsDesignMode Then Return CDate("01-Jan-2000")
            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.DateLastTested
        End Get
    End Property
    ''' <summary>
    ''' Three outcomes are possible. User code's text wins; otherwise a present date is formatted;
    ''' otherwise the result is the empty initial text.
    ''' </summary>
    Public ReadOnly Property ResourceID_DateLastTested_Formatted As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue(NameOf(ResourceID_DateLastTested), ReturnValue) Then
                If ResourceID_DateLastTested.HasValue = True Then
                    ' The pattern gives a two-digit day, the month's abbreviated name in the UI
                    ' culture's language and a two-digit year. The UI culture is passed
                    ' explicitly, so month names follow the user's display language.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ResourceID_DateLastTested)
                End If
            Else
                Return ReturnValue
            End If
            ' This line is reached only when user code declined and the date has no value.
            ' ReturnValue still holds its empty initial text, so the cell shows blank instead of a
            ' formatted default date.
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to the language key "DateLastTested", shown as "Date Last Tested".
    ''' </summary>
    Public ReadOnly Property ResourceID_DateLastTested_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_DateLastTested), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("DateLastTested", "Date Last Tested")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same three-way rule as the text fields, with emptiness read from the nullable
    ''' date.
    ''' </summary>
    Public ReadOnly Property ResourceID_DateLastTested_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID_DateLastTested))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ModifiedCopy Then
                        ' HasValue is False both when the record has no test date and when the
                        ' lookup is missing. Either case hides the field in ModifiedCopy view.
                        If ResourceID_DateLastTested.HasValue = False Then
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
    ''' Stock-take date, nullable like the test date, with the same design-mode sample and Nothing
    ''' result when no lookup is loaded.
    ''' </summary>
    <VSEditor("tblResource", "DateLastStockTake")>
    Public ReadOnly Property ResourceID_DateLastStockTake As Date?
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")

            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.DateLastStockTake
        End Get
    End Property
    ''' <summary>
    ''' User text first, then the dd-MMM-yy pattern in the UI culture for a present date, else the
    ''' empty initial text.
    ''' </summary>
    Public ReadOnly Property ResourceID_DateLastStockTake_Formatted As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue(NameOf(ResourceID_DateLastStockTake), ReturnValue) Then
                If ResourceID_DateLastStockTake.HasValue = True Then
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ResourceID_DateLastStockTake)
                End If
            Else
                ' The text supplied by user code is returned unchanged, even when the date itself
                ' has no value.
                Return ReturnValue
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to the language key "DateLastStockTake", shown as "Date Last Stock
    ''' Take".
    ''' </summary>
    Public ReadOnly Property ResourceID_DateLastStockTake_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_DateLastStockTake), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("DateLastStockTake", "Date Last Stock Take")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' In ModifiedCopy view a stock-take date without a value hides the field; other views show it
    ''' when user code gives no answer.
    ''' </summary>
    Public ReadOnly Property ResourceID_DateLastStockTake_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID_DateLastStockTake))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ModifiedCopy Then
                        If ResourceID_DateLastStockTake.HasValue = False Then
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
    ''' This Guid is not nullable. Returning Nothing therefore yields the Guid default, and a
    ''' missing lookup cannot be told apart by HasValue.
    ''' </summary>
    <VSEditor("tblResource", "ResourceGroup")>
    Public ReadOnly Property ResourceID_ResourceGroup As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.ResourceGroup
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to the language key "ResourceGroup", shown as "Resource Group".
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceGroup_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_ResourceGroup), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Notspecified returns True in every view mode here. Unlike its neighbours, this field has no
    ''' emptiness test that hides it in a ModifiedCopy.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID_ResourceGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ModifiedCopy Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid, so a missing lookup yields no value and the visibility rule can detect it
    ''' through HasValue.
    ''' </summary>
    <VSEditor("tblResource", "ResourceType")>
    Public ReadOnly Property ResourceID_ResourceType As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.ResourceType
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to the language key "ResourceType", shown as "Resource Type".
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceType_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_ResourceType), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' In ModifiedCopy view the field is hidden when the type is unset or the lookup is absent,
    ''' since both give HasValue False.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID_ResourceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ModifiedCopy Then
                        If ResourceID_ResourceType.HasValue = False Then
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
    ''' Nullable location Guid, read and defaulted like the resource type.
    ''' </summary>
    <VSEditor("tblResource", "ResourceLocation")>
    Public ReadOnly Property ResourceID_ResourceLocation As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.ResourceLocation
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to the language key "ResourceLocation", shown as "Resource Location".
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceLocation_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_ResourceLocation), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("ResourceLocation", "Resource Location")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' A location without a value hides the field in ModifiedCopy view; Show or Hide from user code
    ''' still overrides this.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceLocation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID_ResourceLocation))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ModifiedCopy Then
                        If ResourceID_ResourceLocation.HasValue = False Then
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
    ''' Section text within the location, with MaxLength 30. A missing lookup yields Nothing.
    ''' </summary>
    <VSEditor("tblResource", "LocationSection", MaxLength:=30)>
    Public ReadOnly Property ResourceID_LocationSection As String
        Get
            If IsDesignMode Then Return "(LocationSection Value)"
            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.LocationSection
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to the language key "LocationSection", shown as "Location Section".
    ''' </summary>
    Public ReadOnly Property ResourceID_LocationSection_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_LocationSection), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("LocationSection", "Location Section")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' A section that is blank, or Nothing through VB string equality, hides the field in
    ''' ModifiedCopy view.
    ''' </summary>
    Public ReadOnly Property ResourceID_LocationSection_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID_LocationSection))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ModifiedCopy Then
                        If ResourceID_LocationSection = "" Then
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
    ''' Nullable Guid for the teacher reference. In design mode a parsed constant stands in, and
    ''' without a lookup there is no value.
    ''' </summary>
    <VSEditor("tblResource", "TeacherID")>
    Public ReadOnly Property ResourceID_TeacherID As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.TeacherID
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to the language key "TeacherID", shown as "Teacher ID".
    ''' </summary>
    Public ReadOnly Property ResourceID_TeacherID_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_TeacherID), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' In ModifiedCopy view a teacher reference without a value hides the field.
    ''' </summary>
    Public ReadOnly Property ResourceID_TeacherID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID_TeacherID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ModifiedCopy Then
                        If ResourceID_TeacherID.HasValue = False Then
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
    ''' Nullable Guid for the school reference, with the same design-mode and missing-lookup
    ''' handling as the teacher reference.
    ''' </summary>
    <VSEditor("tblResource", "SchoolID")>
    Public ReadOnly Property ResourceID_SchoolID As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.SchoolID
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to the language key "SchoolID", shown as "School ID".
    ''' </summary>
    Public ReadOnly Property ResourceID_SchoolID_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_SchoolID), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ModifiedCopy view when the school reference has no value; otherwise shown unless
    ''' user code hides it.
    ''' </summary>
    Public ReadOnly Property ResourceID_SchoolID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID_SchoolID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ModifiedCopy Then
                        If ResourceID_SchoolID.HasValue = False Then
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
    ''' Integer count. Nothing converts to 0, so a missing lookup reads as a quantity of zero.
    ''' </summary>
    <VSEditor("tblResource", "Quantity")>
    Public ReadOnly Property ResourceID_Quantity As Integer
        Get
            If IsDesignMode Then Return 1
            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.Quantity
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to the language key "Quantity".
    ''' </summary>
    Public ReadOnly Property ResourceID_Quantity_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_Quantity), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' In ModifiedCopy view a quantity of 0 hides the field and 3 shows it. Every other view shows
    ''' it when user code gives no answer.
    ''' </summary>
    Public ReadOnly Property ResourceID_Quantity_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID_Quantity))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ModifiedCopy Then
                        If ResourceID_Quantity = 0 Then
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
    ''' Integer count from the lookup's QuantityOut field. A missing lookup reads as 0 through VB's
    ''' conversion of Nothing.
    ''' </summary>
    <VSEditor("tblResource", "QuantityOut")>
    Public ReadOnly Property ResourceID_QuantityOut As Integer
        Get
            If IsDesignMode Then Return 1
            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.QuantityOut
        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to the language key "QuantityOut", shown as "Quantity Out".
    ''' </summary>
    Public ReadOnly Property ResourceID_QuantityOut_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_QuantityOut), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("QuantityOut", "Quantity Out")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

    Public ReadOnly Property ResourceID_QuantityOut_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ResourceID_QuantityOut))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ModifiedCopy Then
                        ' A zero count, including the 0 from a missing lookup, hides the field in
                        ' ModifiedCopy view.
                        If ResourceID_QuantityOut = 0 Then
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
    ''' Accessories text, with the largest MaxLength in this file at 256. It uses the placeholder
    ''' and Nothing rules of the other text fields.
    ''' </summary>
    <VSEditor("tblResource", "Accessories", MaxLength:=256)>
    Public ReadOnly Property ResourceID_Accessories As String
        Get
            If IsDesignMode Then Return "(Accessories Value)"
            If ResourceID_ResourceLK Is Nothing Then Return Nothing
            Return ResourceID_ResourceLK.Accessories
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from user code first, then from the language key "Accessories" with
    ''' "Accessories" as the fallback.
    ''' </summary>
    Public ReadOnly Property ResourceID_Accessories_Label() As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc(NameOf(ResourceID_Accessories), ReturnValue) Then
                Return XperiosLanguage.GetLanguageString("Accessories", "Accessories")
            Else
                Return ReturnValue
            End If
        End Get
    End Property

End Class
