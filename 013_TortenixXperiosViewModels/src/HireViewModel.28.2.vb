' Exposes fields of two linked invoice-line lookups on the hire view model, each as a value, a
' label, a visibility flag and sometimes a formatted string. Values are read through the cached
' lookup objects Term5InvoiceLineID_DLInvoiceLineLK and Term6InvoiceLineID_DLInvoiceLineLK, so
' they are empty until the matching lookup is loaded. Labels, formatting and visibility first ask
' user code for an override and fall back to built-in rules only when none is given. For Term6,
' awaiting EnsureTerm6InvoiceLineID_DLInvoiceLineLKLoadedAsync before reading dependent values
' avoids the getter's fire-and-forget reload returning a stale or empty lookup.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel

#Region "Term5InvoiceLineID_SourceType"
    Public ReadOnly Property Term5InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            ' Uses the same visibility pattern as every _Visible property here: user code can
            ' force hidden or visible; with no override the core rule applies; any other result
            ' hides the field. For the source-type flags the core rule always shows the field.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoCodeNoOverrideProcessCoreCondition
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            ' The core rule always shows the field, as for the other source-type flags.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_SchoolContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoCodeNoOverrideProcessCoreCondition
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            ' When user code gives no override, the field is always shown.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoCodeNoOverrideProcessCoreCondition
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            ' When user code gives no override, the field is always shown.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoCodeNoOverrideProcessCoreCondition
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_SourceID"
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term5InvoiceLineID_SourceID As System.Nullable(Of System.Guid)
        Get
            ' In the designer, returns a fixed sample GUID so bound controls have something to
            ' show without a loaded lookup.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional read yields Nothing while the lookup is not loaded, which the
            ' visibility rule below treats as no value.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.SourceID
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SourceID_Label As String
        Get
            Dim Label As String = ""
            ' UserGetLabelDsc fills Label by reference and returns True when user code supplies a
            ' label; otherwise the localised string for key "SourceID" is used, with "Source ID"
            ' as its default text.
            If Not UserGetLabelDsc("Term5InvoiceLineID_SourceID", Label) Then Label = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            Return Label
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoCodeNoOverrideProcessCoreCondition
                    ' In View mode an empty field is hidden, so a line with no SourceID shows no
                    ' blank row; in any other mode it stays visible so it can be filled.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'No Overide - So Check for Core Condition...
                        If Not Term5InvoiceLineID_SourceID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_ActivityRate"
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term5InvoiceLineID_ActivityRate As System.Nullable(Of System.Guid)
        Get
            ' In the designer, returns a fixed sample GUID rather than touching the lookup.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns Nothing when the lookup is not loaded or has no rate.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.ActivityRate
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_ActivityRate_Label As String
        Get
            Dim Label As String = ""
            ' Falls back to the localised "ActivityRate" string when user code supplies no label.
            If Not UserGetLabelDsc("Term5InvoiceLineID_ActivityRate", Label) Then Label = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            Return Label
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoCodeNoOverrideProcessCoreCondition
                    ' Hidden only in View mode and only when ActivityRate has no value; shown in
                    ' other modes.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'No Overide - So Check for Core Condition...
                        If Not Term5InvoiceLineID_ActivityRate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_PupilID"
    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term5InvoiceLineID_PupilID As System.Nullable(Of System.Guid)
        Get
            ' In the designer, returns a fixed sample GUID.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term5InvoiceLineID_DLInvoiceLineLK?.PupilID
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_PupilID_Label As String
        Get
            Dim Label As String = ""
            ' Falls back to the localised "PupilID" string, defaulting to "Pupil ID".
            If Not UserGetLabelDsc("Term5InvoiceLineID_PupilID", Label) Then Label = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return Label
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoCodeNoOverrideProcessCoreCondition
                    ' Hides the pupil field when viewing a line with no pupil; edit modes always
                    ' show it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'No Overide - So Check for Core Condition...
                        If Not Term5InvoiceLineID_PupilID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_PaidValue"
    <VSEditor("tblDLInvoiceLine", "PaidValue")>
    Public ReadOnly Property Term5InvoiceLineID_PaidValue As Decimal
        Get
            ' Returns 1 in the designer so the currency formatting below has a non-zero sample to
            ' display.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term5InvoiceLineID_DLInvoiceLineLK?.PaidValue
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_PaidValue_Formatted As String
        Get
            Dim Formatted As String = ""
            ' User code can replace the text; otherwise "{0:c}" formats with the current culture's
            ' currency rules, e.g. 12.5 becomes "$12.50" under en-US.
            If Not UserGetFormattedValue("Term5InvoiceLineID_PaidValue", Formatted) Then Formatted = String.Format("{0:c}", Term5InvoiceLineID_PaidValue)
            Return Formatted
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_PaidValue_Label As String
        Get
            Dim Label As String = ""
            ' Falls back to the localised "PaidValue" string, defaulting to "Paid Value".
            If Not UserGetLabelDsc("Term5InvoiceLineID_PaidValue", Label) Then Label = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            Return Label
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoCodeNoOverrideProcessCoreCondition
                    ' For the decimal field, zero stands for no value: in View mode a paid value
                    ' of 0 hides the field, while 0.01 shows it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'No Overide - So Check for Core Condition...
                        If Term5InvoiceLineID_PaidValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID_Reference"
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term5InvoiceLineID_Reference As String
        Get
            ' Returns visible placeholder text in the designer.
            If Bootstrapper.IsDesignMode Then Return "(Reference Value)"
            ' Yields Nothing when the lookup is not loaded.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.Reference
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Reference_Label As String
        Get
            Dim Label As String = ""
            ' Falls back to the localised "Reference" string.
            If Not UserGetLabelDsc("Term5InvoiceLineID_Reference", Label) Then Label = XperiosLanguage.GetLanguageString("Reference", "Reference")
            Return Label
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Reference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoCodeNoOverrideProcessCoreCondition
                    ' In View mode the reference is hidden when empty; VB string equality treats
                    ' Nothing as equal to "", so an unloaded lookup hides it too.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'No Overide - So Check for Core Condition...
                        If Term5InvoiceLineID_Reference = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term6InvoiceLineID_DLInvoiceLineLK"
    ''' <summary>
    ''' Loads the Term6 lookup only when needed: no key means nothing to load, and a cached lookup
    ''' whose ID already equals the key is reused. Unlike the property getter, this awaits the load,
    ''' so callers can read the lookup afterwards.
    ''' </summary>
    Public Async Function EnsureTerm6InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        If Not Term6InvoiceLineID.HasValue Then Exit Function
        ' A cached lookup with a different ID means the key changed since the last load, so
        ' execution falls through to reload.
        If m_Term6InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
            If m_Term6InvoiceLineID_DLInvoiceLineLK.ID = Term6InvoiceLineID Then Exit Function  'Already ensured
        End If
        Await Term6InvoiceLineID_DLInvoiceLineLKLoadAsync()
    End Function
    ''' <summary>
    ''' Gets the cached Term6 invoice-line lookup, or sets it and copies its ID back into the key.
    ''' </summary>
    Public Property Term6InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            ' The getter never waits. When the key is set but the cache is missing or holds
            ' another ID, it starts a background load and returns the current cached value at
            ' once, which may be Nothing or the previous line.
            If Term6InvoiceLineID.HasValue Then
                If m_Term6InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                    If m_Term6InvoiceLineID_DLInvoiceLineLK.ID <> Term6InvoiceLineID Then Call Task.Run(Async Function() Await Term6InvoiceLineID_DLInvoiceLineLKLoadAsync())
                Else
                    Call Task.Run(Async Function() Await Term6InvoiceLineID_DLInvoiceLineLKLoadAsync())
                End If
            Else
                ' With no key, the cache is cleared so a stale lookup is not returned.
                m_Term6InvoiceLineID_DLInvoiceLineLK = Nothing
            End If
            Return m_Term6InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(ByVal NewLKModel As LKDLInvoiceLineViewModel)
            ' Assigning Nothing only clears the cache and leaves the key as it was; the next get
            ' then reloads if the key still has a value.
            m_Term6InvoiceLineID_DLInvoiceLineLK = NewLKModel
            If m_Term6InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                ' The explicit HasValue test is needed because comparing a Nothing key with <>
                ' gives Nothing, which If treats as False; without it, setting a lookup on an
                ' empty key would not store its ID.
                If Term6InvoiceLineID <> m_Term6InvoiceLineID_DLInvoiceLineLK.ID OrElse Not Term6InvoiceLineID.HasValue Then
                    'Store the Lookup Keys in the View Model
                    Term6InvoiceLineID = m_Term6InvoiceLineID_DLInvoiceLineLK.ID
                    ' A change of key marks the owning collection as modified when this model is
                    ' attached to one; otherwise the model itself is marked.
                    If Attached Then ParentCollection.Modified = True Else Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Term6InvoiceLineID_DisplayName As String
        Get
            ' Placeholder text for the designer; at run time this is Nothing until the lookup is
            ' loaded.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return Term6InvoiceLineID_DLInvoiceLineLK?.DisplayName
        End Get
    End Property

