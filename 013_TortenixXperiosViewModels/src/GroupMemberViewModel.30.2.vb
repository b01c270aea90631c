' Exposes the invoice line reached through Term5InvoiceLineID on the group member view model,
' along with read-only columns taken from that line. The synchronous accessor keeps a cached
' LKDLInvoiceLineViewModel and drops it whenever the ID has no value. Assigning a lookup writes
' its ID back and flags the change, either on the member or, when attached, on its parent
' collection. Each column property reads through that accessor at run time and returns a fixed
' placeholder in design mode. The _Formatted, _Label and _Visible companions first ask the user
' hooks, keyed by the column's property name, and otherwise fall back to built-in formatting,
' language strings or view-mode rules.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel

#Region "Term4InvoiceLineID_Reference (readonly)"
#End Region

#Region "Related LK Object - Term5InvoiceLineID"


#Region "Async Accessor - Term5InvoiceLineID_DLInvoiceLineLK"
#End Region

#Region "Synchronous Accessor - Term5InvoiceLineID_DLInvoiceLineLK"
    ''' <summary>
    ''' Cached lookup behind the accessor. It matches the member only while its ID equals
    ''' Term5InvoiceLineID. The setter writes it, and the getter clears it when the ID has no value.
    ''' </summary>
    Private m_Term5InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel = Nothing
    Public Property Term5InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            ' With no ID the cache is discarded, so the getter returns Nothing. With an ID the
            ' getter returns whatever the field holds when called, which may be Nothing or the
            ' lookup last assigned through the setter.
            If Term5InvoiceLineID.HasValue Then
                ' This branch is entered only when nothing is cached or the cached lookup carries
                ' a different ID, for example cache ID A while Term5InvoiceLineID is B.
                If m_Term5InvoiceLineID_DLInvoiceLineLK Is Nothing OrElse m_Term5InvoiceLineID_DLInvoiceLineLK.ID <> Term5InvoiceLineID Then
                    Task.Run(Async Function() As Task
                                 Return
                             End Function)
                End If
            Else
                m_Term5InvoiceLineID_DLInvoiceLineLK = Nothing
            End If
            Return m_Term5InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(value As LKDLInvoiceLineViewModel)
            ' The field is stored before any check. Assigning Nothing therefore clears the cache
            ' but leaves Term5InvoiceLineID and both modified flags untouched.
            m_Term5InvoiceLineID_DLInvoiceLineLK = value
            If Not m_Term5InvoiceLineID_DLInvoiceLineLK Is Nothing Then
                ' Comparing against a nullable ID gives Nothing when Term5InvoiceLineID has no
                ' value, so the result is held in a Boolean?. For example, ID Nothing and lookup
                ' ID X give Nothing here, the next check turns that into True, and X is then
                ' written to Term5InvoiceLineID.
                Dim blnIsModified As Boolean? = Term5InvoiceLineID <> m_Term5InvoiceLineID_DLInvoiceLineLK.ID
                If Term5InvoiceLineID Is Nothing Then
                    blnIsModified = True
                End If
                ' A Boolean? holding Nothing counts as false in this test, which is why the
                ' override above is needed. Equal IDs skip the block, so reassigning the same
                ' lookup marks nothing modified.
                If blnIsModified Then
                    'assign the new value
                    Term5InvoiceLineID = m_Term5InvoiceLineID_DLInvoiceLineLK.ID
                    'Set the record modified if this is a linked record.
                    If [Attached] Then
                        ' When attached, only the parent collection's flag is set, and this
                        ' record's own Modified flag stays as it was.
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If

        End Set
    End Property
#End Region

#End Region

#Region "LK_ColumnView_DisplayName"
    Public ReadOnly Property Term5InvoiceLineID_DisplayName As String
        Get
            ' Design mode returns a literal placeholder without touching the lookup. At run time
            ' the null-conditional yields Nothing when no lookup is cached.
            If Bootstrapper.IsDesignMode Then
                Return ("(DisplayName)")
            Else
                Return Term5InvoiceLineID_DLInvoiceLineLK?.DisplayName
            End If
        End Get
    End Property
#End Region

#Region "TransID (readonly)"
#End Region


#Region "TransLineNo (readonly)"
#End Region

#Region "VATCode (readonly)"
#End Region


