Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.Threading

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region "  Indexes  "

#Region "  DepositAmt  "

    ''' <summary>
    ''' Every TransferedFrom_ member reads from TransferedFrom_HireLK. Each field has a label, a
    ''' visibility rule and sometimes a formatted text, and a user-code override can replace any
    ''' of these.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_DepositAmt_Label As String
        Get
            Dim value As String = ""
            ' The user override is looked up with the TransferedFrom_ prefix, but the language
            ' lookup uses the bare field name. The second argument is the English text used
            ' when the language table has no entry.
            If Not Me.UserGetLabelDsc("TransferedFrom_DepositAmt", value) Then
                value = XperiosLanguage.GetLanguageString("DepositAmt", "Deposit Amt")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read from the user-code result, the view mode and the current
    ''' deposit amount.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_DepositAmt_Visible As Boolean
        Get

            ' The user-code result decides first. Only UseDefaultRules falls through to the
            ' view-mode rules below.
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_DepositAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    ' Default rules hide an empty value only in Select mode. Insert and every
                    ' other view mode always show the field, even when it is empty.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.[Select]
                            ' A zero deposit counts as empty, so it is hidden in Select mode.
                            If Me.TransferedFrom_DepositAmt = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            Return True
                        Case Else
                            Return True


                    End Select
                ' Any visibility result other than the three handled values hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "  FirstName  "


    ''' <summary>
    ''' The VSEditor attribute ties this property to its source table and column, with a
    ''' 30-character limit.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_FirstName As String
        Get
            ' Design mode never reads the hire lookup. It returns a fixed sample so the field
            ' has content to lay out.
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            ' The ?. operator yields Nothing instead of throwing when there is no source hire.
            Return Me.TransferedFrom_HireLK?.FirstName
        End Get

    End Property

    Public ReadOnly Property TransferedFrom_FirstName_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_FirstName", value) Then
                value = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read. In Select mode it depends on TransferedFrom_FirstName, which
    ''' returns a sample in design mode, so the field shows in the designer.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_FirstName_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.[Select]
                            ' In VB a Nothing string compares equal to "". So a missing source
                            ' hire hides this field in Select mode, the same as a blank name.
                            If Me.TransferedFrom_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Insert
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

#Region "  LastName  "


    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            ' The ?. operator yields Nothing instead of throwing when there is no source hire.
            Return Me.TransferedFrom_HireLK?.LastName
        End Get

    End Property

    Public ReadOnly Property TransferedFrom_LastName_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_LastName", value) Then
                value = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_LastName_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.[Select]
                            ' Nothing compares equal to "" here too, so a missing source hire
                            ' also hides the field.
                            If Me.TransferedFrom_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Insert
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

#Region "  BlockAllCommunication  "


    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TransferedFrom_BlockAllCommunication As Boolean?
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' The result stays nullable, so a missing source hire gives Nothing rather than
            ' False.
            Return Me.TransferedFrom_HireLK?.BlockAllCommunication
        End Get

    End Property

    Public ReadOnly Property TransferedFrom_BlockAllCommunication_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_BlockAllCommunication", value) Then
                value = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_BlockAllCommunication_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.[Select]
                            ' Under default rules this flag is shown in every mode. A False
                            ' value stays visible in Select mode instead of being treated as
                            ' empty.
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Insert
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

#Region "  Individual  "


    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property TransferedFrom_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Me.TransferedFrom_HireLK?.Individual
        End Get

    End Property

    Public ReadOnly Property TransferedFrom_Individual_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_Individual", value) Then
                value = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Individual_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.[Select]
                            ' Shown in every mode under default rules, so a False value is
                            ' still displayed in Select mode.
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Insert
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

#Region "  DebtorFirstName  "


    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_DebtorFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            ' The ?. operator yields Nothing instead of throwing when there is no source hire.
            Return Me.TransferedFrom_HireLK?.DebtorFirstName
        End Get

    End Property

    Public ReadOnly Property TransferedFrom_DebtorFirstName_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_DebtorFirstName", value) Then
                value = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DebtorFirstName_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.[Select]
                            ' Nothing compares equal to "", so a missing source hire hides the
                            ' debtor first name as well.
                            If Me.TransferedFrom_DebtorFirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Insert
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

#Region "  DebtorLastName  "


    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public ReadOnly Property TransferedFrom_DebtorLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            ' The ?. operator yields Nothing instead of throwing when there is no source hire.
            Return Me.TransferedFrom_HireLK?.DebtorLastName
        End Get

    End Property

    Public ReadOnly Property TransferedFrom_DebtorLastName_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_DebtorLastName", value) Then
                value = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DebtorLastName_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.[Select]
                            ' Nothing compares equal to "", so a missing source hire hides the
                            ' debtor last name as well.
                            If Me.TransferedFrom_DebtorLastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Insert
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

#Region "  DebtorContactName  "


    ''' <summary>
    ''' DebtorContactName allows up to 100 characters, unlike the 30-character name fields.
    ''' </summary>
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public ReadOnly Property TransferedFrom_DebtorContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If
            ' The ?. operator yields Nothing instead of throwing when there is no source hire.
            Return Me.TransferedFrom_HireLK?.DebtorContactName
        End Get

    End Property

    Public ReadOnly Property TransferedFrom_DebtorContactName_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_DebtorContactName", value) Then
                value = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DebtorContactName_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.[Select]
                            ' Nothing compares equal to "", so a missing source hire hides the
                            ' debtor contact name as well.
                            If Me.TransferedFrom_DebtorContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Insert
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

