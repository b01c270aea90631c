' Exposes fields of the first-term invoice line, read through Term1InvoiceLineID_DLInvoiceLineLK,
' as read-only properties of the tuition applicant view model. Each field also has label,
' formatted-text and visibility properties. Value getters return a fixed placeholder in design
' mode and otherwise read the linked line with ?., so a missing line gives no value instead of an
' exception. Label and formatted getters try a user hook first and fall back to language text or
' String.Format only when the hook returns False. Visibility getters let UserCodeCheckVisibility
' force Show or Hide, and when it stays Notspecified they hide fields that are empty or zero;
' Option Strict Off permits narrowing the nullable ?. results.
Option Explicit On : Option Strict Off : Option Infer On
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.MSSQL

''' <summary>
''' Methods and properties for the TuitionApplicantViewModel class.
''' </summary>
Partial Public Class TuitionApplicantViewModel

#Region "Form Action Defaults (DONT PUT THINGS BEYOND THIS SECTION)"
    'If you want to view actions/properties below this section, you can use "#Region "Form Action Defaults", next middle mouse button click on close region.
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscountValue")
                ' A Hide or Show answer from the hook decides at once, without looking at the view
                ' mode or the field value.
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Else binds to the inner If, so in Add mode the getter always returns on this
                    ' line; comparing with Nothing means comparing with the type's default value,
                    ' so a default value hides the field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then If Me.Term1InvoiceLineID_SiblingDiscountValue = Nothing Then Return False Else Return True
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then If Me.Term1InvoiceLineID_SiblingDiscountValue = Nothing Then Return False Else Return True
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then If Me.Term1InvoiceLineID_SiblingDiscountValue = Nothing Then Return False Else Return True
                    ' Reached only when ViewMode is none of Add, Edit or View.
                    Return False
                ' Any hook result other than Hide, Show or Notspecified hides the field.
                Case Else
                    Return False
            End Select


        End Get
    End Property








    ''' <summary>
    ''' The attribute links this property to the MultiDiscountType column of tblDLInvoiceLine with a
    ''' MaxLength of 1.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType As System.String
        Get
            ' Placeholder text lets a designer show the field without a loaded invoice line.
            If IsDesignMode = True Then Return "(MultiDiscountType Value)"
            ' Gives Nothing when no invoice line is linked.
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType_Label As String
        Get
            'Check for Language Key.
            Dim s As String = ""
            ' The user hook may supply the caption; the language key with its English default is
            ' used only when the hook returns False.
            If Me.UserGetLabelDsc("Term1InvoiceLineID_MultiDiscountType", s) = False Then s = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            Return s
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscountType")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In VB a Nothing string compares equal to "", so a missing line and an empty
                    ' type both hide the field, while a value such as "P" shows it in Add, Edit
                    ' and View.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then If Me.Term1InvoiceLineID_MultiDiscountType = "" Then Return False Else Return True
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then If Me.Term1InvoiceLineID_MultiDiscountType = "" Then Return False Else Return True
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then If Me.Term1InvoiceLineID_MultiDiscountType = "" Then Return False Else Return True
                    Return False
                Case Else
                    Return False
            End Select

        End Get
    End Property


    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue As System.Single
        Get
            ' The placeholder 1 is nonzero, so in design mode the visibility check below shows the
            ' field for Add, Edit and View.
            If IsDesignMode = True Then Return 1
            ' The ?. result is a nullable Single, narrowed to Single because Option Strict is Off.
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim s As String = ""
            ' When the hook returns False, "{0}" gives the Single's plain text, so 0.5 becomes
            ' "0.5" with the current culture's decimal separator.
            If Me.UserGetFormattedValue("Term1InvoiceLineID_MultiDiscountValue", s) = False Then s = String.Format("{0}", Term1InvoiceLineID_MultiDiscountValue)
            Return s
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Label As String
        Get
            'Check for Language Key.
            Dim s As String = ""
            If Me.UserGetLabelDsc("Term1InvoiceLineID_MultiDiscountValue", s) = False Then s = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            Return s
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscountValue")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Single of 0 equals Nothing, so a zero multi-discount is hidden and 10 is
                    ' shown.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then If Me.Term1InvoiceLineID_MultiDiscountValue = Nothing Then Return False Else Return True
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then If Me.Term1InvoiceLineID_MultiDiscountValue = Nothing Then Return False Else Return True
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then If Me.Term1InvoiceLineID_MultiDiscountValue = Nothing Then Return False Else Return True
                    Return False
                Case Else
                    Return False
            End Select

        End Get
    End Property




















    <Tortenix.Xperios.Core.VSEditor("tblDLInvoiceLine", "UnitCharge")>
    Public ReadOnly Property Term1InvoiceLineID_UnitCharge As System.Decimal
        Get
            ' The nonzero placeholder keeps the field visible in design mode.
            If IsDesignMode = True Then Return 1
            ' The nullable Decimal from ?. is narrowed to Decimal under Option Strict Off.
            Return Me.Term1InvoiceLineID_DLInvoiceLineLK?.UnitCharge
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_UnitCharge_Formatted As String
        Get
            Dim s As String = ""
            ' "{0:c}" formats as currency for the current culture, so 12.5 under en-US becomes
            ' "$12.50".
            If Me.UserGetFormattedValue("Term1InvoiceLineID_UnitCharge", s) = False Then s = String.Format("{0:c}", Term1InvoiceLineID_UnitCharge)
            Return s
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_UnitCharge_Label As String
        Get
            'Check for Language Key.
            Dim s As String = ""
            ' The fallback caption comes from the UnitCharge language key, with "Unit Charge" as
            ' the default.
            If Me.UserGetLabelDsc("Term1InvoiceLineID_UnitCharge", s) = False Then s = XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
            Return s
        End Get
    End Property


    Public ReadOnly Property Term1InvoiceLineID_UnitCharge_Visible As Boolean
        Get

            'Visiblity Check.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_UnitCharge")
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Is = Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A UnitCharge of 0 hides the field in Add, Edit and View, and 12.50 shows it,
                    ' unless the hook has already forced Show or Hide.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Add Then If Me.Term1InvoiceLineID_UnitCharge = Nothing Then Return False Else Return True
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then If Me.Term1InvoiceLineID_UnitCharge = Nothing Then Return False Else Return True
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then If Me.Term1InvoiceLineID_UnitCharge = Nothing Then Return False Else Return True
                    Return False
                Case Else
                    Return False
            End Select

        End Get
    End Property


















































#End Region 'Form Action Defaults
End Class
