Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Models
Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    Public ReadOnly Property Term2InvoiceLineID_PaidValue_Visible() As Boolean
        Get
            ' The result of UserCodeCheckVisibility decides first. Only PerModel falls through to
            ' the view-mode rule.
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PerModel
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowFilledOnly Then
                        ' In ShowFilledOnly a paid value of exactly 0 hides the field. Every other
                        ' view mode shows it.
                        If Term2InvoiceLineID_PaidValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Any result other than the three handled cases hides the field.
            Return False
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term2InvoiceLineID_Reference() As String
        Get
            ' The designer gets fixed text here because no invoice line is loaded there.
            If Bootstrapper.IsDesignMode = True Then Return "(Reference Value)"
            ' This gives Nothing while the invoice line is not yet loaded or when there is no
            ' Term2 line.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Reference
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Reference_Label() As String
        Get
            Dim aStr As String = ""
            ' When UserGetLabelDsc returns False, the language string for the key is used, with
            ' the second argument as its default text. Otherwise the text it returned is shown as
            ' is.
            If UserGetLabelDsc("Term2InvoiceLineID_Reference", aStr) = False Then
                Return XperiosLanguage.GetLanguageString("Reference", "Reference")
            Else
                Return aStr
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Reference_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PerModel
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowFilledOnly Then
                        ' VB's = treats Nothing and "" as equal, so an unloaded line or a missing
                        ' reference counts as unfilled.
                        If Term2InvoiceLineID_Reference = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is the invoice line for the third term. It is loaded lazily and cached against
    ''' Term3InvoiceLineID.
    ''' </summary>
    Public Property Term3InvoiceLineID_DLInvoiceLineLK() As LKDLInvoiceLineViewModel
        Get
            If Term3InvoiceLineID.HasValue = True Then
                If m_Term3InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                    ' A cached line is returned only while its ID still equals Term3InvoiceLineID.
                    ' A changed ID falls through to a reload.
                    If m_Term3InvoiceLineID_DLInvoiceLineLK.ID = Term3InvoiceLineID Then
                        return m_Term3InvoiceLineID_DLInvoiceLineLK
                    End If
                End If
                ' The load is started but not awaited, so this read returns whatever is cached:
                ' Nothing, or a line whose ID no longer matches. Every Term3 field below reads
                ' through this property and can show an empty or earlier value until the load
                ' completes.
                Task.Run(async Function()
                             Await EnsureTerm3InvoiceLineID_DLInvoiceLineLKLoadedAsync()
                         End Function)
            Else
                ' With no ID the cache is dropped, so every dependent Term3 field reads as empty.
                m_Term3InvoiceLineID_DLInvoiceLineLK = Nothing
            End If
            return m_Term3InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(ByVal value As LKDLInvoiceLineViewModel)
            ' The value is stored before any check. Assigning Nothing empties the cache but leaves
            ' Term3InvoiceLineID as it was, so the next read with an ID starts a load for that ID
            ' again.
            m_Term3InvoiceLineID_DLInvoiceLineLK = value
            If m_Term3InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                ' This starts as Nothing and is set only by the tests below. An If on Nothing acts
                ' as False, so assigning a line with the same ID marks nothing as modified.
                Dim aChanged As Boolean?
                ' Term3InvoiceLineID is nullable, so when it is Nothing this comparison yields
                ' Nothing rather than True and the flag stays unset. The next line covers that
                ' case.
                If Term3InvoiceLineID <> m_Term3InvoiceLineID_DLInvoiceLineLK.ID Then aChanged = True
                If Term3InvoiceLineID Is Nothing Then aChanged = True
                If aChanged = True Then
                    ' Writing the ID back makes the getter's cache check match. A later read then
                    ' returns this line instead of starting a background load.
                    Term3InvoiceLineID = m_Term3InvoiceLineID_DLInvoiceLineLK.ID
                    ' An attached row marks its parent collection as modified, not itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Term3InvoiceLineID_DisplayName() As String
        Get
            ' A designer placeholder, so the binding shows text without a loaded line.
            If Bootstrapper.IsDesignMode = True Then Return "(DisplayName)"
            Return Term3InvoiceLineID_DLInvoiceLineLK?.DisplayName
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term3InvoiceLineID_TransID() As Guid
        Get
            ' The designer gets a fixed placeholder Guid so bound controls have a value.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no line loaded, Nothing converts to this non-nullable Guid's default value
            ' rather than staying Nothing.
            Return Term3InvoiceLineID_DLInvoiceLineLK?.TransID
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_TransID_Label() As String
        Get
            Dim aStr As String = ""
            ' The label override is looked up by this property's own name, so renaming the
            ' property changes which override applies.
            If UserGetLabelDsc("Term3InvoiceLineID_TransID", aStr) = False Then
                Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            Else
                Return aStr
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_TransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PerModel
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowFilledOnly Then
                        ' Both branches return True, so under PerModel this field shows in every
                        ' view mode. No filled test is made for it.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term3InvoiceLineID_TransLineNo() As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' Before the line has loaded, ?. yields Nothing, and that converts to 0 for this
            ' Integer. ShowFilledOnly therefore hides the field until the load finishes, just as
            ' it does for a real 0.
            Return Term3InvoiceLineID_DLInvoiceLineLK?.TransLineNo
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_TransLineNo_Label() As String
        Get
            Dim aStr As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_TransLineNo", aStr) = False Then
                Return XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            Else
                Return aStr
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_TransLineNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PerModel
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowFilledOnly Then
                        If Term3InvoiceLineID_TransLineNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term3InvoiceLineID_VATCode() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no line loaded, this non-nullable Guid gets its default value, so the caller
            ' cannot tell it from a loaded one by Nothing.
            Return Term3InvoiceLineID_DLInvoiceLineLK?.VATCode
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_VATCode_Label() As String
        Get
            Dim aStr As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_VATCode", aStr) = False Then
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Else
                Return aStr
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PerModel
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowFilledOnly Then
                        ' As with TransID, PerModel shows the VAT code in every view mode,
                        ' whatever its value.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term3InvoiceLineID_VATRate() As Single
        Get
            ' The designer placeholder is 1, not 0, so the field stays visible in ShowFilledOnly
            ' while designing.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' An unloaded line also gives 0 here, which is indistinguishable from a stored rate of
            ' 0.
            Return Term3InvoiceLineID_DLInvoiceLineLK?.VATRate
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_VATRate_Formatted() As String
        Get
            Dim aStr As String = ""
            ' When UserGetFormattedValue returns True, its text replaces the default format
            ' entirely.
            If UserGetFormattedValue("Term3InvoiceLineID_VATRate", aStr) = False Then
                ' Formatted with no format specifier, so a rate of 20 becomes "20" with no percent
                ' sign. The current culture supplies the decimal separator.
                Return String.Format("{0}", Term3InvoiceLineID_VATRate)
            Else
                Return aStr
            End If
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_VATRate_Label() As String
        Get
            Dim aStr As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_VATRate", aStr) = False Then
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Else
                Return aStr
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_VATRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PerModel
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowFilledOnly Then
                        ' A stored rate of 0 and an unloaded line are both hidden in
                        ' ShowFilledOnly.
                        If Term3InvoiceLineID_VATRate = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term3InvoiceLineID_Cost() As Decimal
        Get
            ' The design-time 1 is non-zero, so a designer preview in ShowFilledOnly still shows
            ' the cost.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' An unloaded line converts to 0 for this Decimal, so the visibility rule below treats
            ' it as not filled.
            Return Term3InvoiceLineID_DLInvoiceLineLK?.Cost
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Cost_Formatted() As String
        Get
            Dim aStr As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_Cost", aStr) = False Then
                ' "c" uses the current culture's currency format. For example, a cost of 12.5
                ' shows as "£12.50" under en-GB.
                Return String.Format("{0:c}", Term3InvoiceLineID_Cost)
            Else
                Return aStr
            End If
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Cost_Label() As String
        Get
            Dim aStr As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Cost", aStr) = False Then
                Return XperiosLanguage.GetLanguageString("Cost", "Cost")
            Else
                Return aStr
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Cost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PerModel
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowFilledOnly Then
                        ' A zero cost hides the field in ShowFilledOnly, the same as an unloaded
                        ' line.
                        If Term3InvoiceLineID_Cost = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term3InvoiceLineID_Subsidy() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term3InvoiceLineID_DLInvoiceLineLK?.Subsidy
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Subsidy_Label() As String
        Get
            Dim aStr As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Subsidy", aStr) = False Then
                Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            Else
                Return aStr
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Subsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PerModel
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowFilledOnly Then
                        ' Subsidy is a Guid?, so both an unloaded line and a line with no subsidy
                        ' give Nothing and are hidden.
                        If Term3InvoiceLineID_Subsidy Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Term3InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt_Formatted() As String
        Get
            Dim aStr As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_SubsidyAmt", aStr) = False Then
                ' The subsidy amount uses the same culture currency format as the cost.
                Return String.Format("{0:c}", Term3InvoiceLineID_SubsidyAmt)
            Else
                Return aStr
            End If
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt_Label() As String
        Get
            Dim aStr As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_SubsidyAmt", aStr) = False Then
                Return XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            Else
                Return aStr
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PerModel
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowFilledOnly Then
                        ' A zero subsidy amount is hidden in ShowFilledOnly even if a Subsidy ID
                        ' is set, because the two fields are tested separately.
                        If Term3InvoiceLineID_SubsidyAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyTransLineID() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term3InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SubsidyTransLineID_Label() As String
        Get
            Dim aStr As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_SubsidyTransLineID", aStr) = False Then
                Return XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            Else
                Return aStr
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_SubsidyTransLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PerModel
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowFilledOnly Then
                        ' Nothing here covers both an unloaded line and a line with no subsidy
                        ' transaction line.
                        If Term3InvoiceLineID_SubsidyTransLineID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term3InvoiceLineID_DLInvoiceLineLK?.Bursary1
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary1_Label() As String
        Get
            Dim aStr As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Bursary1", aStr) = False Then
                Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            Else
                Return aStr
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Bursary1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PerModel
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowFilledOnly Then
                        ' Nothing here covers both an unloaded line and a line with no first
                        ' bursary.
                        If Term3InvoiceLineID_Bursary1 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term3InvoiceLineID_Bursary2() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term3InvoiceLineID_DLInvoiceLineLK?.Bursary2
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary2_Label() As String
        Get
            Dim aStr As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Bursary2", aStr) = False Then
                Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            Else
                Return aStr
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Bursary2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PerModel
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowFilledOnly Then
                        ' A line with no second bursary, or one not yet loaded, hides this field
                        ' in ShowFilledOnly.
                        If Term3InvoiceLineID_Bursary2 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt() As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Term3InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt_Formatted() As String
        Get
            Dim aStr As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_Bursary1Amt", aStr) = False Then
                ' Bursary amounts use the culture's currency format unless UserGetFormattedValue
                ' supplies text.
                Return String.Format("{0:c}", Term3InvoiceLineID_Bursary1Amt)
            Else
                Return aStr
            End If
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt_Label() As String
        Get
            Dim aStr As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Bursary1Amt", aStr) = False Then
                Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            Else
                Return aStr
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PerModel
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowFilledOnly Then
                        ' The first bursary amount is hidden at 0 on its own, separately from
                        ' whether Bursary1 is set.
                        If Term3InvoiceLineID_Bursary1Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt() As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Term3InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt_Formatted() As String
        Get
            Dim aStr As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_Bursary2Amt", aStr) = False Then
                Return String.Format("{0:c}", Term3InvoiceLineID_Bursary2Amt)
            Else
                Return aStr
            End If
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt_Label() As String
        Get
            Dim aStr As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Bursary2Amt", aStr) = False Then
                Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            Else
                Return aStr
            End If
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PerModel
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ShowFilledOnly Then
                        ' The second bursary amount follows the same zero rule as the first.
                        If Term3InvoiceLineID_Bursary2Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term3InvoiceLineID_Remission() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Remission is a Guid?, so an unloaded line gives Nothing rather than a default value.
            Return Term3InvoiceLineID_DLInvoiceLineLK?.Remission
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Remission_Label() As String
        Get
            Dim aStr As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Remission", aStr) = False Then
                Return XperiosLanguage.GetLanguageString("Remission", "Remission")
            Else
                Return aStr
            End If
        End Get
    End Property

End Class