#Region "  DebtorBlockAllCommunication  "


    <VSEditor("tblContact", "DebtorBlockAllCommunication")>
    Public ReadOnly Property TransferedFrom_DebtorBlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return Me.TransferedFrom_HireLK?.DebtorBlockAllCommunication
        End Get

    End Property

    Public ReadOnly Property TransferedFrom_DebtorBlockAllCommunication_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_DebtorBlockAllCommunication", value) Then
                value = XperiosLanguage.GetLanguageString("DebtorBlockAllCommunication", "Debtor Block All Communication")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DebtorBlockAllCommunication_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_DebtorBlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.[Select]
                            ' Shown in every mode under default rules, so a False value is
                            ' still displayed in Select mode.
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Insert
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

#Region "  ResourceGroupDsc  "


    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property TransferedFrom_ResourceGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceGroupDsc Value)"
            End If
            ' The ?. operator yields Nothing instead of throwing when there is no source hire.
            Return Me.TransferedFrom_HireLK?.ResourceGroupDsc
        End Get

    End Property

    Public ReadOnly Property TransferedFrom_ResourceGroupDsc_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_ResourceGroupDsc", value) Then
                value = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ResourceGroupDsc_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.[Select]
                            ' Nothing compares equal to "", so a missing source hire hides the
                            ' resource group as well.
                            If Me.TransferedFrom_ResourceGroupDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Insert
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

#Region "  ServiceTypeDsc  "


    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property TransferedFrom_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            End If
            ' The ?. operator yields Nothing instead of throwing when there is no source hire.
            Return Me.TransferedFrom_HireLK?.ServiceTypeDsc
        End Get

    End Property

    Public ReadOnly Property TransferedFrom_ServiceTypeDsc_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_ServiceTypeDsc", value) Then
                value = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ServiceTypeDsc_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.[Select]
                            ' Nothing compares equal to "", so a missing source hire hides the
                            ' service type as well.
                            If Me.TransferedFrom_ServiceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Insert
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

#Region "  ServiceTypeCategory  "


    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property TransferedFrom_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Me.TransferedFrom_HireLK?.ServiceTypeCategory
        End Get

    End Property

    Public ReadOnly Property TransferedFrom_ServiceTypeCategory_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_ServiceTypeCategory", value) Then
                value = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ServiceTypeCategory_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.[Select]
                            ' Shown in every mode under default rules. The category is never
                            ' treated as empty.
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Insert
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

#Region "  ProgressedTo  "


    <VSEditor("tblHire", "ProgressedTo")>
    Public ReadOnly Property TransferedFrom_ProgressedTo As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample has a value, so HasValue is true and the link shows
                ' in the designer's Select view.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.TransferedFrom_HireLK?.ProgressedTo
        End Get

    End Property

    Public ReadOnly Property TransferedFrom_ProgressedTo_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_ProgressedTo", value) Then
                value = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ProgressedTo_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.[Select]
                            ' Only a missing value hides this link in Select mode. Any Guid
                            ' that is present shows it.
                            If Not Me.TransferedFrom_ProgressedTo.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Insert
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

