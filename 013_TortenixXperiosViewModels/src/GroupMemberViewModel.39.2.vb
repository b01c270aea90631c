Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models.Interfaces
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ViewModels.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region " ProgressedFrom_VATRate "
    Public ReadOnly Property ProgressedFrom_VATRate_Label() As String
        Get
            Dim result As String = ""
            ' NameOf makes the property name the lookup key. Renaming the property changes the key
            ' passed to the label, visibility and format lookups together. A user label wins when
            ' UserGetLabelDsc returns True. Otherwise the language string keyed "VATRate" is used.
            If Not Me.UserGetLabelDsc(NameOf(Me.ProgressedFrom_VATRate), result) Then
                result = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VATRate_Visible() As Boolean
        Get
            ' The user setting decides first. Hidden and Visible are absolute and ignore the
            ' value. Only Automatic looks at the view mode and the data.
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_VATRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Under Automatic only Read mode can hide the field. Any other view mode
                    ' leaves the inner Select without returning and reaches the Return True below.
                    ' An empty field is therefore still shown when not reading.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' A VAT rate of exactly zero counts as empty here. A zero rate is
                            ' therefore hidden in Read mode under Automatic, the same as a missing
                            ' one.
                            If Me.ProgressedFrom_VATRate = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            ' This is reached only for a visibility value other than Hidden, Visible or Automatic,
            ' and it hides the field.
            Return False
        End Get
    End Property
#End Region

