' Exposes read-only display properties for two linked invoice lines, which are reached through
' Term2InvoiceLineID_DLInvoiceLineLK and Term3InvoiceLineID_DLInvoiceLineLK. Most fields come as a
' group of getters. A value getter returns a fixed sample in design mode and otherwise reads the
' linked line through ?. operators. A Label getter prefers text from the UserGetLabelDsc hook and
' falls back to a language-string lookup, and an optional Formatted getter follows the same
' hook-then-default shape. A Visible getter asks UserCodeCheckVisibility first and applies its own
' rule only on Notspecified, usually hiding an empty value in Browse mode.
' EnsureTerm3InvoiceLineID_DLInvoiceLineLKLoadedAsync raises one change notification for the Term3
' link while that link is Nothing outside Browse mode.
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel

    ''' <summary>
    ''' Visibility flag for a source-type option that has no value property of its own. Hide gives
    ''' False and Show gives True. Notspecified has an empty case body, so control leaves the Select
    ''' and reaches the final Return True. Any other enum value gives False. No view-mode check is
    ''' made, so with no user rule the option is shown in every mode.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_ExamCertificateCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ExamCertificateCost")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' An empty case body: nothing returns here, so Notspecified falls out of the
                ' Select to the Return True after it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same three-way rule as the ExamCertificateCost flag, looked up under its own key string. The
    ''' hook is matched by that string, so renaming the property alone leaves the key, and therefore
    ''' the rule that applies, unchanged.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_ResourcePurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ResourcePurchase")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same rule again, keyed by "Term2InvoiceLineID_SourceType_HireCharge". Notspecified ends at
    ''' the trailing Return True.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_HireCharge")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the SchoolContract option. Only an explicit Hide, or an enum value outside the
    ''' three named cases, hides it.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_SchoolContract")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the TuitionSubsidy option. Without a user rule it is visible.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_TuitionSubsidy")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the HireSubsidy option, the last of the source-type flags.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_HireSubsidy")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property


    ''' <summary>
    ''' The attribute carries the table name "tblDLInvoiceLine" and the column name "SourceID".
    ''' Outside design mode ?. yields Nothing when the Term2 link is Nothing, so callers see no
    ''' value both for a missing link and for a line whose SourceID is empty.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term2InvoiceLineID_SourceID As Guid?
        Get
            ' Design mode returns a fixed parsed Guid rather than Nothing, so HasValue is True and
            ' the Browse rule in the Visible getter keeps the field on screen.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term2InvoiceLineID_DLInvoiceLineLK?.SourceID
            End If
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc is asked first with the full property key. When it returns True, the text it
    ''' leaves in _result is returned as is. Otherwise the language lookup gets the bare column key
    ''' "SourceID" with the English fallback "Source ID".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceID_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("Term2InvoiceLineID_SourceID", _result) Then
                Return XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            Else
                Return _result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Decides visibility in two stages. An explicit Hide or Show from UserCodeCheckVisibility wins
    ''' outright. On Notspecified, Browse mode hides the field when SourceID has no value, and every
    ''' other view mode falls through to Return True. Example: in Browse with no linked line,
    ''' SourceID is Nothing, so the getter returns False; in any other mode with the same data it
    ''' returns True.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Browse is tested; the empty Case Else leaves every other mode to the
                    ' final Return True.
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.FormModeEnum.Browse
                            If Not Term2InvoiceLineID_SourceID.HasValue Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' ActivityRate is typed Guid?, not a number, so it follows the same design-mode and ?. rules
    ''' as SourceID and is tested with HasValue rather than compared with zero.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term2InvoiceLineID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term2InvoiceLineID_DLInvoiceLineLK?.ActivityRate
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_ActivityRate_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("Term2InvoiceLineID_ActivityRate", _result) Then
                Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            Else
                Return _result
            End If
        End Get
    End Property

    ''' <summary>
    ''' On Notspecified, Browse hides ActivityRate when it has no value, which includes the case of
    ''' a missing Term2 link. Other modes show it.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.FormModeEnum.Browse
                            If Not Term2InvoiceLineID_ActivityRate.HasValue Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' PupilID is another nullable Guid read through the Term2 link; a missing link and a null
    ''' column are indistinguishable here.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term2InvoiceLineID_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term2InvoiceLineID_DLInvoiceLineLK?.PupilID
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key is "PupilID" with the fallback "Pupil ID", used only when the label hook
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_PupilID_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("Term2InvoiceLineID_PupilID", _result) Then
                Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Else
                Return _result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Browse mode hides PupilID when it is Nothing. An explicit Show from the hook overrides that
    ''' even when it is Nothing.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.FormModeEnum.Browse
                            If Not Term2InvoiceLineID_PupilID.HasValue Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' String value, with the attribute giving a MaxLength of 100. Design mode shows a placeholder
    ''' text; otherwise ?. gives Nothing for a missing link.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term2InvoiceLineID_Reference As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Reference Value)"
            Else
                Return Term2InvoiceLineID_DLInvoiceLineLK?.Reference
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Reference_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("Term2InvoiceLineID_Reference", _result) Then
                Return XperiosLanguage.GetLanguageString("Reference", "Reference")
            Else
                Return _result
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Browse test below compares strings rather than using HasValue, because Reference is a
    ''' String.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Reference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.FormModeEnum.Browse
                            ' VB string = treats Nothing as equal to "". So a missing link, a
                            ' Nothing Reference and an empty Reference all hide the field in
                            ' Browse, while a value of only spaces is not equal to "" and stays
                            ' visible.
                            If Term2InvoiceLineID_Reference = "" Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Same shape as Reference, with the attribute allowing up to 10000 characters.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
    Public ReadOnly Property Term2InvoiceLineID_CalculationDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CalculationDsc Value)"
            Else
                Return Term2InvoiceLineID_DLInvoiceLineLK?.CalculationDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_CalculationDsc_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("Term2InvoiceLineID_CalculationDsc", _result) Then
                ' The fallback label "Calculation" differs from the key "CalculationDsc", so the
                ' displayed default text does not echo the column name.
                Return XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
            Else
                Return _result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Browse hides the calculation text when it is Nothing or "", by the same VB string-comparison
    ''' rule as Reference.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_CalculationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_CalculationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.FormModeEnum.Browse
                            If Term2InvoiceLineID_CalculationDsc = "" Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Guard for EnsureTerm3InvoiceLineID_DLInvoiceLineLKLoadedAsync. Once True it stops that
    ''' method from raising again on this instance.
    ''' </summary>
    Dim _LoadTerm3InvoiceLineID_DLInvoiceLineLK_Called As Boolean = False

    ''' <summary>
    ''' Returns at once in Browse mode. Otherwise, when the Term3 link is Nothing and no
    ''' notification has been raised yet, it sets the guard and raises PropertyChanged for
    ''' "Term3InvoiceLineID_DLInvoiceLineLK", so bound views re-read that property. The guard is set
    ''' only on this path: if the link is present on the first call, a later call that finds it
    ''' Nothing can still raise. The body has no Await, so it runs synchronously and returns a
    ''' completed task.
    ''' </summary>
    Public Async Function EnsureTerm3InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Threading.Tasks.Task

        If Me.ViewMode = Tortenix.Xperios.Core.TortenixCoreEnums.FormModeEnum.Browse Then Exit Function
        Dim _isNew As Boolean = Me.Term3InvoiceLineID_DLInvoiceLineLK Is Nothing
        ' The guard is set before the event is raised, so a PropertyChanged handler that calls
        ' this method again sees True and does not raise a second time.
        If _LoadTerm3InvoiceLineID_DLInvoiceLineLK_Called = False AndAlso _isNew Then
            _LoadTerm3InvoiceLineID_DLInvoiceLineLK_Called = True
            Me.RaisePropertyChanged("Term3InvoiceLineID_DLInvoiceLineLK")
        End If

    End Function


    ''' <summary>
    ''' Term3 TransID is a non-nullable Guid. The If(...) coalesce turns a missing link into a
    ''' default value instead of Nothing, unlike the nullable Term2 fields above.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term3InvoiceLineID_TransID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' When the link is Nothing, ?. gives an empty Guid?, which is read as an empty Guid.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.TransID, Guid.Empty)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key is "TransID" with the fallback "Trans ID".
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_TransID_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_TransID", _result) Then
                Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            Else
                Return _result
            End If
        End Get
    End Property

    ''' <summary>
    ''' On Notspecified, the ViewMode Select holds only an empty Case Else, so no mode hides
    ''' TransID. With no user rule it is shown even in Browse when it reads as Guid.Empty from a
    ''' missing link.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Design mode returns 1, a non-zero number, so the field survives the Browse zero test in the
    ''' designer.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term3InvoiceLineID_TransLineNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' An empty Integer? from ?. is read as 0.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.TransLineNo, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key is "TransLineNo" with the fallback "Trans Line No".
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_TransLineNo_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_TransLineNo", _result) Then
                Return XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            Else
                Return _result
            End If
        End Get
    End Property

    ''' <summary>
    ''' On Notspecified, only Browse applies the zero test below; every other mode shows the line
    ''' number.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.FormModeEnum.Browse
                            ' A missing link reads as 0 through the coalesce. So in Browse, a
                            ' missing line and a line numbered 0 are both hidden, while a negative
                            ' number stays visible.
                            If Term3InvoiceLineID_TransLineNo = 0 Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' VATCode is a non-nullable Guid like TransID, so a missing link cannot be told apart from a
    ''' line whose code is Guid.Empty.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term3InvoiceLineID_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A missing link is read as an empty Guid.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.VATCode, Guid.Empty)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback text "VATCode" has no space, unlike most fallbacks here.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_VATCode_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_VATCode", _result) Then
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Else
                Return _result
            End If
        End Get
    End Property

    ''' <summary>
    ''' As with TransID, the ViewMode Select has only Case Else, so VATCode is never hidden by mode;
    ''' only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Design mode returns decimal.One, so the designer shows a non-zero rate that passes the
    ''' Browse zero test.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term3InvoiceLineID_VATRate As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return decimal.One
            Else
                ' A missing link is read as 0, which the Formatted and Visible properties below
                ' also see.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.VATRate, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue may supply the display text. Otherwise the rate is written with the
    ''' plain {0} format, which adds no symbol and uses the current culture's decimal separator. For
    ''' example, 20.5 gives "20.5" in a culture whose separator is a point, and a missing link gives
    ''' "0".
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_VATRate_Formatted As String
        Get
            Dim _result As String = ""
            If Not UserGetFormattedValue("Term3InvoiceLineID_VATRate", _result) Then
                _result = String.Format("{0}", Term3InvoiceLineID_VATRate)
            End If
            Return _result
        End Get
    End Property

    ''' <summary>
    ''' The fallback label "VATRate" has no space, as with VATCode.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_VATRate_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_VATRate", _result) Then
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Else
                Return _result
            End If
        End Get
    End Property

    ''' <summary>
    ''' On Notspecified, Browse hides the rate only when it equals zero; any other mode shows it
    ''' whatever its value.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.FormModeEnum.Browse
                            ' An exactly zero rate, including the 0 read for a missing link, hides
                            ' the field in Browse. Negative or fractional rates stay visible.
                            If Term3InvoiceLineID_VATRate = 0.00 Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Cost follows the VATRate pattern: decimal.One in design mode, and 0 when the link is
    ''' missing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term3InvoiceLineID_Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return decimal.One
            Else
                ' A missing link is read as 0.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.Cost, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback uses the standard currency format of the current culture, so the symbol,
    ''' decimal places and negative style come from that culture. For example, 12.5 under a culture
    ''' with two currency decimals and a £ symbol gives "£12.50". A missing link gives the culture's
    ''' zero amount.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Cost_Formatted As String
        Get
            Dim _result As String = ""
            If Not UserGetFormattedValue("Term3InvoiceLineID_Cost", _result) Then
                _result = String.Format("{0:c}", Term3InvoiceLineID_Cost)
            End If
            Return _result
        End Get
    End Property

    ''' <summary>
    ''' Only used when the label hook returns False; the key and the fallback text are both "Cost".
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Cost_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_Cost", _result) Then
                Return XperiosLanguage.GetLanguageString("Cost", "Cost")
            Else
                Return _result
            End If
        End Get
    End Property

    ''' <summary>
    ''' In Browse, a zero cost is hidden whether the line truly costs nothing or the link is
    ''' missing.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.FormModeEnum.Browse
                            If Term3InvoiceLineID_Cost = 0.00 Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Subsidy is nullable, unlike TransID, so a missing link gives Nothing and the Browse test
    ''' below can hide it.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term3InvoiceLineID_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term3InvoiceLineID_DLInvoiceLineLK?.Subsidy
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label falls back to "Subsidy" through the language lookup when no user label is given.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Subsidy_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_Subsidy", _result) Then
                Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            Else
                Return _result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Browse hides Subsidy when it has no value. A present but empty Guid still has a value and
    ''' stays visible.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.FormModeEnum.Browse
                            If Not Term3InvoiceLineID_Subsidy.HasValue Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' SubsidyAmt is a Decimal coalesced to 0, so a missing link and a zero subsidy both read as 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return decimal.One
            Else
                ' A missing link is read as 0.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same currency fallback as Cost, used only when UserGetFormattedValue returns False.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim _result As String = ""
            If Not UserGetFormattedValue("Term3InvoiceLineID_SubsidyAmt", _result) Then
                _result = String.Format("{0:c}", Term3InvoiceLineID_SubsidyAmt)
            End If
            Return _result
        End Get
    End Property

    ''' <summary>
    ''' The language key is "SubsidyAmt" with the fallback "Subsidy Amt".
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_SubsidyAmt", _result) Then
                Return XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            Else
                Return _result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Browse hides a zero subsidy amount; other modes show it, including as the culture's zero
    ''' currency text.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.FormModeEnum.Browse
                            If Term3InvoiceLineID_SubsidyAmt = 0.00 Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid read through the Term3 link. It is Nothing both for a missing link and for a
    ''' line without this value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term3InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key is "SubsidyTransLineID" with the fallback "Subsidy Trans Line ID".
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_SubsidyTransLineID", _result) Then
                Return XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            Else
                Return _result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Browse hides the field when it has no value; other modes show it.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.FormModeEnum.Browse
                            If Not Term3InvoiceLineID_SubsidyTransLineID.HasValue Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Bursary1 is a nullable Guid, tested with HasValue just like Subsidy.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term3InvoiceLineID_DLInvoiceLineLK?.Bursary1
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback text "Bursary 1" is used only when the label hook returns False.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_Bursary1", _result) Then
                Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            Else
                Return _result
            End If
        End Get
    End Property

    ''' <summary>
    ''' On Notspecified, Browse hides Bursary1 when it has no value, including when the Term3 link
    ''' is missing.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.FormModeEnum.Browse
                            If Not Term3InvoiceLineID_Bursary1.HasValue Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Bursary2 mirrors Bursary1 against its own column.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term3InvoiceLineID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term3InvoiceLineID_DLInvoiceLineLK?.Bursary2
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key is "Bursary2" with the fallback "Bursary 2".
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary2_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_Bursary2", _result) Then
                Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            Else
                Return _result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same Browse rule as Bursary1: the field is hidden when it has no value, and shown in other
    ''' modes.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Tortenix.Xperios.Core.TortenixCoreEnums.FormModeEnum.Browse
                            If Not Term3InvoiceLineID_Bursary2.HasValue Then Return False
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Bursary1Amt is a Decimal coalesced to 0, so design mode shows 1 and a missing link shows 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return decimal.One
            Else
                ' A missing link is read as 0.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the hook's text when UserGetFormattedValue returns True. Otherwise it uses the current
    ''' culture's currency format of the amount, as for Cost and SubsidyAmt.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim _result As String = ""
            If Not UserGetFormattedValue("Term3InvoiceLineID_Bursary1Amt", _result) Then
                _result = String.Format("{0:c}", Term3InvoiceLineID_Bursary1Amt)
            End If
            Return _result
        End Get
    End Property

    ''' <summary>
    ''' The language key is "Bursary1Amt" with the fallback "Bursary 1 Amt".
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim _result As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_Bursary1Amt", _result) Then
                Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            Else
                Return _result
            End If
        End Get
    End Property

End Class