#Region "VATRate (readonly)"
    ''' <summary>
    ''' Outside design mode the rate comes straight from whatever lookup the accessor currently
    ''' returns, since nothing is loaded here. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term5InvoiceLineID_VATRate As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return (1)
            Else
                Return Term5InvoiceLineID_DLInvoiceLineLK?.VATRate
            End If
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_VATRate_Formatted As String
        Get
            Dim strResponse As String = ""

            ' The user hook gets the first chance to supply text. Only when it returns False is
            ' the rate formatted with plain {0}, so 20 becomes "20" with no percent sign or fixed
            ' decimals.
            If (Not UserGetFormattedValue("Term5InvoiceLineID_VATRate", strResponse)) Then
                strResponse = String.Format("{0}", Term5InvoiceLineID_VATRate)
            End If
            Return ((strResponse))
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_VATRate_Label As String
        Get
            Dim strResponse As String = ""

            ' Labels resolve in order: the user label hook first, then the language string keyed
            ' "VATRate", with "VATRate" also passed as the second argument.
            If (Not UserGetLabelDsc("Term5InvoiceLineID_VATRate", strResponse)) Then
                strResponse = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return strResponse
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
                    ' In the Inherit case the result depends on data only in list view, where a
                    ' rate of 0 gives False and any other rate gives True. Other view modes give
                    ' True.
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.List) Then
                        If Term5InvoiceLineID_VATRate = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any visibility result not matched by the cases above gives False.
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region


#Region "Cost (readonly)"
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term5InvoiceLineID_Cost As Decimal
        Get
            ' Same pattern as VATRate, but as a Decimal: design mode returns 1, and run time reads
            ' the cached lookup's Cost.
            If Bootstrapper.IsDesignMode Then
                Return (1)
            Else
                Return Term5InvoiceLineID_DLInvoiceLineLK?.Cost
            End If
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Cost_Formatted As String
        Get
            Dim strResponse As String = ""

            If (Not UserGetFormattedValue("Term5InvoiceLineID_Cost", strResponse)) Then
                ' Without a hook value, {0:c} applies the current culture's currency format, so
                ' 12.5 under en-GB becomes "£12.50".
                strResponse = String.Format("{0:c}", Term5InvoiceLineID_Cost)
            End If
            Return ((strResponse))
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Cost_Label As String
        Get
            Dim strResponse As String = ""

            ' Falls back to the language string keyed "Cost" only when the user label hook
            ' supplies nothing.
            If (Not UserGetLabelDsc("Term5InvoiceLineID_Cost", strResponse)) Then
                strResponse = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return strResponse
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.List) Then
                        ' In list view a zero cost gives False and a cost such as 3.40 gives True.
                        ' Outside list view the amount is not examined.
                        If Term5InvoiceLineID_Cost = 0 Then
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
            Return True
        End Get
    End Property
#End Region


#Region "Subsidy (readonly)"
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term5InvoiceLineID_Subsidy As Guid?
        Get
            ' This column is a nullable Guid, so it has label and visibility companions but no
            ' _Formatted one. Design mode returns a fixed parsed Guid.
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                Return Term5InvoiceLineID_DLInvoiceLineLK?.Subsidy
            End If
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Subsidy_Label As String
        Get
            Dim strResponse As String = ""

            ' The label comes from the user hook when it answers, otherwise from the language
            ' string keyed "Subsidy".
            If (Not UserGetLabelDsc("Term5InvoiceLineID_Subsidy", strResponse)) Then
                strResponse = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return strResponse
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.List) Then
                        ' For this nullable column the list-view test is Is Nothing rather than a
                        ' comparison with zero, so any assigned Guid gives True.
                        If Term5InvoiceLineID_Subsidy Is Nothing Then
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
            Return True
        End Get
    End Property
#End Region


#Region "SubsidyAmt (readonly)"
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt As Decimal
        Get
            ' Design mode returns 1. At run time the amount is read from the cached lookup in the
            ' same way as Cost.
            If Bootstrapper.IsDesignMode Then
                Return (1)
            Else
                Return Term5InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt
            End If
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim strResponse As String = ""

            If (Not UserGetFormattedValue("Term5InvoiceLineID_SubsidyAmt", strResponse)) Then
                ' The currency fallback matches Cost, so a subsidy of 5 under en-GB shows as
                ' "£5.00".
                strResponse = String.Format("{0:c}", Term5InvoiceLineID_SubsidyAmt)
            End If
            Return ((strResponse))
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim strResponse As String = ""

            If (Not UserGetLabelDsc("Term5InvoiceLineID_SubsidyAmt", strResponse)) Then
                ' The language key "SubsidyAmt" has no space, while the text passed with it,
                ' "Subsidy Amt", does. A user hook result overrides both.
                strResponse = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return strResponse
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.List) Then
                        ' A zero subsidy amount in list view gives False. Non-list views give True
                        ' whatever the amount.
                        If Term5InvoiceLineID_SubsidyAmt = 0 Then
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
            Return True
        End Get
    End Property
#End Region


#Region "SubsidyTransLineID (readonly)"
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term5InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            ' Another nullable Guid column: design mode returns a fixed parsed Guid, and run time
            ' reads SubsidyTransLineID from the cached lookup.
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                Return Term5InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
            End If
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim strResponse As String = ""

            ' The language key and the text passed with it differ only in spacing, and the user
            ' hook is consulted first.
            If (Not UserGetLabelDsc("Term5InvoiceLineID_SubsidyTransLineID", strResponse)) Then
                strResponse = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return strResponse
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.List) Then
                        ' In list view the result is False only when the lookup's
                        ' SubsidyTransLineID is Nothing.
                        If Term5InvoiceLineID_SubsidyTransLineID Is Nothing Then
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
            Return True
        End Get
    End Property
#End Region


#Region "Bursary1 (readonly)"
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1 As Guid?
        Get
            ' Bursary1 follows the nullable Guid pattern: placeholder in design mode, cached
            ' lookup value at run time.
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                Return Term5InvoiceLineID_DLInvoiceLineLK?.Bursary1
            End If
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary1_Label As String
        Get
            Dim strResponse As String = ""

            ' Falls back to key "Bursary1" with "Bursary 1" passed alongside it when no user label
            ' is supplied.
            If (Not UserGetLabelDsc("Term5InvoiceLineID_Bursary1", strResponse)) Then
                strResponse = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return strResponse
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.List) Then
                        ' A missing Bursary1 in list view gives False. Any other case under
                        ' Inherit gives True.
                        If Term5InvoiceLineID_Bursary1 Is Nothing Then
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
            Return True
        End Get
    End Property
#End Region


#Region "Bursary2 (readonly)"
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary2 As Guid?
        Get
            ' Bursary2 mirrors Bursary1: a fixed parsed Guid in design mode and the lookup's
            ' Bursary2 at run time.
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                Return Term5InvoiceLineID_DLInvoiceLineLK?.Bursary2
            End If
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary2_Label As String
        Get
            Dim strResponse As String = ""

            If (Not UserGetLabelDsc("Term5InvoiceLineID_Bursary2", strResponse)) Then
                ' The user label hook wins, otherwise the language string keyed "Bursary2" is
                ' used.
                strResponse = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return strResponse
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.List) Then
                        ' In list view, False when the lookup's Bursary2 is Nothing and True
                        ' otherwise. Other view modes give True.
                        If Term5InvoiceLineID_Bursary2 Is Nothing Then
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
            Return True
        End Get
    End Property
#End Region


#Region "Bursary1Amt (readonly)"
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt As Decimal
        Get
            ' Design mode returns 1. At run time Bursary1Amt is read from the cached lookup.
            If Bootstrapper.IsDesignMode Then
                Return (1)
            Else
                Return Term5InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt
            End If
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim strResponse As String = ""

            If (Not UserGetFormattedValue("Term5InvoiceLineID_Bursary1Amt", strResponse)) Then
                ' Uses the same currency fallback as the other amounts, so 7.25 under en-GB
                ' renders as "£7.25".
                strResponse = String.Format("{0:c}", Term5InvoiceLineID_Bursary1Amt)
            End If
            Return ((strResponse))
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim strResponse As String = ""

            If (Not UserGetLabelDsc("Term5InvoiceLineID_Bursary1Amt", strResponse)) Then
                ' The passed text "Bursary 1Amt" is spaced differently from the key "Bursary1Amt".
                ' The user hook can replace either.
                strResponse = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return strResponse
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Inherit
                    If (ViewMode = TortenixCoreEnums.ViewModeEnum.List) Then
                        ' In list view a zero Bursary1Amt gives False and any non-zero amount
                        ' gives True. Outside list view the value is not checked.
                        If Term5InvoiceLineID_Bursary1Amt = 0 Then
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
            Return True
        End Get
    End Property
#End Region


#Region "Bursary2Amt (readonly)"
#End Region


#Region "Remission (readonly)"
#End Region


#Region "RemissionAmt (readonly)"
#End Region

End Class