#Region " ProgressedFrom_ServiceTypeDsc "
    ''' <summary>
    ''' Every ProgressedFrom_ value is ReadOnly and recomputed from ProgressedFrom_GroupMemberLK on
    ''' each read. Nothing here is cached or written back.
    ''' </summary>
    <VSEditor("tblServiceType", NameOf(LKServiceTypeViewModel.ServiceTypeDsc), MaxLength:=100)>
    Public ReadOnly Property ProgressedFrom_ServiceTypeDsc() As String
        Get
            Dim result As String
            ' Design mode returns fixed sample text before ProgressedFrom_GroupMemberLK is
            ' touched, so the designer shows the field without loaded data.
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
            ' The null-conditional call returns Nothing when there is no earlier membership,
            ' rather than throwing. The Read-mode visibility rule then hides the field.
            result = Me.ProgressedFrom_GroupMemberLK?.ServiceTypeDsc
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ServiceTypeDsc_Label() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.ProgressedFrom_ServiceTypeDsc), result) Then
                result = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ServiceTypeDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_ServiceTypeDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' VB string equality treats Nothing as equal to "". A missing earlier
                            ' membership and an empty service type description both hide this
                            ' field in Read mode.
                            If Me.ProgressedFrom_ServiceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region " ProgressedFrom_ServiceTypeCategory "
    <VSEditor("tblServiceType", NameOf(LKServiceTypeViewModel.ServiceTypeCategory))>
    Public ReadOnly Property ProgressedFrom_ServiceTypeCategory() As Byte
        Get
            Dim result As Byte
            ' Design mode returns 1 without touching ProgressedFrom_GroupMemberLK.
            If Bootstrapper.IsDesignMode Then Return 1
            result = Me.ProgressedFrom_GroupMemberLK?.ServiceTypeCategory
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ServiceTypeCategory_Label() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.ProgressedFrom_ServiceTypeCategory), result) Then
                result = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ServiceTypeCategory_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_ServiceTypeCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' Both branches return True, so category 0 is not treated as empty.
                            ' Under Automatic the category shows in every view mode whatever its
                            ' value.
                            Return True
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region " ProgressedFrom_UseOfferProcess "
    <VSEditor("tblServiceType", NameOf(LKServiceTypeViewModel.UseOfferProcess))>
    Public ReadOnly Property ProgressedFrom_UseOfferProcess() As Boolean
        Get
            Dim result As Boolean
            ' Design mode returns False without touching ProgressedFrom_GroupMemberLK.
            If Bootstrapper.IsDesignMode Then Return False
            result = Me.ProgressedFrom_GroupMemberLK?.UseOfferProcess
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_UseOfferProcess_Label() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.ProgressedFrom_UseOfferProcess), result) Then
                result = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_UseOfferProcess_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_UseOfferProcess))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        ' The Read branch is empty, so False is not treated as empty. Under
                        ' Automatic the flag shows in every view mode. A hide-when-False rule
                        ' added here would hide every unset flag while reading.
                        Case TortenixCoreEnums.ViewModeEnum.Read
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region " ProgressedFrom_InvoiceFrequency "
    <VSEditor("tblServiceType", NameOf(LKServiceTypeViewModel.InvoiceFrequency), MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_InvoiceFrequency() As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then Return "(InvoiceFrequency Value)"
            result = Me.ProgressedFrom_GroupMemberLK?.InvoiceFrequency
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_InvoiceFrequency_Label() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.ProgressedFrom_InvoiceFrequency), result) Then
                result = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_InvoiceFrequency_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_InvoiceFrequency))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' Nothing and "" both hide the invoice frequency in Read mode,
                            ' following VB string equality.
                            If Me.ProgressedFrom_InvoiceFrequency = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region " ProgressedFrom_DirectPurchase "
    <VSEditor("tblServiceType", NameOf(LKServiceTypeViewModel.DirectPurchase))>
    Public ReadOnly Property ProgressedFrom_DirectPurchase() As Boolean
        Get
            Dim result As Boolean
            ' Design mode returns False without touching ProgressedFrom_GroupMemberLK.
            If Bootstrapper.IsDesignMode Then Return False
            result = Me.ProgressedFrom_GroupMemberLK?.DirectPurchase
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DirectPurchase_Label() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.ProgressedFrom_DirectPurchase), result) Then
                result = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DirectPurchase_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_DirectPurchase))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        ' As with UseOfferProcess, a False value is still shown in Read mode under
                        ' Automatic.
                        Case TortenixCoreEnums.ViewModeEnum.Read
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region " ProgressedFrom_FirstName "
    <VSEditor("tblContact", NameOf(LKContactViewModel.FirstName), MaxLength:=30)>
    Public ReadOnly Property ProgressedFrom_FirstName() As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            result = Me.ProgressedFrom_GroupMemberLK?.FirstName
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_FirstName_Label() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.ProgressedFrom_FirstName), result) Then
                result = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_FirstName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' Nothing and "" both hide the first name in Read mode. The last name
                            ' has its own rule, so one name part can show without the other.
                            If Me.ProgressedFrom_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region " ProgressedFrom_LastName "
    <VSEditor("tblContact", NameOf(LKContactViewModel.LastName), MaxLength:=30)>
    Public ReadOnly Property ProgressedFrom_LastName() As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            result = Me.ProgressedFrom_GroupMemberLK?.LastName
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LastName_Label() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.ProgressedFrom_LastName), result) Then
                result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LastName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' Nothing and "" both hide the last name in Read mode, independently
                            ' of the first name.
                            If Me.ProgressedFrom_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region " ProgressedFrom_BlockAllCommunication "
    <VSEditor("tblContact", NameOf(LKContactViewModel.BlockAllCommunication))>
    Public ReadOnly Property ProgressedFrom_BlockAllCommunication() As Boolean
        Get
            Dim result As Boolean
            ' Design mode returns False without touching ProgressedFrom_GroupMemberLK.
            If Bootstrapper.IsDesignMode Then Return False
            result = Me.ProgressedFrom_GroupMemberLK?.BlockAllCommunication
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_BlockAllCommunication_Label() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.ProgressedFrom_BlockAllCommunication), result) Then
                result = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        ' As with UseOfferProcess, a False value is still shown in Read mode under
                        ' Automatic.
                        Case TortenixCoreEnums.ViewModeEnum.Read
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region " ProgressedFrom_ProgressedFrom "
    <VSEditor("tblGroupMember", NameOf(LKGroupMemberViewModel.ProgressedFrom))>
    Public ReadOnly Property ProgressedFrom_ProgressedFrom() As Nullable(Of Guid)
        Get
            Dim result As Nullable(Of Guid)
            ' The design-mode value has HasValue True, so the field shows in the designer even in
            ' Read mode.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            result = Me.ProgressedFrom_GroupMemberLK?.ProgressedFrom
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedFrom_Label() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.ProgressedFrom_ProgressedFrom), result) Then
                result = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedFrom_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_ProgressedFrom))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' The field is hidden in Read mode when the link is Nothing. That
                            ' happens when no earlier membership is loaded or its ProgressedFrom
                            ' is unset.
                            If Not Me.ProgressedFrom_ProgressedFrom.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region " ProgressedFrom_ProgressedTo "
    <VSEditor("tblGroupMember", NameOf(LKGroupMemberViewModel.ProgressedTo))>
    Public ReadOnly Property ProgressedFrom_ProgressedTo() As Nullable(Of Guid)
        Get
            Dim result As Nullable(Of Guid)
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            result = Me.ProgressedFrom_GroupMemberLK?.ProgressedTo
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedTo_Label() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.ProgressedFrom_ProgressedTo), result) Then
                result = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedTo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_ProgressedTo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' The rule matches ProgressedFrom_ProgressedFrom: a Nothing link is
                            ' hidden in Read mode and shown in every other mode.
                            If Not Me.ProgressedFrom_ProgressedTo.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region " ProgressedFrom_ProgressedNotification "
    <VSEditor("tblGroupMember", NameOf(LKGroupMemberViewModel.ProgressedNotification))>
    Public ReadOnly Property ProgressedFrom_ProgressedNotification() As Nullable(Of Date)
        Get
            Dim result As Nullable(Of Date)
            ' Design mode returns a fixed date so the formatted text and the Read-mode visibility
            ' both show in the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            result = Me.ProgressedFrom_GroupMemberLK?.ProgressedNotification
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This is the display text for the notification date. Visibility still checks the raw Nullable
    ''' value, not this string.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ProgressedNotification_Formatted() As String
        Get
            Dim result As String = ""
            ' A user-defined format wins when UserGetFormattedValue returns True and fills result.
            ' Only otherwise is the built-in pattern applied.
            If Not Me.UserGetFormattedValue(NameOf(Me.ProgressedFrom_ProgressedNotification), result) Then
                ' With no date the result stays "". No placeholder date is ever formatted.
                If Me.ProgressedFrom_ProgressedNotification.HasValue Then
                    ' CurrentUICulture is used, not CurrentCulture, so the month abbreviation
                    ' follows the interface language. Example: 1 January 2000 under an English UI
                    ' culture gives "01-Jan-00". The two-digit year drops the century, so 1900 and
                    ' 2000 dates look alike.
                    result = String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedFrom_ProgressedNotification)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedNotification_Label() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.ProgressedFrom_ProgressedNotification), result) Then
                result = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_ProgressedNotification_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_ProgressedNotification))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' The rule tests the raw Nullable date, not the formatted text, so a
                            ' user format that yields "" does not hide the field.
                            If Not Me.ProgressedFrom_ProgressedNotification.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region " ProgressedFrom_TransferedFrom "
    <VSEditor("tblGroupMember", NameOf(LKGroupMemberViewModel.TransferedFrom))>
    Public ReadOnly Property ProgressedFrom_TransferedFrom() As Nullable(Of Guid)
        Get
            Dim result As Nullable(Of Guid)
            ' The design-mode value has HasValue True, so the field shows in the designer.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            result = Me.ProgressedFrom_GroupMemberLK?.TransferedFrom
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TransferedFrom_Label() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.ProgressedFrom_TransferedFrom), result) Then
                result = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TransferedFrom_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_TransferedFrom))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' A Nothing transfer link is hidden in Read mode under Automatic.
                            If Not Me.ProgressedFrom_TransferedFrom.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region " ProgressedFrom_TransferedTo "
    <VSEditor("tblGroupMember", NameOf(LKGroupMemberViewModel.TransferedTo))>
    Public ReadOnly Property ProgressedFrom_TransferedTo() As Nullable(Of Guid)
        Get
            Dim result As Nullable(Of Guid)
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            result = Me.ProgressedFrom_GroupMemberLK?.TransferedTo
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TransferedTo_Label() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.ProgressedFrom_TransferedTo), result) Then
                result = XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_TransferedTo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_TransferedTo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' A Nothing transfer link is hidden in Read mode under Automatic.
                            If Not Me.ProgressedFrom_TransferedTo.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region " ProgressedFrom_LedgerCode "
    <VSEditor("tblGroup", NameOf(LKGroupMemberViewModel.LedgerCode))>
    Public ReadOnly Property ProgressedFrom_LedgerCode() As Nullable(Of Guid)
        Get
            Dim result As Nullable(Of Guid)
            ' The design-mode value has HasValue True, so the field shows in the designer.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            result = Me.ProgressedFrom_GroupMemberLK?.LedgerCode
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LedgerCode_Label() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.ProgressedFrom_LedgerCode), result) Then
                result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LedgerCode_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_LedgerCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' A Nothing ledger code is hidden in Read mode. Its description and
                            ' reference are checked separately, so they can show or hide on their
                            ' own.
                            If Not Me.ProgressedFrom_LedgerCode.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region " ProgressedFrom_LedgerCodeDsc "
    <VSEditor("tblLedgerCode", NameOf(LKLedgerCodeViewModel.LedgerCodeDsc), MaxLength:=50)>
    Public ReadOnly Property ProgressedFrom_LedgerCodeDsc() As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then Return "(LedgerCodeDsc Value)"
            result = Me.ProgressedFrom_GroupMemberLK?.LedgerCodeDsc
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LedgerCodeDsc_Label() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.ProgressedFrom_LedgerCodeDsc), result) Then
                ' The fallback text is the same "Ledger Code" used by the LedgerCode label.
                ' Without a user label or translation, the two fields read alike on screen.
                result = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LedgerCodeDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_LedgerCodeDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' Nothing and "" both hide the description in Read mode, following VB
                            ' string equality.
                            If Me.ProgressedFrom_LedgerCodeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region " ProgressedFrom_LedgerCodeRef "
    <VSEditor("tblLedgerCode", NameOf(LKLedgerCodeViewModel.LedgerCodeRef), MaxLength:=50)>
    Public ReadOnly Property ProgressedFrom_LedgerCodeRef() As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then Return "(LedgerCodeRef Value)"
            result = Me.ProgressedFrom_GroupMemberLK?.LedgerCodeRef
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LedgerCodeRef_Label() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.ProgressedFrom_LedgerCodeRef), result) Then
                result = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_LedgerCodeRef_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_LedgerCodeRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' Nothing and "" both hide the reference in Read mode, following VB
                            ' string equality.
                            If Me.ProgressedFrom_LedgerCodeRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

End Class