#Region "  ProgressedFrom  "


    <VSEditor("tblHire", "ProgressedFrom")>
    Public ReadOnly Property TransferedFrom_ProgressedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.TransferedFrom_HireLK?.ProgressedFrom
        End Get

    End Property

    Public ReadOnly Property TransferedFrom_ProgressedFrom_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_ProgressedFrom", value) Then
                value = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ProgressedFrom_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.[Select]
                            ' Only a missing value hides this link in Select mode. Any Guid
                            ' that is present shows it.
                            If Not Me.TransferedFrom_ProgressedFrom.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Insert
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

#Region "  ProgressedNotification  "


    <VSEditor("tblHire", "ProgressedNotification")>
    Public ReadOnly Property TransferedFrom_ProgressedNotification As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample has a value, so the date and its formatted text show
                ' in the designer.
                Return CDate("01-Jan-2000")
            End If
            Return Me.TransferedFrom_HireLK?.ProgressedNotification
        End Get

    End Property

    ''' <summary>
    ''' Read-only display text for the notification date. TransferedFrom_ProgressedNotification
    ''' keeps the underlying Date? value.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ProgressedNotification_Formatted As String
        Get
            Dim value As String = ""
            ' A user-code formatter takes precedence. Without one, a missing date leaves the
            ' text empty.
            If Not Me.UserGetFormattedValue("TransferedFrom_ProgressedNotification", value) Then
                If Me.TransferedFrom_ProgressedNotification.HasValue Then
                    ' The pattern is a two-digit day, an abbreviated month name and a
                    ' two-digit year. The culture passed is CurrentUICulture rather than
                    ' CurrentCulture, so month names follow the display language.
                    value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_ProgressedNotification)
                End If
            End If
            Return value
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_ProgressedNotification_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_ProgressedNotification", value) Then
                value = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ProgressedNotification_Visible As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultRules
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.[Select]
                            ' Select mode hides this field when no notification date is set.
                            ' The formatted text is empty in that case too.
                            If Not Me.TransferedFrom_ProgressedNotification.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Insert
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

#Region "  TuitionStatus  "


    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes decoded in
    ''' TransferedFrom_TuitionStatus_Formatted.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TuitionStatus", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_TuitionStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample is one of the codes the formatter recognizes, so the
                ' designer shows decoded text.
                Return "A"
            End If
            Return Me.TransferedFrom_HireLK?.TuitionStatus
        End Get


    End Property

    ''' <summary>
    ''' Read-only display text for the tuition status code. TransferedFrom_TuitionStatus keeps
    ''' the raw code.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_TuitionStatus_Formatted As String
        Get
            Dim value As String = ""
            ' A user-code formatter takes precedence over the built-in code table below.
            If Not Me.UserGetFormattedValue("TransferedFrom_TuitionStatus", value) Then
                ' A missing status gives empty text before any code is matched.
                If Me.TransferedFrom_TuitionStatus Is Nothing Then
                    value = ""
                Else
                    ' Single-letter codes map to fixed English text, not to a language lookup,
                    ' so these descriptions are not localized. The whole string must equal one
                    ' of the listed codes.
                    Select Case Me.TransferedFrom_TuitionStatus
                        Case "A"
                            value = "Active"
                        Case "C"
                            value = "Cancelled Application"
                        Case "D"
                            value = "Offer Declined"
                        Case "E"
                            value = "Evaluating"
                        Case "M"
                            value = "Modification Requested"
                        Case "O"
                            value = "Offered"
                        Case "R"
                            value = "RequestedCancellation"
                        Case "V"
                            value = "Validation Required"
                        Case "W"
                            value = "Waiting List"
                        ' Any code not listed, including an empty string, gives empty text
                        ' rather than the raw code.
                        Case Else
                            value = ""
                    End Select
                End If
            End If
            Return value
        End Get
    End Property


    Public ReadOnly Property TransferedFrom_TuitionStatus_Label As String
        Get
            Dim value As String = ""
            If Not Me.UserGetLabelDsc("TransferedFrom_TuitionStatus", value) Then
                value = XperiosLanguage.GetLanguageString("TuitionStatus", "Tuition Status")
            End If
            Return value
        End Get
    End Property

#End Region


#End Region



End Class
