' Projects fields of two invoice-line lookup objects, Term1InvoiceLineID_DLInvoiceLineLK and
' Term2InvoiceLineID_DLInvoiceLineLK, onto flat read-only properties of GroupMemberViewModel for
' display. Each field follows one pattern: a value getter that returns a placeholder in design
' mode and otherwise reads through the lookup with null propagation, and a _Label getter that
' prefers a user-supplied label and falls back to a language string. Most fields also have a
' _Visible getter, which lets user code force show or hide and otherwise hides empty values in
' View mode. Decimal fields add a _Formatted getter that formats through PropertyFormatNumeric.
' The getters call no loader; EnsureTerm2InvoiceLineID_DLInvoiceLineLKLoadedAsync is the only step
' here that loads the Term2 lookup.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel

    ''' <summary>
    ''' Read-only projection of SourceID from the Term1 invoice-line lookup; the VSEditor attribute
    ''' tags the property with the table name tblDLInvoiceLine and the field name SourceID.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term1InvoiceLineID_SourceID As Guid?
        Get
            ' In design mode the lookup is never touched, and a Guid parsed from a fixed literal
            ' is returned, so a designer gets a non-Nothing value without any data.
            If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The ?. operator yields Nothing when Term1InvoiceLineID_DLInvoiceLineLK is Nothing,
            ' so an unset lookup gives Nothing instead of throwing; the Guid? return type keeps
            ' that Nothing apart from any real id.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.SourceID
        End Get

    End Property
    ''' <summary>
    ''' Gets the Label for the SourceID property.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceID_Label As String
        Get
            ' oErrorLabel is the slot handed to UserGetLabelDsc; whatever it holds after the call
            ' is returned only when that call reports True.
            Dim oErrorLabel As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_SourceID", oErrorLabel) = False Then
                ' Fallback when user code supplies no label: the first argument is the bare column
                ' name SourceID rather than the prefixed property name passed to UserGetLabelDsc,
                ' and the second is a readable caption.
                Return XperiosLanguage.GetLanguageString("SourceID", "Source ID")

            End If

            ' Reached only when UserGetLabelDsc returned True, so the user-supplied label replaces
            ' the language string entirely.
            Return oErrorLabel
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_SourceID_Visible As Boolean
        Get
            ' Visibility is decided in two layers: user code first, via UserCodeCheckVisibility
            ' with the full property name, then a default rule based on ViewMode and whether the
            ' value is empty.
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_SourceID")


                ' An explicit Hide from user code wins even when a value is present.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                ' An explicit Show keeps the field visible even when SourceID is Nothing in View
                ' mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user override, only View mode hides empty values; a Guid? field
                    ' counts as empty when it is Nothing.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Example: in View mode with no Term1 lookup,
                            ' Term1InvoiceLineID_SourceID is Nothing and this returns False; in
                            ' design mode the getter returns a parsed Guid, so the field shows.
                            If Me.Term1InvoiceLineID_SourceID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        ' Every view mode other than View shows the field whatever its value.
                        Case Else
                            Return True
                    End Select

            End Select

            ' Reached only when UserCodeCheckVisibility returns a value matched by none of the
            ' three cases above; such values hide the field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same projection as SourceID, here for ActivityRate, returned as Guid? from the Term1 lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term1InvoiceLineID_ActivityRate As Guid?
        Get
            If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when the Term1 lookup is missing; no default Guid is substituted.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.ActivityRate
        End Get

    End Property
    ''' <summary>
    ''' Gets the Label for the ActivityRate property.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_ActivityRate_Label As String
        Get
            Dim oErrorLabel As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_ActivityRate", oErrorLabel) = False Then
                ' Language key ActivityRate, with a spaced caption as the fallback text.
                Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")

            End If

            Return oErrorLabel
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_ActivityRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_ActivityRate")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' A missing Term1 lookup alone is enough to make this Nothing and hide
                            ' ActivityRate in View mode.
                            If Me.Term1InvoiceLineID_ActivityRate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Unmatched CheckVisibilityEnum values hide the field, as for SourceID.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Projection of PupilID from the Term1 lookup as Guid?, following the same design-mode and
    ''' null-propagation rules as SourceID.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term1InvoiceLineID_PupilID As Guid?
        Get
            If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when Term1InvoiceLineID_DLInvoiceLineLK is Nothing.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.PupilID
        End Get

    End Property
    ''' <summary>
    ''' Gets the Label for the PupilID property.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_PupilID_Label As String
        Get
            Dim oErrorLabel As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_PupilID", oErrorLabel) = False Then
                ' The key PupilID is shared with any other property that passes the same bare
                ' column name.
                Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")

            End If

            Return oErrorLabel
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_PupilID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_PupilID")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' In View mode with no user override, PupilID shows only when it holds
                            ' a Guid.
                            If Me.Term1InvoiceLineID_PupilID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' String projection of Reference; MaxLength:=100 lives only in the attribute, as this getter
    ''' neither checks nor trims the length.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term1InvoiceLineID_Reference As String
        Get

            ' The design-mode placeholder is a non-empty string, so the View-mode emptiness test
            ' below keeps the field visible in a designer.
            If IsDesignMode() Then Return "(Reference Value)"

            ' Returns Nothing, not a zero-length string, when the Term1 lookup is missing.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.Reference

        End Get

    End Property
    ''' <summary>
    ''' Gets the Label for the Reference property.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Reference_Label As String
        Get
            Dim oErrorLabel As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_Reference", oErrorLabel) = False Then
                ' Key and fallback caption are both Reference.
                Return XperiosLanguage.GetLanguageString("Reference", "Reference")

            End If

            Return oErrorLabel
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Reference_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_Reference")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' VB's = treats Nothing and a zero-length string as equal, so a
                            ' missing lookup and a blank Reference both hide the field in View
                            ' mode.
                            If Me.Term1InvoiceLineID_Reference = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Unmatched visibility values hide Reference.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' String projection of CalculationDsc; MaxLength:=10000 is attribute metadata only, since the
    ''' getter does not enforce it.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
    Public ReadOnly Property Term1InvoiceLineID_CalculationDsc As String
        Get

            ' Non-empty placeholder, so a designer shows the field in every view mode.
            If IsDesignMode() Then Return "(CalculationDsc Value)"

            ' Nothing when the Term1 lookup is missing.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.CalculationDsc

        End Get

    End Property
    ''' <summary>
    ''' Gets the Label for the CalculationDsc property.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_CalculationDsc_Label As String
        Get
            Dim oErrorLabel As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_CalculationDsc", oErrorLabel) = False Then
                ' The key keeps the Dsc suffix while the fallback caption drops it.
                Return XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")

            End If

            Return oErrorLabel
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_CalculationDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term1InvoiceLineID_CalculationDsc")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' As with Reference, Nothing and blank text both count as empty here,
                            ' so a missing lookup hides CalculationDsc in View mode.
                            If Me.Term1InvoiceLineID_CalculationDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Unmatched visibility values hide CalculationDsc.
            Return False
        End Get
    End Property
    '''<summary>
    ''' Ensures the property Term2InvoiceLineID_DLInvoiceLineLK Is loaded. 
    ''' Use it when you need a FULLY LOADED <see cref="LKDLInvoiceLineViewModel"/> instance.
    ''' To access the DataModel instance just use <see cref=" Term2InvoiceLineID_DLInvoiceLineLK"/>.
    ''' </summary>
    Public Async Function EnsureTerm2InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task

        ' With no Term2 lookup object there is nothing to load, so the function completes without
        ' awaiting anything.
        If Me.Term2InvoiceLineID_DLInvoiceLineLK Is Nothing Then
            'DO NOTHING 
        Else
            ' Delegates to the lookup's own EnsureItemLoadedAsync with the Term2 id; because
            ' Term2InvoiceLineID.Value is read here, that id must hold a value whenever the lookup
            ' object is present.
            Await Me.Term2InvoiceLineID_DLInvoiceLineLK.EnsureItemLoadedAsync(Me.Term2InvoiceLineID.Value)
        End If

    End Function


    ''' <summary>
    ''' Term2 fields with non-nullable types coalesce through If(..., default): TransID gives
    ''' Guid.Empty when the lookup is missing, so a missing lookup and an empty id look the same
    ''' from the value alone.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term2InvoiceLineID_TransID As Guid
        Get
            ' Design mode returns a parsed Guid before the lookup is read.
            If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' ?. yields a Guid? that is Nothing when the lookup is missing; If then substitutes
            ' Guid.Empty so the property type can stay Guid.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.TransID, Guid.Empty)
        End Get

    End Property
    ''' <summary>
    ''' Gets the Label for the TransID property.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_TransID_Label As String
        Get
            Dim oErrorLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_TransID", oErrorLabel) = False Then
                ' Key TransID, with a spaced caption as fallback.
                Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")

            End If

            Return oErrorLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_TransID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_TransID")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' TransID has no emptiness test: with no user override it is visible
                            ' in View mode too, even when it is Guid.Empty from a missing lookup.
                            Return True

                        Case Else
                            Return True
                    End Select

            End Select

            ' Unmatched visibility values hide TransID.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Integer projection of TransLineNo from the Term2 lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term2InvoiceLineID_TransLineNo As Integer
        Get
            ' Design mode returns 1, a nonzero value, so the View-mode zero test below keeps the
            ' field visible in a designer.
            If IsDesignMode() Then Return 1
            ' If turns the Integer? from ?. into 0 when the lookup is missing.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.TransLineNo, 0)
        End Get

    End Property
    ''' <summary>
    ''' Gets the Label for the TransLineNo property.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_TransLineNo_Label As String
        Get
            Dim oErrorLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_TransLineNo", oErrorLabel) = False Then
                ' Key TransLineNo, with a spaced caption as fallback.
                Return XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")

            End If

            Return oErrorLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_TransLineNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_TransLineNo")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Zero counts as empty: a missing lookup gives 0 and hides the field
                            ' in View mode, and so does a stored TransLineNo of 0.
                            If Me.Term2InvoiceLineID_TransLineNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Unmatched visibility values hide TransLineNo.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Guid projection of VATCode, coalesced to Guid.Empty when the Term2 lookup is missing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term2InvoiceLineID_VATCode As Guid
        Get
            If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' If substitutes Guid.Empty for the Nothing that ?. yields on a missing lookup.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.VATCode, Guid.Empty)
        End Get

    End Property
    ''' <summary>
    ''' Gets the Label for the VATCode property.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_VATCode_Label As String
        Get
            Dim oErrorLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_VATCode", oErrorLabel) = False Then
                ' Key and fallback caption are both VATCode, with no space added as most other
                ' captions have.
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")

            End If

            Return oErrorLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_VATCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_VATCode")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Like TransID, VATCode skips the emptiness test, so Guid.Empty from a
                            ' missing lookup still shows in View mode.
                            Return True

                        Case Else
                            Return True
                    End Select

            End Select

            ' Unmatched visibility values hide VATCode.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Decimal projection of VATRate from the Term2 lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term2InvoiceLineID_VATRate As Decimal
        Get
            ' Design mode returns 1, so VATRate_Formatted shows formatted 1 and VATRate_Visible
            ' shows the field in View mode.
            If IsDesignMode() Then Return 1
            ' Example: with the lookup missing, VATRate is 0D, VATRate_Formatted formats 0, and
            ' VATRate_Visible returns False in View mode.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.VATRate, 0D)
        End Get

    End Property
    ''' <summary>
    ''' Gets the Term2InvoiceLineID_VATRate as a formatted string.
    ''' Use this to show a value to the users.
    ''' </summary>
    ''' <returns><see cref="String"/></returns>
    Public ReadOnly Property Term2InvoiceLineID_VATRate_Formatted As String
        Get
            ' Formats through PropertyFormatNumeric, which ignores its argument, so every
            ' _Formatted amount here uses one shared format string; Decimal.ToString(String)
            ' applies the current culture's separators.
            Return Term2InvoiceLineID_VATRate.ToString(Me.PropertyFormatNumeric("Term2InvoiceLineID_VATRate"))
        End Get
    End Property
    ''' <summary>
    ''' Gets the Label for the VATRate property.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_VATRate_Label As String
        Get
            Dim oErrorLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_VATRate", oErrorLabel) = False Then
                ' Key and fallback caption are both VATRate.
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")

            End If

            Return oErrorLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_VATRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_VATRate")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' A stored rate of exactly 0 is treated like a missing lookup and
                            ' hidden in View mode.
                            If Me.Term2InvoiceLineID_VATRate = 0 Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Unmatched visibility values hide VATRate.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Decimal projection of Cost from the Term2 lookup, coalesced to 0D.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term2InvoiceLineID_Cost As Decimal
        Get
            If IsDesignMode() Then Return 1
            ' If turns the Decimal? from ?. into 0D when the lookup is missing.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.Cost, 0D)
        End Get

    End Property
    ''' <summary>
    ''' Gets the Term2InvoiceLineID_Cost as a formatted string.
    ''' Use this to show a value to the users.
    ''' </summary>
    ''' <returns><see cref="String"/></returns>
    Public ReadOnly Property Term2InvoiceLineID_Cost_Formatted As String
        Get
            ' Same shared format as every other _Formatted amount, through PropertyFormatNumeric.
            Return Term2InvoiceLineID_Cost.ToString(Me.PropertyFormatNumeric("Term2InvoiceLineID_Cost"))
        End Get
    End Property
    ''' <summary>
    ''' Gets the Label for the Cost property.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Cost_Label As String
        Get
            Dim oErrorLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Cost", oErrorLabel) = False Then
                ' Key and fallback caption are both Cost.
                Return XperiosLanguage.GetLanguageString("Cost", "Cost")

            End If

            Return oErrorLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Cost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_Cost")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Example: a Cost of 12.50 shows in View mode, while a Cost of 0 hides
                            ' the field exactly as a missing lookup does.
                            If Me.Term2InvoiceLineID_Cost = 0 Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Unmatched visibility values hide Cost.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable projection of Subsidy; unlike the Term2 Guid fields above, it is not coalesced, so
    ''' a missing lookup gives Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term2InvoiceLineID_Subsidy As Guid?
        Get
            If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when Term2InvoiceLineID_DLInvoiceLineLK is Nothing.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Subsidy
        End Get

    End Property
    ''' <summary>
    ''' Gets the Label for the Subsidy property.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Subsidy_Label As String
        Get
            Dim oErrorLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Subsidy", oErrorLabel) = False Then
                ' Key and fallback caption are both Subsidy.
                Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")

            End If

            Return oErrorLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Subsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_Subsidy")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Because Subsidy stays Guid?, a missing lookup does hide this field
                            ' in View mode, unlike TransID and VATCode.
                            If Me.Term2InvoiceLineID_Subsidy Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Unmatched visibility values hide Subsidy.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Decimal projection of SubsidyAmt, coalesced to 0D when the Term2 lookup is missing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt As Decimal
        Get
            If IsDesignMode() Then Return 1
            ' The 0D fallback keeps the result Decimal, so SubsidyAmt_Formatted always has a
            ' number to format.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt, 0D)
        End Get

    End Property
    ''' <summary>
    ''' Gets the Term2InvoiceLineID_SubsidyAmt as a formatted string.
    ''' Use this to show a value to the users.
    ''' </summary>
    ''' <returns><see cref="String"/></returns>
    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            ' Formatted with the same shared string as the other amounts.
            Return Term2InvoiceLineID_SubsidyAmt.ToString(Me.PropertyFormatNumeric("Term2InvoiceLineID_SubsidyAmt"))
        End Get
    End Property
    ''' <summary>
    ''' Gets the Label for the SubsidyAmt property.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim oErrorLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_SubsidyAmt", oErrorLabel) = False Then
                ' Key SubsidyAmt, with a spaced caption as fallback.
                Return XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")

            End If

            Return oErrorLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_SubsidyAmt")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' A zero SubsidyAmt, stored or from a missing lookup, hides the field
                            ' in View mode.
                            If Me.Term2InvoiceLineID_SubsidyAmt = 0 Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Unmatched visibility values hide SubsidyAmt.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable projection of SubsidyTransLineID from the Term2 lookup, left as Nothing when the
    ''' lookup is missing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term2InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' ?. yields Nothing when the lookup is missing; no default is substituted.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
        End Get

    End Property
    ''' <summary>
    ''' Gets the Label for the SubsidyTransLineID property.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim oErrorLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_SubsidyTransLineID", oErrorLabel) = False Then
                ' Key SubsidyTransLineID, with a spaced caption as fallback.
                Return XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")

            End If

            Return oErrorLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_SubsidyTransLineID")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' In View mode with no user override, SubsidyTransLineID shows only
                            ' when it holds a Guid.
                            If Me.Term2InvoiceLineID_SubsidyTransLineID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Unmatched visibility values hide SubsidyTransLineID.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable projection of Bursary1, following the same rules as Subsidy.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term2InvoiceLineID_Bursary1 As Guid?
        Get
            If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when the Term2 lookup is missing.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Bursary1
        End Get

    End Property
    ''' <summary>
    ''' Gets the Label for the Bursary1 property.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Bursary1_Label As String
        Get
            Dim oErrorLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Bursary1", oErrorLabel) = False Then
                ' Key Bursary1, with a spaced caption as fallback.
                Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")

            End If

            Return oErrorLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_Bursary1")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' A Nothing Bursary1 hides the field in View mode; other modes show
                            ' it.
                            If Me.Term2InvoiceLineID_Bursary1 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Unmatched visibility values hide Bursary1.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable projection of Bursary2, following the same rules as Bursary1.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term2InvoiceLineID_Bursary2 As Guid?
        Get
            If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when the Term2 lookup is missing.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Bursary2
        End Get

    End Property
    ''' <summary>
    ''' Gets the Label for the Bursary2 property.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Bursary2_Label As String
        Get
            Dim oErrorLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Bursary2", oErrorLabel) = False Then
                ' Key Bursary2, with a spaced caption as fallback.
                Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")

            End If

            Return oErrorLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_Bursary2")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' A Nothing Bursary2 hides the field in View mode; other modes show
                            ' it.
                            If Me.Term2InvoiceLineID_Bursary2 Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Unmatched visibility values hide Bursary2.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Decimal projection of Bursary1Amt, coalesced to 0D when the Term2 lookup is missing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt As Decimal
        Get
            If IsDesignMode() Then Return 1
            ' If turns the Decimal? from ?. into 0D.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt, 0D)
        End Get

    End Property
    ''' <summary>
    ''' Gets the Term2InvoiceLineID_Bursary1Amt as a formatted string.
    ''' Use this to show a value to the users.
    ''' </summary>
    ''' <returns><see cref="String"/></returns>
    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            ' Formatted with the same shared string as the other amounts.
            Return Term2InvoiceLineID_Bursary1Amt.ToString(Me.PropertyFormatNumeric("Term2InvoiceLineID_Bursary1Amt"))
        End Get
    End Property
    ''' <summary>
    ''' Gets the Label for the Bursary1Amt property.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim oErrorLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Bursary1Amt", oErrorLabel) = False Then
                ' Key Bursary1Amt, with a spaced caption as fallback.
                Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")

            End If

            Return oErrorLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_Bursary1Amt")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' Example: a Bursary1Amt of 0 hides the field in View mode even when
                            ' Bursary1 itself holds a Guid and is visible.
                            If Me.Term2InvoiceLineID_Bursary1Amt = 0 Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Unmatched visibility values hide Bursary1Amt.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Decimal projection of Bursary2Amt, coalesced to 0D when the Term2 lookup is missing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt As Decimal
        Get
            If IsDesignMode() Then Return 1
            ' If turns the Decimal? from ?. into 0D.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt, 0D)
        End Get

    End Property
    ''' <summary>
    ''' Gets the Term2InvoiceLineID_Bursary2Amt as a formatted string.
    ''' Use this to show a value to the users.
    ''' </summary>
    ''' <returns><see cref="String"/></returns>
    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            ' Formatted with the same shared string as the other amounts.
            Return Term2InvoiceLineID_Bursary2Amt.ToString(Me.PropertyFormatNumeric("Term2InvoiceLineID_Bursary2Amt"))
        End Get
    End Property
    ''' <summary>
    ''' Gets the Label for the Bursary2Amt property.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim oErrorLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Bursary2Amt", oErrorLabel) = False Then
                ' Key Bursary2Amt, with a spaced caption as fallback.
                Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")

            End If

            Return oErrorLabel
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Term2InvoiceLineID_Bursary2Amt")


                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                            ' A zero Bursary2Amt, stored or from a missing lookup, hides the field
                            ' in View mode.
                            If Me.Term2InvoiceLineID_Bursary2Amt = 0 Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select

            End Select

            ' Unmatched visibility values hide Bursary2Amt.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable projection of Remission from the Term2 lookup, left as Nothing when the lookup is
    ''' missing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term2InvoiceLineID_Remission As Guid?
        Get
            ' Design mode returns a parsed Guid before the lookup is read.
            If IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when Term2InvoiceLineID_DLInvoiceLineLK is Nothing.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Remission
        End Get

    End Property
    ''' <summary>
    ''' Gets the Label for the Remission property.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Remission_Label As String
        Get
            Dim oErrorLabel As String = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Remission", oErrorLabel) = False Then
                ' Key and fallback caption are both Remission.
                Return XperiosLanguage.GetLanguageString("Remission", "Remission")

            End If

            Return oErrorLabel
        End Get
    End Property


    ''' <summary>
    ''' The numeric format for a property's _Formatted text. The term invoice-line amounts carry no
    ''' format of their own, so they show in general format, as String.Format("{0}") gives them.
    ''' </summary>
    Protected Function PropertyFormatNumeric(PropertyName As String) As String
        ' PropertyName is not consulted, so each caller, from VATRate_Formatted through
        ' Bursary2Amt_Formatted, receives the same format string.
        Return ""
    End Function

End Class
