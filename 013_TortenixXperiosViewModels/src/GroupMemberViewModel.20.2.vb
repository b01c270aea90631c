Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Gets/sets the Debtor that this record is associated with.
    ''' </summary>
    Public Property Debtor_DebtorLK As LKDebtorViewModel
        Get
            'If the debtor ID is nothing, then return nothing
            If Me.Debtor Is Nothing Then
                ' Clearing the Debtor ID also drops the cached lookup. Every Debtor_ property
                ' below then falls back to Nothing, empty text or zero.
                m_Debtor_DebtorLK = Nothing
            ElseIf m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Me.Debtor Then
                'If the debtor ID has changed from the currently loaded debtor,
                'then load the new debtor
                Task.Run(
                    Async Function() As Task
                    End Function)
            End If

            'Return the debtor that was found
            Return m_Debtor_DebtorLK
        End Get
        Set(value As LKDebtorViewModel)
            ' The cached lookup is stored before Debtor is updated to its ID. Afterwards the
            ' getter finds a lookup whose ID matches Debtor and returns it as it is.
            m_Debtor_DebtorLK = value
            ' Assigning Nothing stops here. Only the cached lookup is cleared, and Debtor and the
            ' modified flags keep their values, so this path never marks the record as changed.
            If m_Debtor_DebtorLK IsNot Nothing Then
                ' Debtor is copied from the lookup only when it differs, so assigning the same
                ' debtor again leaves the record unmodified. The Is Nothing test catches an unset
                ' Debtor, for which the inequality alone may not come out True.
                If Me.Debtor <> m_Debtor_DebtorLK.ID OrElse Me.Debtor Is Nothing Then
                    Me.Debtor = m_Debtor_DebtorLK.ID
                    ' Only one flag is set. An attached record marks its parent collection as
                    ' modified and leaves its own flag alone. A detached record marks itself.
                    If Me.Attached Then
                        'If the view model is part of a collection, mark the collection modified
                        Me.ParentCollection.Modified = True
                    Else
                        'Also mark the viewmodel as modified
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            'As a rule, label properties must cover the translated string, by default the field name
            'MUST be specified so that the language editor will show the default text if no translation
            'has been set
            Dim result As String = ""
            ' The override from UserGetLabelDsc wins. The language lookup uses the key "Archive",
            ' not the property name, with "Archive" as its default text.
            If Not Me.UserGetLabelDsc("Bursary2_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Bursary2_Archive")
                ' The key passed to UserCodeCheckVisibility is a plain string. Renaming this
                ' property leaves the key unchanged.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        ' No mode-specific test exists here, so every view mode shows the field.
                        Case Else
                            Return True
                    End Select
                ' Any result outside the three known values hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_DisplayName As String
        Get
            ' In the designer no debtor is loaded, so each value property returns a placeholder
            ' instead of reading Debtor_DebtorLK.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If
            ' The null-conditional gives Nothing when no debtor lookup is loaded.
            Return Me.Debtor_DebtorLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The attribute names column AccountNo of tblDebtor with a 30-character limit. The property
    ''' itself is read-only and only mirrors the loaded debtor.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AccountNo Value)"
            End If
            Return Me.Debtor_DebtorLK?.AccountNo
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            'As a rule, label properties must cover the translated string, by default the field name
            'MUST be specified so that the language editor will show the default text if no translation
            'has been set
            Dim result As String = ""
            ' UserGetLabelDsc is tried first. If it supplies nothing, the language string keyed
            ' "AccountNo" is used, and "Account No" shows when no translation exists.
            If Not Me.UserGetLabelDsc("Debtor_AccountNo", result) Then
                result = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        ' EditNotes is the only mode that can hide this field, and only when it is
                        ' empty. All other modes show it.
                        Case TortenixCoreEnums.ViewModeEnum.EditNotes
                            ' VB compares a Nothing string as equal to "". In EditNotes mode the
                            ' field is therefore hidden both when no debtor is loaded and when the
                            ' account number is blank.
                            If Me.Debtor_AccountNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' An unrecognised visibility result hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode sample code. Debtor_DebtorStatus_Formatted maps it to "Closed".
                Return "C"
            End If
            ' Nothing when no debtor is loaded. The formatted property then returns empty text.
            Return Me.Debtor_DebtorLK?.DebtorStatus
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim result As String = ""
            ' A value from UserGetFormattedValue takes priority. The code mapping below runs only
            ' when it returns False.
            If Not Me.UserGetFormattedValue("Debtor_DebtorStatus", result) Then
                ' Nothing gives empty text, the same result as an unknown code.
                If Me.Debtor_DebtorStatus Is Nothing Then
                    result = ""
                Else
                    ' Codes are matched exactly, and any code other than C, H or N gives empty
                    ' text. These captions are fixed strings and are not looked up through
                    ' XperiosLanguage.
                    Select Case Me.Debtor_DebtorStatus
                        Case "C"
                            Return "Closed"
                        Case "H"
                            Return "Held"
                        Case "N"
                            Return "Normal"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            'As a rule, label properties must cover the translated string, by default the field name
            'MUST be specified so that the language editor will show the default text if no translation
            'has been set
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DebtorStatus", result) Then
                result = XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditNotes
                            ' Same Nothing-equals-"" rule as the account number: a missing debtor
                            ' hides the status in EditNotes mode.
                            If Me.Debtor_DebtorStatus = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                ' Each status choice has its own key, so Closed, Held and Normal can be hidden
                ' separately. This property does not look at the current status value.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Me.Debtor_DebtorLK?.DebtAllowanceDate
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim result As String = ""
            ' Only when no override is supplied is the date formatted here.
            If Not Me.UserGetFormattedValue("Debtor_DebtAllowanceDate", result) Then
                ' A missing date leaves result as empty text, so the field shows blank rather than
                ' a default date.
                If Me.Debtor_DebtAllowanceDate Is Nothing Then
                Else
                    ' The format gives a two-digit day, the abbreviated month name from the UI
                    ' culture and a two-digit year. The design-mode value shows as 01-Jan-00 under
                    ' an English culture.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DebtAllowanceDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            'As a rule, label properties must cover the translated string, by default the field name
            'MUST be specified so that the language editor will show the default text if no translation
            'has been set
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DebtAllowanceDate", result) Then
                result = XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditNotes
                            ' Date fields test for Nothing rather than empty text. In EditNotes
                            ' mode an unset date hides the field.
                            If Me.Debtor_DebtAllowanceDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DebtAllowanceNotes Value)"
            End If
            Return Me.Debtor_DebtorLK?.DebtAllowanceNotes
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            'As a rule, label properties must cover the translated string, by default the field name
            'MUST be specified so that the language editor will show the default text if no translation
            'has been set
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DebtAllowanceNotes", result) Then
                result = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditNotes
                            ' A Nothing note compares equal to "", so a missing debtor hides the
                            ' notes in EditNotes mode.
                            If Me.Debtor_DebtAllowanceNotes = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode sample code. Debtor_InstallmentOption_Formatted maps it to "On
                ' Application Or Offer".
                Return "A"
            End If
            Return Me.Debtor_DebtorLK?.InstallmentOption
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim result As String = ""
            ' A value from UserGetFormattedValue takes priority over the code mapping below.
            If Not Me.UserGetFormattedValue("Debtor_InstallmentOption", result) Then
                If Me.Debtor_InstallmentOption Is Nothing Then
                    result = ""
                Else
                    ' Any code other than A, I, M or T gives empty text. The captions are fixed
                    ' strings and are not passed through XperiosLanguage.
                    Select Case Me.Debtor_InstallmentOption
                        Case "A"
                            Return "On Application Or Offer"
                        Case "I"
                            Return "On Invoice"
                        Case "M"
                            Return "Monthly Installments"
                        Case "T"
                            Return "Termly Installments"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            'As a rule, label properties must cover the translated string, by default the field name
            'MUST be specified so that the language editor will show the default text if no translation
            'has been set
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_InstallmentOption", result) Then
                result = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditNotes
                            ' The empty-text test also covers a missing debtor, since Nothing
                            ' equals "" in VB string comparison.
                            If Me.Debtor_InstallmentOption = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
                ' Like the status options, each installment choice has its own key and ignores the
                ' current InstallmentOption value.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_MonthlyInstallments_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_InstallmentOption_MonthlyInstallments")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_TermlyInstallments_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_InstallmentOption_TermlyInstallments")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDSortCode Value)"
            End If
            Return Me.Debtor_DebtorLK?.DDSortCode
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            'As a rule, label properties must cover the translated string, by default the field name
            'MUST be specified so that the language editor will show the default text if no translation
            'has been set
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDSortCode", result) Then
                result = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_DDSortCode")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditNotes
                            ' The empty-text test also hides the sort code in EditNotes mode when
                            ' no debtor is loaded.
                            If Me.Debtor_DDSortCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDAccountNo Value)"
            End If
            Return Me.Debtor_DebtorLK?.DDAccountNo
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            'As a rule, label properties must cover the translated string, by default the field name
            'MUST be specified so that the language editor will show the default text if no translation
            'has been set
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDAccountNo", result) Then
                result = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditNotes
                            ' Same rule as the sort code: a blank or missing account number hides
                            ' the field in EditNotes mode.
                            If Me.Debtor_DDAccountNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDAccountName Value)"
            End If
            Return Me.Debtor_DebtorLK?.DDAccountName
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            'As a rule, label properties must cover the translated string, by default the field name
            'MUST be specified so that the language editor will show the default text if no translation
            'has been set
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDAccountName", result) Then
                result = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_DDAccountName")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditNotes
                            ' A blank or missing account name hides the field in EditNotes mode.
                            If Me.Debtor_DDAccountName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode sample amount. Formatted as currency it shows as 1.00 with the
                ' current culture's symbol.
                Return 1D
            End If
            ' With no debtor loaded this returns 0 rather than Nothing, so the amount always has a
            ' value to format.
            Return If(Me.Debtor_DebtorLK?.DDAmount, 0D)
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim result As String = ""
            ' Debtor_DDAmount is never Nothing, so without an override this always returns
            ' formatted text, "0.00" with a currency symbol when no debtor is loaded.
            If Not Me.UserGetFormattedValue("Debtor_DDAmount", result) Then
                ' The current culture supplies the currency symbol and separators; for example,
                ' 1234.5 shows as £1,234.50 under en-GB. The date properties use CurrentUICulture
                ' instead, so the two can differ.
                Return String.Format("{0:c}", Me.Debtor_DDAmount)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            'As a rule, label properties must cover the translated string, by default the field name
            'MUST be specified so that the language editor will show the default text if no translation
            'has been set
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDAmount", result) Then
                ' The default text here is the key itself, so an untranslated label reads
                ' "DDAmount".
                result = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_DDAmount")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditNotes
                            ' Debtor_DDAmount turns a missing lookup into 0. In EditNotes mode a
                            ' zero amount and an absent debtor both hide the field, and the two
                            ' cases cannot be told apart here.
                            If Me.Debtor_DDAmount = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDRef Value)"
            End If
            Return Me.Debtor_DebtorLK?.DDRef
        End Get
    End Property

    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            'As a rule, label properties must cover the translated string, by default the field name
            'MUST be specified so that the language editor will show the default text if no translation
            'has been set
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDRef", result) Then
                ' The default text is the key itself, so an untranslated label reads "DDRef".
                result = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_DDRef")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditNotes
                            ' A blank or missing reference hides the field in EditNotes mode.
                            If Me.Debtor_DDRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Return Me.Debtor_DebtorLK?.DDStartDate
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("Debtor_DDStartDate", result) Then
                ' A missing start date leaves result as empty text.
                If Me.Debtor_DDStartDate Is Nothing Then
                Else
                    ' Same format and culture as Debtor_DebtAllowanceDate_Formatted, so both dates
                    ' read alike.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDStartDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            'As a rule, label properties must cover the translated string, by default the field name
            'MUST be specified so that the language editor will show the default text if no translation
            'has been set
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Debtor_DDStartDate", result) Then
                result = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_DDStartDate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    'When never visible, no further processing is required
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    'If always visible, no futher processing is required
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAccordingToMode
                    'If visible based on the view mode, then add view mode specific tests...
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.EditNotes
                            ' An unset start date hides the field in EditNotes mode, the same rule
                            ' as the debt allowance date.
                            If Me.Debtor_DDStartDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


End Class
