' Exposes the fields of the service type record linked to a purchase as read-only properties for
' binding. Each field gets a value getter and a caption getter, and most also get a visibility
' getter; some get a formatted-text getter as well. Value getters read through
' ServiceType_ServiceTypeLK and fall back to False, zero or Nothing when no record is linked. In
' design mode they return fixed sample values without touching that link. Captions, formatted text
' and visibility first ask the UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility
' hooks, keyed by the "ServiceType_" field name, and use built-in rules only when the hook gives
' no answer.
Option Explicit On
Imports System.ComponentModel
Imports Microsoft.SqlServer.Management.SqlParser.Parser
Imports Tortenix.Xperios.Client.Platform
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.RealTimeSynch
Imports Tortenix.Xperios.DataCaches
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Enterprise
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModel

#Region "tblServiceType Properties "

    ''' <summary>
    ''' Visibility of the Individual option of the booking type choice. Unlike the field-level
    ''' visibility getters, it has no view-mode rule: Show and Notspecified both give True, and only
    ''' Hide gives False.
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Individual_Visible As Boolean
        Get
            ' The key is the field name plus the option suffix, so the hook can hide one option of
            ' a choice while leaving its siblings visible.
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Reached only when the hook returns a value outside the three listed cases, and such
            ' a value hides the option instead of showing it.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Individual option, keyed on "ServiceType_BookingType_Groups".
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_Groups_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_Groups")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other two booking type options, keyed on "ServiceType_BookingType_List".
    ''' </summary>
    Public ReadOnly Property ServiceType_BookingType_List_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_BookingType_List")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The attribute ties the property to the DelegateType1 column of tblServiceType with a
    ''' 50-character limit for the editor. The property itself only reads and offers no setter.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)> _
    Public ReadOnly Property ServiceType_DelegateType1 As String
        Get
            ' Design mode returns a sample caption so a form designer shows text without reading
            ' the linked record.
            If Bootstrapper.IsDesignMode() = True Then
                Return "(DelegateType1 Value)"
            Else
                ' The linked record is read once into a local, so the null check and the field
                ' read work on the same object.
                Dim obj = Me.[ServiceType_ServiceTypeLK]
                ' With no linked service type the result is Nothing, which the visibility getter
                ' below treats the same as an empty string.
                If obj Is Nothing Then Return Nothing
                Return obj.DelegateType1
            End If
        End Get
    End Property
    ''' <summary>
    ''' When UserGetLabelDsc returns True, whatever lab then holds is used as the caption. When it
    ''' returns False, the language lookup is asked with the bare column name and an English
    ''' caption, so a missing override still yields readable text.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Label As String
        Get
            ' Starts empty so a hook that answers True without filling lab yields an empty caption
            ' rather than Nothing.
            Dim lab As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType1", lab) = False Then
                lab = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' Three-level rule: an explicit Hide or Show from the hook wins. With no hook answer, the
    ''' field is hidden in Editing mode when it has no value and shown in every other view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: in Editing with DelegateType1 Nothing the result is False; the same
                    ' record in any other mode gives True.
                    Select Case Me.ViewMode
                        Case Datamode.Editing
                            ' VB string comparison treats Nothing as equal to "", so both a null
                            ' and an empty value hide the field, as does a purchase with no linked
                            ' service type.
                            If ServiceType_DelegateType1 = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as DelegateType1, reading DelegateType2 from the linked record with a
    ''' 50-character editor limit.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)> _
    Public ReadOnly Property ServiceType_DelegateType2 As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "(DelegateType2 Value)"
            Else
                Dim obj = Me.[ServiceType_ServiceTypeLK]
                If obj Is Nothing Then Return Nothing
                Return obj.DelegateType2
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then the language lookup with "DelegateType2" and its English caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Label As String
        Get
            Dim lab As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType2", lab) = False Then
                lab = XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' Hidden while editing when DelegateType2 is Nothing or empty, otherwise decided by the hook
    ''' or shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Datamode.Editing
                            If ServiceType_DelegateType2 = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as DelegateType1, reading DelegateType3 with a 50-character editor limit.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)> _
    Public ReadOnly Property ServiceType_DelegateType3 As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "(DelegateType3 Value)"
            Else
                Dim obj = Me.[ServiceType_ServiceTypeLK]
                If obj Is Nothing Then Return Nothing
                Return obj.DelegateType3
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then the language lookup with "DelegateType3" and its English caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Label As String
        Get
            Dim lab As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType3", lab) = False Then
                lab = XperiosLanguage.GetLanguageString("DelegateType3", "Delegate Type 3")
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' Hidden while editing when DelegateType3 is Nothing or empty, otherwise decided by the hook
    ''' or shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Datamode.Editing
                            If ServiceType_DelegateType3 = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as DelegateType1, reading DelegateType4 with a 50-character editor limit.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)> _
    Public ReadOnly Property ServiceType_DelegateType4 As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "(DelegateType4 Value)"
            Else
                Dim obj = Me.[ServiceType_ServiceTypeLK]
                If obj Is Nothing Then Return Nothing
                Return obj.DelegateType4
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then the language lookup with "DelegateType4" and its English caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Label As String
        Get
            Dim lab As String = ""
            If UserGetLabelDsc("ServiceType_DelegateType4", lab) = False Then
                lab = XperiosLanguage.GetLanguageString("DelegateType4", "Delegate Type 4")
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' Hidden while editing when DelegateType4 is Nothing or empty, otherwise decided by the hook
    ''' or shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Datamode.Editing
                            If ServiceType_DelegateType4 = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields return False both in design mode and when no record is linked, so an unlinked
    ''' purchase reads as not shown in the catalog.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowInCatalog")> _
    Public ReadOnly Property ServiceType_ShowInCatalog As Boolean
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return False
            Else
                Dim obj = Me.[ServiceType_ServiceTypeLK]
                If obj Is Nothing Then Return False
                Return obj.ShowInCatalog
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then the language lookup with "ShowInCatalog" and its English caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Label As String
        Get
            Dim lab As String = ""
            If UserGetLabelDsc("ServiceType_ShowInCatalog", lab) = False Then
                lab = XperiosLanguage.GetLanguageString("ShowInCatalog", "Show In Catalog")
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' The inner Select on ViewMode holds only Case Else, so with no hook answer this field is
    ''' visible in every mode. A Boolean has no empty state for the editing rule to test.
    ''' </summary>
    Public ReadOnly Property ServiceType_ShowInCatalog_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ShowInCatalog")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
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
    ''' Nullable Guid field. It is Nothing when no record is linked, while design mode returns a
    ''' fixed parsed Guid so bound controls get a value.
    ''' </summary>
    <VSEditor("tblServiceType", "NoteOfInterestArea")> _
    Public ReadOnly Property ServiceType_NoteOfInterestArea As Guid?
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim obj = Me.[ServiceType_ServiceTypeLK]
                If obj Is Nothing Then Return Nothing
                Return obj.NoteOfInterestArea
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then the language lookup with "NoteOfInterestArea" and its English caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Label As String
        Get
            Dim lab As String = ""
            If UserGetLabelDsc("ServiceType_NoteOfInterestArea", lab) = False Then
                lab = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' For Guid? fields the editing rule tests for Nothing instead of an empty string.
    ''' </summary>
    Public ReadOnly Property ServiceType_NoteOfInterestArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_NoteOfInterestArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Datamode.Editing
                            ' Example: in Editing mode, no linked record or an unset area both
                            ' give False, and any Guid gives True.
                            If ServiceType_NoteOfInterestArea Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read from the linked record, False when none is linked and in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestAdditionalContactsIfAdult")> _
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return False
            Else
                Dim obj = Me.[ServiceType_ServiceTypeLK]
                If obj Is Nothing Then Return False
                Return obj.RequestAdditionalContactsIfAdult
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then the language lookup with the bare column name and its English caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Label As String
        Get
            Dim lab As String = ""
            If UserGetLabelDsc("ServiceType_RequestAdditionalContactsIfAdult", lab) = False Then
                lab = XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult", "Request Additional Contacts If Adult")
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' Always visible unless the hook returns Hide or an unlisted value, because the ViewMode
    ''' Select has only Case Else.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestAdditionalContactsIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestAdditionalContactsIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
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
    ''' One-character code column. Design mode returns "N", so the formatted getter shows "None" in
    ''' the designer.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountType", MaxLength:=1)> _
    Public ReadOnly Property ServiceType_MultiActivityDiscountType As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "N"
            Else
                Dim obj = Me.[ServiceType_ServiceTypeLK]
                If obj Is Nothing Then Return Nothing
                Return obj.MultiActivityDiscountType
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the code into a display word when the UserGetFormattedValue hook returns False. "N"
    ''' gives "None", "P" gives "Percentage", "V" gives "Value", and any other code gives an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Formatted As String
        Get
            Dim lab As String = ""
            ' A hook that returns True skips the mapping entirely, so its text is returned even
            ' for codes the mapping does not know.
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountType", lab) = False Then
                ' A missing code, including one from an unlinked record, returns "" before the
                ' mapping is reached.
                If Me.ServiceType_MultiActivityDiscountType Is Nothing Then Return ""
                Select Case Me.ServiceType_MultiActivityDiscountType
                    Case "N"
                        lab = "None"
                    Case "P"
                        lab = "Percentage"
                    Case "V"
                        lab = "Value"
                    ' Unknown codes show as empty text rather than echoing the raw letter.
                    Case Else
                        lab = ""
                End Select
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then the language lookup with "MultiActivityDiscountType" and its English
    ''' caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Label As String
        Get
            Dim lab As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountType", lab) = False Then
                lab = XperiosLanguage.GetLanguageString("MultiActivityDiscountType", "Multi Activity Discount Type")
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' Hidden while editing when the code is Nothing or empty, like the other string fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Datamode.Editing
                            If ServiceType_MultiActivityDiscountType = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the "N" code, with no view-mode rule. It is shown unless the hook
    ''' returns Hide or an unlisted value.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility for the "P" code, keyed on the field name plus "_Percentage".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility for the "V" code, keyed on the field name plus "_Value".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Single-valued column. Design mode returns 1, so the formatted text and the editing-mode
    ''' visibility both have a non-zero sample.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountValue")> _
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return 1
            Else
                Dim obj = Me.[ServiceType_ServiceTypeLK]
                ' Returning Nothing from a Single property yields 0 in VB, so an unlinked record
                ' reads as a zero value. The visibility rule then hides it while editing.
                If obj Is Nothing Then Return Nothing
                Return obj.MultiActivityDiscountValue
            End If
        End Get
    End Property
    ''' <summary>
    ''' Without a hook answer, the number is written with String.Format under the current culture,
    ''' so 2.5 shows as "2.5" or "2,5" depending on the decimal separator. No fixed number of
    ''' decimals or percent sign is added, even when the type code is "P".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Formatted As String
        Get
            Dim lab As String = ""
            If UserGetFormattedValue("ServiceType_MultiActivityDiscountValue", lab) = False Then
                lab = String.Format("{0}", ServiceType_MultiActivityDiscountValue)
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then the language lookup with "MultiActivityDiscountValue" and its English
    ''' caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Label As String
        Get
            Dim lab As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountValue", lab) = False Then
                lab = XperiosLanguage.GetLanguageString("MultiActivityDiscountValue", "Multi Activity Discount Value")
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' Example: in Editing mode, a stored value of 0 or an unlinked record gives False, and 0.5
    ''' gives True; other modes give True.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Datamode.Editing
                            If ServiceType_MultiActivityDiscountValue = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same shape as MultiActivityDiscountValue: a Single read from the linked record, and 1 in
    ''' design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityAdultDiscount")> _
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount As Single
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return 1
            Else
                Dim obj = Me.[ServiceType_ServiceTypeLK]
                ' Nothing converts to 0 for a Single, so no linked record reads as a zero adult
                ' discount.
                If obj Is Nothing Then Return Nothing
                Return obj.MultiActivityAdultDiscount
            End If
        End Get
    End Property
    ''' <summary>
    ''' Plain culture-formatted number unless the hook supplies text, for example 10 shows as "10".
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Formatted As String
        Get
            Dim lab As String = ""
            If UserGetFormattedValue("ServiceType_MultiActivityAdultDiscount", lab) = False Then
                lab = String.Format("{0}", ServiceType_MultiActivityAdultDiscount)
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then the language lookup with "MultiActivityAdultDiscount" and its English
    ''' caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Label As String
        Get
            Dim lab As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityAdultDiscount", lab) = False Then
                lab = XperiosLanguage.GetLanguageString("MultiActivityAdultDiscount", "Multi Activity Adult Discount")
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' A zero adult discount is hidden while editing; any non-zero value, or any mode other than
    ''' Editing, shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityAdultDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityAdultDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Datamode.Editing
                            If ServiceType_MultiActivityAdultDiscount = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Integer column read from the linked record. Design mode returns 1, and Nothing from an
    ''' unlinked record becomes 0.
    ''' </summary>
    <VSEditor("tblServiceType", "MultiActivityDiscountMaxNo")> _
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo As Integer
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return 1
            Else
                Dim obj = Me.[ServiceType_ServiceTypeLK]
                If obj Is Nothing Then Return Nothing
                Return obj.MultiActivityDiscountMaxNo
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then the language lookup with "MultiActivityDiscountMaxNo" and its English
    ''' caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Label As String
        Get
            Dim lab As String = ""
            If UserGetLabelDsc("ServiceType_MultiActivityDiscountMaxNo", lab) = False Then
                lab = XperiosLanguage.GetLanguageString("MultiActivityDiscountMaxNo", "Multi Activity Discount Max No")
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' In Editing mode a stored 0 and an unlinked record look the same here and both hide the
    ''' field; 3 would show it.
    ''' </summary>
    Public ReadOnly Property ServiceType_MultiActivityDiscountMaxNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_MultiActivityDiscountMaxNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Datamode.Editing
                            If ServiceType_MultiActivityDiscountMaxNo = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read from the linked record, False when none is linked and in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalEmail")> _
    Public ReadOnly Property ServiceType_SendWithdrawalEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return False
            Else
                Dim obj = Me.[ServiceType_ServiceTypeLK]
                If obj Is Nothing Then Return False
                Return obj.SendWithdrawalEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then the language lookup with "SendWithdrawalEmail" and its English caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Label As String
        Get
            Dim lab As String = ""
            If UserGetLabelDsc("ServiceType_SendWithdrawalEmail", lab) = False Then
                lab = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' Always visible unless the hook returns Hide or an unlisted value; the ViewMode Select has
    ''' only Case Else.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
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
    ''' Boolean flag read from the linked record, False when none is linked and in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "SendTransferEmail")> _
    Public ReadOnly Property ServiceType_SendTransferEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return False
            Else
                Dim obj = Me.[ServiceType_ServiceTypeLK]
                If obj Is Nothing Then Return False
                Return obj.SendTransferEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then the language lookup with "SendTransferEmail" and its English caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Label As String
        Get
            Dim lab As String = ""
            If UserGetLabelDsc("ServiceType_SendTransferEmail", lab) = False Then
                lab = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' Always visible unless the hook returns Hide or an unlisted value.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendTransferEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendTransferEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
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
    ''' Boolean flag read from the linked record, False when none is linked and in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNextLessonEmail")> _
    Public ReadOnly Property ServiceType_SendNextLessonEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return False
            Else
                Dim obj = Me.[ServiceType_ServiceTypeLK]
                If obj Is Nothing Then Return False
                Return obj.SendNextLessonEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then the language lookup with "SendNextLessonEmail" and its English caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Label As String
        Get
            Dim lab As String = ""
            If UserGetLabelDsc("ServiceType_SendNextLessonEmail", lab) = False Then
                lab = XperiosLanguage.GetLanguageString("SendNextLessonEmail", "Send Next Lesson Email")
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' Always visible unless the hook returns Hide or an unlisted value.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNextLessonEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNextLessonEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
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
    ''' Boolean flag read from the linked record, False when none is linked and in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")> _
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return False
            Else
                Dim obj = Me.[ServiceType_ServiceTypeLK]
                If obj Is Nothing Then Return False
                Return obj.SendWithdrawalAndTransferToTeacherEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then the language lookup with the bare column name and its English caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim lab As String = ""
            If UserGetLabelDsc("ServiceType_SendWithdrawalAndTransferToTeacherEmail", lab) = False Then
                lab = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' Always visible unless the hook returns Hide or an unlisted value.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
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
    ''' Boolean flag read from the linked record, False when none is linked and in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "SendResourceAssignedEmail")> _
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return False
            Else
                Dim obj = Me.[ServiceType_ServiceTypeLK]
                If obj Is Nothing Then Return False
                Return obj.SendResourceAssignedEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then the language lookup with "SendResourceAssignedEmail" and its English
    ''' caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Label As String
        Get
            Dim lab As String = ""
            If UserGetLabelDsc("ServiceType_SendResourceAssignedEmail", lab) = False Then
                lab = XperiosLanguage.GetLanguageString("SendResourceAssignedEmail", "Send Resource Assigned Email")
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' Always visible unless the hook returns Hide or an unlisted value.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendResourceAssignedEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendResourceAssignedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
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
    ''' Nullable Guid field like NoteOfInterestArea. It is Nothing with no linked record, and a
    ''' fixed parsed Guid in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "ResourceServiceType")> _
    Public ReadOnly Property ServiceType_ResourceServiceType As Guid?
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim obj = Me.[ServiceType_ServiceTypeLK]
                If obj Is Nothing Then Return Nothing
                Return obj.ResourceServiceType
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then the language lookup with "ResourceServiceType" and its English caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Label As String
        Get
            Dim lab As String = ""
            If UserGetLabelDsc("ServiceType_ResourceServiceType", lab) = False Then
                lab = XperiosLanguage.GetLanguageString("ResourceServiceType", "Resource Service Type")
            End If
            Return lab
        End Get
    End Property
    ''' <summary>
    ''' Editing mode hides the field when no Guid is set or no record is linked; other modes show it
    ''' unless the hook decides otherwise.
    ''' </summary>
    Public ReadOnly Property ServiceType_ResourceServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ResourceServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Datamode.Editing
                            If ServiceType_ResourceServiceType Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Text column with a 4000-character editor limit. Design mode returns sample text, and an
    ''' unlinked record returns Nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "AssignmentInfo", MaxLength:=4000)> _
    Public ReadOnly Property ServiceType_AssignmentInfo As String
        Get
            If Bootstrapper.IsDesignMode() = True Then
                Return "(AssignmentInfo Value)"
            Else
                ' Read through the same link as every other getter here, so it changes together
                ' with the rest of the service type fields.
                Dim obj = Me.[ServiceType_ServiceTypeLK]
                If obj Is Nothing Then Return Nothing
                Return obj.AssignmentInfo
            End If
        End Get
    End Property

#End Region


End Class