#Region "Term6InvoiceLineID_TransID"
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term6InvoiceLineID_TransID As System.Guid
        Get
            ' In the designer, returns a fixed sample GUID.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads through the Term6 getter, which may start a background load and return a value
            ' from the previous lookup.
            Return Term6InvoiceLineID_DLInvoiceLineLK?.TransID
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_TransID_Label As String
        Get
            Dim Label As String = ""
            ' Falls back to the localised "TransID" string, defaulting to "Trans ID".
            If Not UserGetLabelDsc("Term6InvoiceLineID_TransID", Label) Then Label = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            Return Label
        End Get
    End Property
    Public ReadOnly Property Term6InvoiceLineID_TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverideForceVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NoCodeNoOverrideProcessCoreCondition
                    ' Both branches return True, so without a user override TransID is shown in
                    ' every view mode, even when empty.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Term6InvoiceLineID_TransLineNo"
#End Region

#Region "Term6InvoiceLineID_VATCode"
#End Region

#Region "Term6InvoiceLineID_VATRate"
#End Region

#Region "Term6InvoiceLineID_Cost"
#End Region

#Region "Term6InvoiceLineID_Subsidy"
#End Region

#Region "Term6InvoiceLineID_SubsidyAmt"
#End Region

#Region "Term6InvoiceLineID_SubsidyTransLineID"
#End Region

#End Region

End Class
