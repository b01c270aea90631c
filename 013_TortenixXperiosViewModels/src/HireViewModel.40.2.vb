Imports Tortenix.Core
Imports Tortenix.Core.Classes
Imports Tortenix.Core.Enums
Imports Tortenix.Core.Managers
Imports Tortenix.Core.Interfaces
Imports Tortenix.Core.Helpers
Imports Tortenix.Core.Models
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ViewModels.Helper


Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region "ProgressedFrom"

    ''' <summary>
    ''' Hide and Show from UserCodeCheckVisibility decide alone. Under Auto a zero amount is hidden
    ''' only in View mode. In every other view mode the field is shown even at zero.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_DeliveryVATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DeliveryVATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ProgressedFrom_DeliveryVATValue = 0 Then Return False
                    End If
                    Return True
            End Select
            ' Any CheckVisibility result other than Hide, Show or Auto hides the field.
            Return False
        End Get
    End Property


    <VSEditor("tblHire", "DepositAmt")>
    Public ReadOnly Property ProgressedFrom_DepositAmt As Decimal
        Get
            ' In design mode a fixed value is returned and ProgressedFrom_HireLK is never read.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
            ' The null-conditional keeps this from throwing NullReferenceException when
            ' ProgressedFrom_HireLK is Nothing.
            Return ProgressedFrom_HireLK?.DepositAmt
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DepositAmt_Formatted As String
        Get
            Dim _retVal As String = ""
            ' When UserGetFormattedValue returns True, its text is used unchanged. The currency
            ' format below is only the fallback.
            If UserGetFormattedValue("ProgressedFrom_DepositAmt", _retVal) = False Then
                ' String.Format without a provider uses CurrentCulture, so 1234.5 reads
                ' "£1,234.50" under en-GB and "1.234,50 €" under de-DE. The notification date
                ' below uses CurrentUICulture instead, so the two fields can follow different
                ' cultures.
                _retVal = String.Format("{0:c}", ProgressedFrom_DepositAmt)
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DepositAmt_Label As String
        Get
            Dim _retVal As String = ""
            ' A user label wins. The override is looked up under the prefixed property name, but
            ' the language string under the bare key "DepositAmt". The translation is therefore
            ' shared with any other field that uses that key, while the override applies to this
            ' property alone. The second argument is the text used when the key has no
            ' translation.
            If UserGetLabelDsc("ProgressedFrom_DepositAmt", _retVal) = False Then
                _retVal = XperiosLanguage.GetLanguageString("DepositAmt", "Deposit Amt")
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DepositAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DepositAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ProgressedFrom_DepositAmt = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", maxlength:=30)>
    Public ReadOnly Property ProgressedFrom_FirstName As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' Returns Nothing when ProgressedFrom_HireLK is Nothing, not an empty string.
            Return ProgressedFrom_HireLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_FirstName_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc("ProgressedFrom_FirstName", _retVal) = False Then
                _retVal = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = treats Nothing as equal to "". So under Auto in View mode the
                        ' field is hidden both when ProgressedFrom_HireLK is Nothing and when the
                        ' name is blank. Outside View mode it stays visible even when empty.
                        If ProgressedFrom_FirstName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LastName", maxlength:=30)>
    Public ReadOnly Property ProgressedFrom_LastName As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return ProgressedFrom_HireLK?.LastName
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LastName_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc("ProgressedFrom_LastName", _retVal) = False Then
                _retVal = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same empty rule as the first name: Nothing and "" both hide the field
                        ' under Auto in View mode.
                        If ProgressedFrom_LastName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ProgressedFrom_BlockAllCommunication As Boolean?
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Return ProgressedFrom_HireLK?.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_BlockAllCommunication_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc("ProgressedFrom_BlockAllCommunication", _retVal) = False Then
                _retVal = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Under Auto this flag is shown in every view mode. Unlike the text, amount
                    ' and link fields there is no empty check, so False is displayed rather than
                    ' hidden.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property ProgressedFrom_Individual As Boolean
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Return ProgressedFrom_HireLK?.Individual
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Individual_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc("ProgressedFrom_Individual", _retVal) = False Then
                _retVal = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Under Auto this flag is shown in every view mode, with no empty check.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "DebtorFirstName", maxlength:=30)>
    Public ReadOnly Property ProgressedFrom_DebtorFirstName As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' The debtor names come from ProgressedFrom_HireLK like the contact names, so they are
            ' Nothing whenever that lookup is Nothing.
            Return ProgressedFrom_HireLK?.DebtorFirstName
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DebtorFirstName_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc("ProgressedFrom_DebtorFirstName", _retVal) = False Then
                _retVal = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DebtorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden under Auto in View mode when the debtor first name is Nothing or
                        ' "".
                        If ProgressedFrom_DebtorFirstName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "DebtorLastName", maxlength:=30)>
    Public ReadOnly Property ProgressedFrom_DebtorLastName As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return ProgressedFrom_HireLK?.DebtorLastName
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DebtorLastName_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc("ProgressedFrom_DebtorLastName", _retVal) = False Then
                _retVal = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DebtorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden under Auto in View mode when the debtor last name is Nothing or
                        ' "".
                        If ProgressedFrom_DebtorLastName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "DebtorContactName", maxlength:=100)>
    Public ReadOnly Property ProgressedFrom_DebtorContactName As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Return ProgressedFrom_HireLK?.DebtorContactName
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DebtorContactName_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc("ProgressedFrom_DebtorContactName", _retVal) = False Then
                _retVal = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DebtorContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden under Auto in View mode when the debtor contact name is Nothing
                        ' or "".
                        If ProgressedFrom_DebtorContactName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Unlike ProgressedFrom_BlockAllCommunication this property is a plain Boolean, so it never
    ''' reports Nothing to the view.
    ''' </summary>
    <VSEditor("tblContact", "DebtorBlockAllCommunication")>
    Public ReadOnly Property ProgressedFrom_DebtorBlockAllCommunication As Boolean
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Return ProgressedFrom_HireLK?.DebtorBlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DebtorBlockAllCommunication_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc("ProgressedFrom_DebtorBlockAllCommunication", _retVal) = False Then
                _retVal = XperiosLanguage.GetLanguageString("DebtorBlockAllCommunication", "Debtor Block All Communication")
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_DebtorBlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DebtorBlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Under Auto the debtor flag is shown in every view mode, with no empty check.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblResourceGroup", "ResourceGroupDsc", maxlength:=100)>
    Public ReadOnly Property ProgressedFrom_ResourceGroupDsc As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(ResourceGroupDsc Value)"
            Return ProgressedFrom_HireLK?.ResourceGroupDsc
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ResourceGroupDsc_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc("ProgressedFrom_ResourceGroupDsc", _retVal) = False Then
                _retVal = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ResourceGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden under Auto in View mode when the resource group text is Nothing
                        ' or "".
                        If ProgressedFrom_ResourceGroupDsc = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "ServiceTypeDsc", maxlength:=100)>
    Public ReadOnly Property ProgressedFrom_ServiceTypeDsc As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
            Return ProgressedFrom_HireLK?.ServiceTypeDsc
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ServiceTypeDsc_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc("ProgressedFrom_ServiceTypeDsc", _retVal) = False Then
                _retVal = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden under Auto in View mode when the service type text is Nothing or
                        ' "".
                        If ProgressedFrom_ServiceTypeDsc = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Exposed as a Byte and there is no _Formatted member. The category is not turned into text
    ''' anywhere in this region.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ProgressedFrom_ServiceTypeCategory As Byte
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
            Return ProgressedFrom_HireLK?.ServiceTypeCategory
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ServiceTypeCategory_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc("ProgressedFrom_ServiceTypeCategory", _retVal) = False Then
                _retVal = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Under Auto the category is shown in every view mode, so zero is displayed
                    ' rather than hidden.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblHire", "ProgressedTo")>
    Public ReadOnly Property ProgressedFrom_ProgressedTo As Guid?
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_HireLK?.ProgressedTo
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ProgressedTo_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc("ProgressedFrom_ProgressedTo", _retVal) = False Then
                _retVal = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ProgressedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Guid? with no value counts as empty. Under Auto in View mode the field
                        ' is hidden when the earlier hire carries no ProgressedTo link. It is also
                        ' hidden when ProgressedFrom_HireLK is Nothing.
                        If ProgressedFrom_ProgressedTo.HasValue = False Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblHire", "ProgressedFrom")>
    Public ReadOnly Property ProgressedFrom_ProgressedFrom As Guid?
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ProgressedFrom_HireLK?.ProgressedFrom
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ProgressedFrom_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc("ProgressedFrom_ProgressedFrom", _retVal) = False Then
                _retVal = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ProgressedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same rule for the earlier hire's own ProgressedFrom link. The chain can
                        ' therefore be followed back one more step when the value is present.
                        If ProgressedFrom_ProgressedFrom.HasValue = False Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblHire", "ProgressedNotification")>
    Public ReadOnly Property ProgressedFrom_ProgressedNotification As DateTime?
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return ProgressedFrom_HireLK?.ProgressedNotification
        End Get
    End Property
    ''' <summary>
    ''' When UserGetFormattedValue returns True, its text replaces the date pattern below.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ProgressedNotification_Formatted As String
        Get
            Dim _retVal As String = ""
            If UserGetFormattedValue("ProgressedFrom_ProgressedNotification", _retVal) = False Then
                ' The text stays empty when there is no date. The pattern gives a two-digit day,
                ' the abbreviated month name and a two-digit year, joined by hyphens. The month
                ' name follows CurrentUICulture, not CurrentCulture, so it is spelled in the
                ' user's interface language.
                If ProgressedFrom_ProgressedNotification.HasValue Then _retVal = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_ProgressedNotification)
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ProgressedNotification_Label As String
        Get
            Dim _retVal As String = ""
            If UserGetLabelDsc("ProgressedFrom_ProgressedNotification", _retVal) = False Then
                _retVal = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return _retVal
        End Get
    End Property
    Public ReadOnly Property ProgressedFrom_ProgressedNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden under Auto in View mode when there is no notification date,
                        ' including when ProgressedFrom_HireLK is Nothing.
                        If ProgressedFrom_ProgressedNotification.HasValue = False Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Only the value is exposed. There is no label, formatted or visibility member for this field
    ''' in the region. The editor attribute limits it to one character.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TuitionStatus", maxlength:=1)>
    Public ReadOnly Property ProgressedFrom_TuitionStatus As String
        Get
            If Core.ViewModels.Bootstrapper.IsDesignMode Then Return "A"
            Return ProgressedFrom_HireLK?.TuitionStatus
        End Get
    End Property

#End Region ' "ProgressedFrom"

End Class
