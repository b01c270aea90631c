' Exposes a block of configuration fields as bindable properties over the shared ItemModel, each
' field coming as a value property tagged with VSEditor for a tblConfiguration column plus
' read-only label, visibility and tooltip companions. Getters return placeholders in design mode
' and the type's default value when ItemModel is absent, otherwise the model's value. Setters
' capture the old value, pass the new one to ChangePropertyValue, raise PropertyChanged only when
' that reports True, and then call PropertyModified with the old value in every case. Label and
' tooltip text prefer user overrides and fall back to XperiosLanguage lookups with built-in
' English defaults. Visibility defers to UserCodeCheckVisibility first and, when that has no
' opinion, hides most empty fields in display mode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.MenuAttribute
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel

#Region "Properties"
    ''' <summary>
    ''' The attribute ties this property to the EnquiryTelNo column of tblConfiguration with a
    ''' maxLength of 30; the setter itself performs no length check, so the limit applies only where
    ''' the attribute is read.
    ''' </summary>
    <VSEditor("tblConfiguration", "EnquiryTelNo", maxLength:=30)>
    Public Property EnquiryTelNo As String
        Get
            ' In the designer there is no loaded record, so a readable placeholder is returned
            ' before ItemModel is ever touched; the same pattern repeats in every getter below.
            If Bootstrapper.IsDesignMode Then
                Return "(EnquiryTelNo Value)"
            End If

            ' With no model loaded the getter yields Nothing. EnquiryTelNo_Visible compares this
            ' with "", and because VB string equality treats Nothing as "", a missing model and a
            ' blank number behave identically there.
            If ItemModel Is Nothing Then
                Return Nothing
            End If

            Return ItemModel.EnquiryTelNo
        End Get
        Set(value As String)
            ' A Nothing value is silently ignored, so a binding can never set this field to
            ' Nothing; an empty string is not caught here and is passed on to ChangePropertyValue
            ' like any other text.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            ' The old value is read before ChangePropertyValue runs, so PropertyModified receives
            ' the value as it stood before this assignment, whatever ChangePropertyValue does to
            ' the model.
            Dim oldValue As String = ItemModel.EnquiryTelNo

            ' Change notification depends on ChangePropertyValue's Boolean result, while
            ' PropertyModified below runs on every non-Nothing assignment, whether or not the
            ' value actually differed.
            If ChangePropertyValue(ItemModel.EnquiryTelNo, value, "EnquiryTelNo") Then
                RaisePropertyChanged("EnquiryTelNo")
            End If

            ' Called unconditionally, with the True third argument used by every setter in this
            ' block; moving it inside the If would stop it from seeing assignments that
            ' ChangePropertyValue reports as no change.
            PropertyModified("EnquiryTelNo", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property EnquiryTelNo_Label As String
        Get
            ' Starts empty and is returned as whatever UserGetLabelDsc leaves in it whenever that
            ' call returns True.
            Dim labelText As String = ""
            ' On False, the text comes from XperiosLanguage keyed by the bare property name, with
            ' "Enquiry Tel No" as the fallback if the language table has no entry.
            If UserGetLabelDsc("EnquiryTelNo", labelText) = False Then
                labelText = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If

            Return labelText
        End Get
    End Property
    Public ReadOnly Property EnquiryTelNo_Visible As Boolean
        Get
            ' UserCodeCheckVisibility gets the first say: Hide and Show are final, and only
            ' Notspecified reaches the built-in rule.
            Select Case UserCodeCheckVisibility("EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Dsp mode a blank number is hidden: an EnquiryTelNo of "" or Nothing makes
                    ' the comparison True and returns False, while a stored "0123" shows the
                    ' field. In any other mode the field is shown, so an empty value stays
                    ' editable.
                    If ViewMode = TortenixCoreEnums.FormModeEnum.Dsp Then
                        If EnquiryTelNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                ' Any enum value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EnquiryTelNo_ToolTip As String
        Get
            Dim info As String = UserDefinedToolTip("EnquiryTelNo")
            ' UserDefinedToolTip returning "" or Nothing (both equal "" under VB string
            ' comparison) falls back to the language entry keyed EnquiryTelNo_ToolTip.
            If info = "" Then
                info = XperiosLanguage.GetLanguageString("EnquiryTelNo_ToolTip", "Enter Enquiry Tel No")
            End If
            Return info
        End Get
    End Property
    ''' <summary>
    ''' Guid-typed column; the attribute carries no maxLength.
    ''' </summary>
    <VSEditor("tblConfiguration", "ExemptVATCode")>
    Public Property ExemptVATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a Guid parsed from a constant string, without touching
                ' ItemModel.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then
                ' Return Nothing from a Guid property yields Guid.Empty rather than a null
                ' reference, so callers always receive a Guid value.
                Return Nothing
            End If

            Return ItemModel.ExemptVATCode
        End Get
        Set(value As Guid)
            ' Unlike the string setters there is no Nothing check on value: a Guid cannot be
            ' Nothing, and assigning Nothing from VB code arrives here as Guid.Empty and is passed
            ' along.
            If ItemModel Is Nothing Then
                Return
            End If

            Dim oldValue As Guid = ItemModel.ExemptVATCode

            If ChangePropertyValue(ItemModel.ExemptVATCode, value, "ExemptVATCode") Then
                ' Two notifications go out on a change, one for the Guid itself and one for the
                ' name ExemptVATCode_ExemptVATCodeLK, so anything bound to that second name
                ' re-reads after the code changes. A new dependent property would need its own
                ' RaisePropertyChanged here.
                RaisePropertyChanged("ExemptVATCode")
                RaisePropertyChanged("ExemptVATCode_ExemptVATCodeLK")
            End If

            ' Runs even when ChangePropertyValue returned False, so assigning the current Guid
            ' again still reports a modification with that same Guid as oldValue.
            PropertyModified("ExemptVATCode", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ExemptVATCode_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("ExemptVATCode", labelText) = False Then
                ' Fallback text "Exempt VATCode" keeps "VATCode" as one word; the language key is
                ' the property name.
                labelText = XperiosLanguage.GetLanguageString("ExemptVATCode", "Exempt VATCode")
            End If

            Return labelText
        End Get
    End Property
    Public ReadOnly Property ExemptVATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExemptVATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Under Notspecified this field is shown in every mode, Dsp included; unlike the
                ' other fields here there is no empty-value test, so Guid.Empty is still
                ' displayed.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentMode As TortenixCoreEnums.FormModeEnum = ViewMode
                    Return True
                Case Else
                    ' Values outside Hide, Show and Notspecified hide the field.
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ExemptVATCode_ToolTip As String
        Get
            Dim info As String = UserDefinedToolTip("ExemptVATCode")
            ' Falls back to the ExemptVATCode_ToolTip language entry when no user tooltip is
            ' defined.
            If info = "" Then
                info = XperiosLanguage.GetLanguageString("ExemptVATCode_ToolTip", "Enter Exempt VATCode")
            End If
            Return info
        End Get
    End Property
    ''' <summary>
    ''' Integer column, so there is no maxLength and no Nothing guard on assignment.
    ''' </summary>
    <VSEditor("tblConfiguration", "FinalInstallmentDue")>
    Public Property FinalInstallmentDue As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer sees 1 so that a numeric editor has a non-zero value to display.
                Return 1
            End If

            If ItemModel Is Nothing Then
                ' Return Nothing from an Integer property gives 0, so a missing model and a stored
                ' 0 look the same to any caller.
                Return Nothing
            End If

            Return ItemModel.FinalInstallmentDue
        End Get
        Set(value As Integer)
            ' Only a missing model blocks the assignment; every Integer, negative or zero
            ' included, is passed to ChangePropertyValue.
            If ItemModel Is Nothing Then
                Return
            End If

            ' Captured first so PropertyModified gets the pre-assignment number, for example 3
            ' when the user changes it to 5.
            Dim oldValue As Integer = ItemModel.FinalInstallmentDue

            ' A True result raises PropertyChanged for FinalInstallmentDue alone; no dependent
            ' names are notified for this field.
            If ChangePropertyValue(ItemModel.FinalInstallmentDue, value, "FinalInstallmentDue") Then
                RaisePropertyChanged("FinalInstallmentDue")
            End If

            PropertyModified("FinalInstallmentDue", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property FinalInstallmentDue_Label As String
        Get
            Dim labelText As String = ""
            ' On failure of the user lookup the default "Final Installment Due" is used.
            If UserGetLabelDsc("FinalInstallmentDue", labelText) = False Then
                labelText = XperiosLanguage.GetLanguageString("FinalInstallmentDue", "Final Installment Due")
            End If

            Return labelText
        End Get
    End Property
    Public ReadOnly Property FinalInstallmentDue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinalInstallmentDue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormModeEnum.Dsp Then
                        ' For an Integer, comparing with Nothing means comparing with 0. In Dsp
                        ' mode a stored 0, or a missing ItemModel that the getter turns into 0,
                        ' hides the field, while a value of 3 shows it.
                        If FinalInstallmentDue = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FinalInstallmentDue_ToolTip As String
        Get
            Dim info As String = UserDefinedToolTip("FinalInstallmentDue")
            ' Default tooltip text is "Enter Final Installment Due" when the user and language
            ' lookups supply nothing.
            If info = "" Then
                info = XperiosLanguage.GetLanguageString("FinalInstallmentDue_ToolTip", "Enter Final Installment Due")
            End If
            Return info
        End Get
    End Property
    ''' <summary>
    ''' Column limit of 128 characters is declared on the attribute only; the setter does not
    ''' enforce it.
    ''' </summary>
    <VSEditor("tblConfiguration", "FinanceReplyEmailIndividual", maxLength:=128)>
    Public Property FinanceReplyEmailIndividual As String
        Get
            ' Placeholder shown in the designer in place of a real address.
            If Bootstrapper.IsDesignMode Then
                Return "(FinanceReplyEmailIndividual Value)"
            End If

            ' A missing model yields Nothing, which the Dsp visibility rule treats as blank.
            If ItemModel Is Nothing Then
                Return Nothing
            End If

            Return ItemModel.FinanceReplyEmailIndividual
        End Get
        Set(value As String)
            ' Both guards share one Return: a Nothing value or a missing model leaves the field
            ' untouched and skips PropertyModified entirely.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            Dim oldValue As String = ItemModel.FinanceReplyEmailIndividual

            ' The property-name string passed here and to RaisePropertyChanged must match the
            ' property's own name for bindings to update.
            If ChangePropertyValue(ItemModel.FinanceReplyEmailIndividual, value, "FinanceReplyEmailIndividual") Then
                RaisePropertyChanged("FinanceReplyEmailIndividual")
            End If

            ' Reports the old address even when ChangePropertyValue found nothing to change.
            PropertyModified("FinanceReplyEmailIndividual", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property FinanceReplyEmailIndividual_Label As String
        Get
            Dim labelText As String = ""
            ' Label defaults to "Finance Reply Email Individual".
            If UserGetLabelDsc("FinanceReplyEmailIndividual", labelText) = False Then
                labelText = XperiosLanguage.GetLanguageString("FinanceReplyEmailIndividual", "Finance Reply Email Individual")
            End If

            Return labelText
        End Get
    End Property
    Public ReadOnly Property FinanceReplyEmailIndividual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinanceReplyEmailIndividual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormModeEnum.Dsp Then
                        ' In Dsp mode an empty or Nothing address hides the field; an address of
                        ' any length, even one space, shows it, since only "" and Nothing compare
                        ' equal to "".
                        If FinanceReplyEmailIndividual = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FinanceReplyEmailIndividual_ToolTip As String
        Get
            ' User tooltip first, then the FinanceReplyEmailIndividual_ToolTip language entry.
            Dim info As String = UserDefinedToolTip("FinanceReplyEmailIndividual")
            If info = "" Then
                info = XperiosLanguage.GetLanguageString("FinanceReplyEmailIndividual_ToolTip", "Enter Finance Reply Email Individual")
            End If
            Return info
        End Get
    End Property
    ''' <summary>
    ''' Separate 128-character column from FinanceReplyEmailIndividual; the two share no state in
    ''' this code.
    ''' </summary>
    <VSEditor("tblConfiguration", "FinanceReplyEmailOrganisation", maxLength:=128)>
    Public Property FinanceReplyEmailOrganisation As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder, returned before the model check.
                Return "(FinanceReplyEmailOrganisation Value)"
            End If

            If ItemModel Is Nothing Then
                Return Nothing
            End If

            Return ItemModel.FinanceReplyEmailOrganisation
        End Get
        Set(value As String)
            ' Nothing is rejected so the stored address cannot be nulled through the binding.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            ' Captured before the change for PropertyModified.
            Dim oldValue As String = ItemModel.FinanceReplyEmailOrganisation

            If ChangePropertyValue(ItemModel.FinanceReplyEmailOrganisation, value, "FinanceReplyEmailOrganisation") Then
                RaisePropertyChanged("FinanceReplyEmailOrganisation")
            End If

            ' Called on every accepted assignment, changed or not.
            PropertyModified("FinanceReplyEmailOrganisation", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property FinanceReplyEmailOrganisation_Label As String
        Get
            Dim labelText As String = ""
            ' Falls back to "Finance Reply Email Organisation".
            If UserGetLabelDsc("FinanceReplyEmailOrganisation", labelText) = False Then
                labelText = XperiosLanguage.GetLanguageString("FinanceReplyEmailOrganisation", "Finance Reply Email Organisation")
            End If

            Return labelText
        End Get
    End Property
    Public ReadOnly Property FinanceReplyEmailOrganisation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinanceReplyEmailOrganisation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormModeEnum.Dsp Then
                        ' Display-mode rule: blank or Nothing hides, any other text shows.
                        If FinanceReplyEmailOrganisation = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FinanceReplyEmailOrganisation_ToolTip As String
        Get
            Dim info As String = UserDefinedToolTip("FinanceReplyEmailOrganisation")
            ' Language fallback keyed FinanceReplyEmailOrganisation_ToolTip.
            If info = "" Then
                info = XperiosLanguage.GetLanguageString("FinanceReplyEmailOrganisation_ToolTip", "Enter Finance Reply Email Organisation")
            End If
            Return info
        End Get
    End Property
    ''' <summary>
    ''' Integer column with no bounds applied in this file.
    ''' </summary>
    <VSEditor("tblConfiguration", "FinancialYearStartMonth")>
    Public Property FinancialYearStartMonth As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer placeholder of 1.
                Return 1
            End If

            If ItemModel Is Nothing Then
                ' Yields 0 when no model is loaded.
                Return Nothing
            End If

            Return ItemModel.FinancialYearStartMonth
        End Get
        Set(value As Integer)
            ' Whatever Integer arrives, 0 or 13 alike, is passed to ChangePropertyValue; no range
            ' rule is applied in this setter.
            If ItemModel Is Nothing Then
                Return
            End If

            Dim oldValue As Integer = ItemModel.FinancialYearStartMonth

            ' PropertyChanged is raised only on a reported change.
            If ChangePropertyValue(ItemModel.FinancialYearStartMonth, value, "FinancialYearStartMonth") Then
                RaisePropertyChanged("FinancialYearStartMonth")
            End If

            ' Old month value goes to PropertyModified regardless of the change result.
            PropertyModified("FinancialYearStartMonth", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property FinancialYearStartMonth_Label As String
        Get
            Dim labelText As String = ""
            ' Default label "Financial Year Start Month".
            If UserGetLabelDsc("FinancialYearStartMonth", labelText) = False Then
                labelText = XperiosLanguage.GetLanguageString("FinancialYearStartMonth", "Financial Year Start Month")
            End If

            Return labelText
        End Get
    End Property
    Public ReadOnly Property FinancialYearStartMonth_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FinancialYearStartMonth")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormModeEnum.Dsp Then
                        ' In Dsp mode a stored 0 hides the field, while 1 or 4 shows it; only zero
                        ' counts as empty for this Integer.
                        If FinancialYearStartMonth = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FinancialYearStartMonth_ToolTip As String
        Get
            Dim info As String = UserDefinedToolTip("FinancialYearStartMonth")
            ' Tooltip fallback keyed FinancialYearStartMonth_ToolTip.
            If info = "" Then
                info = XperiosLanguage.GetLanguageString("FinancialYearStartMonth_ToolTip", "Enter Financial Year Start Month")
            End If
            Return info
        End Get
    End Property
    ''' <summary>
    ''' 128-character column declared on the attribute.
    ''' </summary>
    <VSEditor("tblConfiguration", "FromEmail", maxLength:=128)>
    Public Property FromEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder text.
                Return "(FromEmail Value)"
            End If

            If ItemModel Is Nothing Then
                Return Nothing
            End If

            Return ItemModel.FromEmail
        End Get
        Set(value As String)
            ' A Nothing value leaves the stored sender address unchanged; "" is accepted.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            ' Old address captured before the change.
            Dim oldValue As String = ItemModel.FromEmail

            If ChangePropertyValue(ItemModel.FromEmail, value, "FromEmail") Then
                RaisePropertyChanged("FromEmail")
            End If

            ' Runs for every accepted assignment.
            PropertyModified("FromEmail", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property FromEmail_Label As String
        Get
            Dim labelText As String = ""
            ' Fallback label "From Email".
            If UserGetLabelDsc("FromEmail", labelText) = False Then
                labelText = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If

            Return labelText
        End Get
    End Property
    Public ReadOnly Property FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormModeEnum.Dsp Then
                        ' Dsp hides an empty or Nothing sender address; other modes always show
                        ' the field.
                        If FromEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FromEmail_ToolTip As String
        Get
            Dim info As String = UserDefinedToolTip("FromEmail")
            ' Language tooltip used when no user tooltip is set.
            If info = "" Then
                info = XperiosLanguage.GetLanguageString("FromEmail_ToolTip", "Enter From Email")
            End If
            Return info
        End Get
    End Property
    ''' <summary>
    ''' 128-character column declared on the attribute.
    ''' </summary>
    <VSEditor("tblConfiguration", "FTPHost", maxLength:=128)>
    Public Property FTPHost As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time placeholder.
                Return "(FTPHost Value)"
            End If

            If ItemModel Is Nothing Then
                Return Nothing
            End If

            Return ItemModel.FTPHost
        End Get
        Set(value As String)
            ' Nothing is ignored; an empty host string is accepted and stored through
            ' ChangePropertyValue.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            ' Captured before the change.
            Dim oldValue As String = ItemModel.FTPHost

            ' Notification only when ChangePropertyValue returns True.
            If ChangePropertyValue(ItemModel.FTPHost, value, "FTPHost") Then
                RaisePropertyChanged("FTPHost")
            End If

            PropertyModified("FTPHost", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property FTPHost_Label As String
        Get
            Dim labelText As String = ""
            ' Here the fallback label equals the key, "FTPHost", with no spaces inserted.
            If UserGetLabelDsc("FTPHost", labelText) = False Then
                labelText = XperiosLanguage.GetLanguageString("FTPHost", "FTPHost")
            End If

            Return labelText
        End Get
    End Property
    Public ReadOnly Property FTPHost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FTPHost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormModeEnum.Dsp Then
                        ' Dsp hides a blank host.
                        If FTPHost = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FTPHost_ToolTip As String
        Get
            Dim info As String = UserDefinedToolTip("FTPHost")
            ' Tooltip default is "Enter FTPHost".
            If info = "" Then
                info = XperiosLanguage.GetLanguageString("FTPHost_ToolTip", "Enter FTPHost")
            End If
            Return info
        End Get
    End Property
    ''' <summary>
    ''' 128-character column declared on the attribute.
    ''' </summary>
    <VSEditor("tblConfiguration", "FTPPassword", maxLength:=128)>
    Public Property FTPPassword As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer placeholder returned in place of the stored text.
                Return "(FTPPassword Value)"
            End If

            If ItemModel Is Nothing Then
                Return Nothing
            End If

            ' The stored string is returned as held by ItemModel.
            Return ItemModel.FTPPassword
        End Get
        Set(value As String)
            ' Nothing is ignored, so an empty string is the only way to blank this field through
            ' the binding.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            ' Old value captured for PropertyModified.
            Dim oldValue As String = ItemModel.FTPPassword

            If ChangePropertyValue(ItemModel.FTPPassword, value, "FTPPassword") Then
                RaisePropertyChanged("FTPPassword")
            End If

            ' Receives the previous value like every other setter here.
            PropertyModified("FTPPassword", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property FTPPassword_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("FTPPassword", labelText) = False Then
                ' Fallback label is "FTPPassword", the same as the key.
                labelText = XperiosLanguage.GetLanguageString("FTPPassword", "FTPPassword")
            End If

            Return labelText
        End Get
    End Property
    Public ReadOnly Property FTPPassword_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FTPPassword")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormModeEnum.Dsp Then
                        ' Dsp hides the field when the stored value is empty or Nothing.
                        If FTPPassword = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FTPPassword_ToolTip As String
        Get
            Dim info As String = UserDefinedToolTip("FTPPassword")
            ' Language fallback keyed FTPPassword_ToolTip.
            If info = "" Then
                info = XperiosLanguage.GetLanguageString("FTPPassword_ToolTip", "Enter FTPPassword")
            End If
            Return info
        End Get
    End Property
    ''' <summary>
    ''' Declared Long, while the other numeric fields in this block are Integer.
    ''' </summary>
    <VSEditor("tblConfiguration", "FTPPort")>
    Public Property FTPPort As Long
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer placeholder of 1.
                Return 1
            End If

            If ItemModel Is Nothing Then
                ' Return Nothing from a Long yields 0, so a missing model reads as port 0.
                Return Nothing
            End If

            Return ItemModel.FTPPort
        End Get
        Set(value As Long)
            ' No Nothing guard is needed for a Long.
            If ItemModel Is Nothing Then
                Return
            End If

            ' Old port captured before the change.
            Dim oldValue As Long = ItemModel.FTPPort

            ' Notification gated on ChangePropertyValue's result.
            If ChangePropertyValue(ItemModel.FTPPort, value, "FTPPort") Then
                RaisePropertyChanged("FTPPort")
            End If

            ' Runs whether or not the port changed.
            PropertyModified("FTPPort", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property FTPPort_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("FTPPort", labelText) = False Then
                ' Fallback label "FTPPort".
                labelText = XperiosLanguage.GetLanguageString("FTPPort", "FTPPort")
            End If

            Return labelText
        End Get
    End Property
    Public ReadOnly Property FTPPort_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FTPPort")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormModeEnum.Dsp Then
                        ' Comparing a Long with Nothing means comparing with 0: in Dsp mode port 0
                        ' hides the field and port 21 shows it.
                        If FTPPort = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FTPPort_ToolTip As String
        Get
            Dim info As String = UserDefinedToolTip("FTPPort")
            ' Default tooltip "Enter FTPPort".
            If info = "" Then
                info = XperiosLanguage.GetLanguageString("FTPPort_ToolTip", "Enter FTPPort")
            End If
            Return info
        End Get
    End Property
    ''' <summary>
    ''' 128-character column declared on the attribute.
    ''' </summary>
    <VSEditor("tblConfiguration", "FTPUsername", maxLength:=128)>
    Public Property FTPUsername As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer placeholder.
                Return "(FTPUsername Value)"
            End If

            If ItemModel Is Nothing Then
                Return Nothing
            End If

            Return ItemModel.FTPUsername
        End Get
        Set(value As String)
            ' Nothing leaves the stored username unchanged.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            ' Captured before ChangePropertyValue.
            Dim oldValue As String = ItemModel.FTPUsername

            If ChangePropertyValue(ItemModel.FTPUsername, value, "FTPUsername") Then
                RaisePropertyChanged("FTPUsername")
            End If

            ' Called for every accepted assignment.
            PropertyModified("FTPUsername", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property FTPUsername_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("FTPUsername", labelText) = False Then
                ' Fallback label equals the key.
                labelText = XperiosLanguage.GetLanguageString("FTPUsername", "FTPUsername")
            End If

            Return labelText
        End Get
    End Property
    Public ReadOnly Property FTPUsername_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FTPUsername")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormModeEnum.Dsp Then
                        ' Dsp hides a blank username.
                        If FTPUsername = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FTPUsername_ToolTip As String
        Get
            Dim info As String = UserDefinedToolTip("FTPUsername")
            ' Default tooltip "Enter FTPUsername".
            If info = "" Then
                info = XperiosLanguage.GetLanguageString("FTPUsername_ToolTip", "Enter FTPUsername")
            End If
            Return info
        End Get
    End Property
    ''' <summary>
    ''' Longest column in this block at 1000 characters, again declared only on the attribute.
    ''' </summary>
    <VSEditor("tblConfiguration", "GiftAidAgreeText", maxLength:=1000)>
    Public Property GiftAidAgreeText As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer placeholder.
                Return "(GiftAidAgreeText Value)"
            End If

            If ItemModel Is Nothing Then
                Return Nothing
            End If

            Return ItemModel.GiftAidAgreeText
        End Get
        Set(value As String)
            ' Nothing is ignored; "" passes through.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            ' Old text captured for PropertyModified.
            Dim oldValue As String = ItemModel.GiftAidAgreeText

            If ChangePropertyValue(ItemModel.GiftAidAgreeText, value, "GiftAidAgreeText") Then
                RaisePropertyChanged("GiftAidAgreeText")
            End If

            ' Runs even when the text is unchanged.
            PropertyModified("GiftAidAgreeText", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property GiftAidAgreeText_Label As String
        Get
            Dim labelText As String = ""
            ' Default label "Gift Aid Agree Text".
            If UserGetLabelDsc("GiftAidAgreeText", labelText) = False Then
                labelText = XperiosLanguage.GetLanguageString("GiftAidAgreeText", "Gift Aid Agree Text")
            End If

            Return labelText
        End Get
    End Property
    Public ReadOnly Property GiftAidAgreeText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GiftAidAgreeText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormModeEnum.Dsp Then
                        ' Dsp hides the field when the text is empty or Nothing.
                        If GiftAidAgreeText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property GiftAidAgreeText_ToolTip As String
        Get
            Dim info As String = UserDefinedToolTip("GiftAidAgreeText")
            ' Language fallback keyed GiftAidAgreeText_ToolTip.
            If info = "" Then
                info = XperiosLanguage.GetLanguageString("GiftAidAgreeText_ToolTip", "Enter Gift Aid Agree Text")
            End If
            Return info
        End Get
    End Property
    ''' <summary>
    ''' 1000-character column declared on the attribute, separate from GiftAidAgreeText.
    ''' </summary>
    <VSEditor("tblConfiguration", "GiftAidDisagreeText", maxLength:=1000)>
    Public Property GiftAidDisagreeText As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Designer placeholder.
                Return "(GiftAidDisagreeText Value)"
            End If

            If ItemModel Is Nothing Then
                Return Nothing
            End If

            Return ItemModel.GiftAidDisagreeText
        End Get
        Set(value As String)
            ' Nothing is ignored, as in every string setter here.
            If value Is Nothing OrElse ItemModel Is Nothing Then
                Return
            End If

            ' Old text captured before the change.
            Dim oldValue As String = ItemModel.GiftAidDisagreeText

            If ChangePropertyValue(ItemModel.GiftAidDisagreeText, value, "GiftAidDisagreeText") Then
                RaisePropertyChanged("GiftAidDisagreeText")
            End If

            ' Reports the previous text on every accepted assignment.
            PropertyModified("GiftAidDisagreeText", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property GiftAidDisagreeText_Label As String
        Get
            Dim labelText As String = ""
            ' Default label "Gift Aid Disagree Text".
            If UserGetLabelDsc("GiftAidDisagreeText", labelText) = False Then
                labelText = XperiosLanguage.GetLanguageString("GiftAidDisagreeText", "Gift Aid Disagree Text")
            End If

            Return labelText
        End Get
    End Property
    Public ReadOnly Property GiftAidDisagreeText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GiftAidDisagreeText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.FormModeEnum.Dsp Then
                        ' Dsp hides empty or Nothing text; other modes show it so it can be
                        ' entered.
                        If GiftAidDisagreeText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property GiftAidDisagreeText_ToolTip As String
        Get
            Dim info As String = UserDefinedToolTip("GiftAidDisagreeText")
            ' Language fallback keyed GiftAidDisagreeText_ToolTip.
            If info = "" Then
                info = XperiosLanguage.GetLanguageString("GiftAidDisagreeText_ToolTip", "Enter Gift Aid Disagree Text")
            End If
            Return info
        End Get
    End Property
#End Region

End Class
