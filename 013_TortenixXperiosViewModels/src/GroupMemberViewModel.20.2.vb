Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel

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
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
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
























    Public ReadOnly Property Debtor_InstallmentOption_MonthlyInstallments_Visible As Boolean
        Get
            'Use a switch/case block around a call to UserCodeCheckVisibility,
            'put custom code around the standard responses to show/hide the control
            Select Case Me.UserCodeCheckVisibility("Debtor_InstallmentOption_MonthlyInstallments")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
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
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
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






















End Class
