' Exposes read-only columns of the invoice line held in Term3InvoiceLineID_DLInvoiceLineLK as
' properties of HireViewModel, most with up to four members: the raw value, a _Formatted string, a
' _Label caption and a _Visible flag. Raw values are read through ?., so a missing line gives
' Nothing for strings and the Guid, and 0 for numbers; in design mode each value property returns
' a fixed sample and never touches the line. _Formatted and _Label first let UserGetFormattedValue
' or UserGetLabelDsc supply the text through a ByRef argument, and otherwise fall back to
' String.Format or XperiosLanguage. _Visible asks UserCodeCheckVisibility: a Hidden or Visible
' result decides outright, while Check, when ViewMode is View, hides a field whose value is empty
' or zero and shows it in every other mode. Because the _Formatted and most _Visible members read
' the value property and not the line directly, they report whatever line is current, and
' design-mode samples as well.
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region "HireViewModel - Term3InvoiceLineID_Remission"

    ''' <summary>
    ''' Decides whether the remission control shows. Unlike the amount flags below, its View-mode
    ''' test calls HasValue on Term3InvoiceLineID_Remission, so it is hidden only when that nullable
    ''' holds nothing, whatever the value is when present.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Remission_Visible As Boolean
        Get
            ' The property's own name is the key handed to UserCodeCheckVisibility; a Hidden or
            ' Visible result settles the answer at once, and only Check goes on to look at the
            ' mode and the data.
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    ' The data test applies only while ViewMode is View; in any other mode the
                    ' field is shown even when it holds nothing.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term3InvoiceLineID_Remission.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                Case Else
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            End Select
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
    End Property

    ''' <summary>
    ''' Remission amount of the current invoice line; the VSEditor arguments carry the table name
    ''' tblDLInvoiceLine and the column name RemissionAmt.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public Overloads ReadOnly Property Term3InvoiceLineID_RemissionAmt As Decimal
        Get
            ' In design mode the line is never read and 1 comes back, so a Check rule in View mode
            ' reports the field as visible, since 1 is not 0.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' ?. yields Nothing when Term3InvoiceLineID_DLInvoiceLineLK is Nothing, and If
                ' turns that into 0D, so a missing line and a remission of exactly zero read the
                ' same to every caller.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.RemissionAmt, 0D)
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim UserFormattedValue As String = ""
            ' UserGetFormattedValue fills UserFormattedValue through its ByRef argument; when it
            ' returns True that text is used unchanged and the currency format below is skipped.
            If UserGetFormattedValue("Term3InvoiceLineID_RemissionAmt", UserFormattedValue) Then Return UserFormattedValue
            ' {0:c} formats as currency in the current culture, e.g. 12.5 becomes £12.50 under
            ' en-GB; with no line loaded the result is the currency form of 0.
            Return String.Format("{0:c}", Term3InvoiceLineID_RemissionAmt)
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim UserDsc As String = ""
            ' A label from UserGetLabelDsc replaces the language lookup completely; otherwise
            ' XperiosLanguage receives the key RemissionAmt together with the text Remission Amt.
            If UserGetLabelDsc("Term3InvoiceLineID_RemissionAmt", UserDsc) Then Return UserDsc
            Return XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
        End Get
    End Property

    ''' <summary>
    ''' Same three-way rule as the remission flag, but the View-mode test is on the amount itself
    ''' rather than on HasValue.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Since the amount maps a missing line to 0, a View-mode screen hides this
                        ' field both when no line is loaded and when the remission is exactly 0; a
                        ' remission of 0.01 shows it.
                        If Term3InvoiceLineID_RemissionAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            End Select
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
    End Property

#End Region

#Region "HireViewModel - Term3InvoiceLineID_DiscountCodeID"
    ''' <summary>
    ''' Discount code reference of the line, kept as Nullable(Of Guid) so that a missing line stays
    ''' Nothing rather than turning into a default Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public Overloads ReadOnly Property Term3InvoiceLineID_DiscountCodeID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' ?. already produces a nullable result here, so no If fallback is needed and
                ' Nothing passes straight through to callers.
                Return Term3InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_DiscountCodeID", UserDsc) Then Return UserDsc
            ' Default caption text is Discount Code ID under the key DiscountCodeID; a user-code
            ' label overrides both.
            Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
        End Get
    End Property

    ''' <summary>
    ''' Discount code flag; a Guid has no zero to compare against, so HasValue is the emptiness test
    ''' used under Check.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a line without a discount code, or no line at all, hides
                        ' the field; any stored Guid shows it.
                        If Term3InvoiceLineID_DiscountCodeID.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                Case Else
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            End Select
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
    End Property
#End Region

#Region "HireViewModel - Term3InvoiceLineID_DiscountCodeAmt"
    ''' <summary>
    ''' Amount taken off the line by its discount code; as with the other Decimal columns, 0D stands
    ''' both for no line and for no discount.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public Overloads ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Same null-to-zero fallback as the remission amount; callers cannot tell a
                ' missing line from a zero amount.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt, 0D)
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim UserFormattedValue As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_DiscountCodeAmt", UserFormattedValue) Then Return UserFormattedValue
            ' Without user formatting, 5 formats as £5.00 under en-GB, and a negative amount
            ' follows the culture's negative currency pattern.
            Return String.Format("{0:c}", Term3InvoiceLineID_DiscountCodeAmt)
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_DiscountCodeAmt", UserDsc) Then Return UserDsc
            ' Looked up under DiscountCodeAmt with the text Discount Code Amt unless
            ' UserGetLabelDsc returns its own caption.
            Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A View-mode screen hides the discount-code amount when it is 0, e.g.
                        ' when a code is present but takes nothing off, even though the
                        ' DiscountCodeID field itself stays visible.
                        If Term3InvoiceLineID_DiscountCodeAmt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            End Select
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
    End Property
#End Region

#Region "HireViewModel - Term3InvoiceLineID_DiscountDsc"
    ' Original Field Datatype Is: nvarchar
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public Overloads ReadOnly Property Term3InvoiceLineID_DiscountDsc As String
        Get
            ' The design-mode sample text is non-empty, so the Check rule shows this field in View
            ' mode at design time.
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountDsc Value)"
            Else
                ' No If fallback here: a missing line leaves the description as Nothing, so string
                ' callers must allow for Nothing as well as text.
                Return Term3InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_DiscountDsc", UserDsc) Then Return UserDsc
            ' The default caption text is just Discount, not the column name DiscountDsc that is
            ' used as the key.
            Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = treats Nothing and the empty string as equal, so both a missing
                        ' line and a blank description hide the field in View mode; a single space
                        ' counts as text and shows it.
                        If Term3InvoiceLineID_DiscountDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            End Select
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
    End Property
#End Region

#Region "HireViewModel - Term3InvoiceLineID_SiblingDiscountType"
    ' Original Field Datatype Is: char
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public Overloads ReadOnly Property Term3InvoiceLineID_SiblingDiscountType As String
        Get
            ' Design mode returns P, which the _Formatted property below turns into Percentage.
            If Bootstrapper.IsDesignMode Then
                Return "P"
            Else
                ' One-character type code read straight from the line, limited to one character by
                ' the VSEditor MaxLength; Nothing when no line is loaded.
                Return Term3InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter type code into a word, unless UserGetFormattedValue supplies the text
    ''' first.
    ''' </summary>
    Public Overloads ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim UserFormattedValue As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_SiblingDiscountType", UserFormattedValue) Then Return UserFormattedValue
            Select Case Term3InvoiceLineID_SiblingDiscountType
                ' Case Nothing compares with VB's string =, so it also matches the empty string;
                ' both give empty text.
                Case Nothing
                    Return ""
                ' P and V are the only codes given words, and those words are fixed strings that
                ' are not passed through XperiosLanguage.
                Case "P"
                    Return "Percentage"
                Case "V"
                    Return "Value"
                ' Any other code, e.g. X, formats as empty text while the raw property still
                ' returns X, so the _Visible flag may show a field whose formatted text is blank.
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_SiblingDiscountType", UserDsc) Then Return UserDsc
            ' Caption key SiblingDiscountType with the text Sibling Discount Type, overridable
            ' through UserGetLabelDsc.
            Return XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Visibility tests the raw code, not the formatted word: in View mode
                        ' Nothing or an empty string hides the field and any code, known or not,
                        ' shows it.
                        If Term3InvoiceLineID_SiblingDiscountType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            End Select
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
    End Property
#End Region

#Region "HireViewModel - Term3InvoiceLineID_SiblingDiscountType_Percentage"
    ''' <summary>
    ''' Flag for the Percentage choice of the sibling discount type; there is no data or mode test,
    ''' so only a Hidden result from UserCodeCheckVisibility hides it.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    ' Check returns True in every view mode, whatever code the line holds.
                    Return True
                Case Else
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            End Select
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
    End Property
#End Region

#Region "HireViewModel - Term3InvoiceLineID_SiblingDiscountType_Value"
    ''' <summary>
    ''' Flag for the Value choice, with the same rule as the Percentage flag; the two are never
    ''' hidden by the line's data, only through UserCodeCheckVisibility.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    Return True
                Case Else
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            End Select
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
    End Property
#End Region

#Region "HireViewModel - Term3InvoiceLineID_SiblingDiscountValue"
    ''' <summary>
    ''' Sibling discount number held as Single rather than Decimal, so it is formatted as a plain
    ''' number, not as currency.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public Overloads ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' 0.0F is the fallback for a missing line and keeps the If expression typed as
                ' Single.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.SiblingDiscountValue, 0.0F)
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim UserFormattedValue As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_SiblingDiscountValue", UserFormattedValue) Then Return UserFormattedValue
            ' {0} uses the general format of the current culture: 12.5 shows as 12.5, or 12,5 in a
            ' comma-decimal culture, with no currency symbol and no fixed number of decimals.
            Return String.Format("{0}", Term3InvoiceLineID_SiblingDiscountValue)
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_SiblingDiscountValue", UserDsc) Then Return UserDsc
            ' Default caption Sibling Discount Value under the key SiblingDiscountValue.
            Return XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Exact Single comparison with 0: only a stored value of exactly zero, or
                        ' a missing line, hides the field in View mode; 0.0001 shows it.
                        If Term3InvoiceLineID_SiblingDiscountValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            End Select
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
    End Property
#End Region

#Region "HireViewModel - Term3InvoiceLineID_SiblingDiscount"
    ''' <summary>
    ''' Decimal sibling discount amount, formatted as currency, unlike the Single number beside it.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public Overloads ReadOnly Property Term3InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing line gives 0D, which the View-mode Check rule then hides.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount, 0D)
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim UserFormattedValue As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_SiblingDiscount", UserFormattedValue) Then Return UserFormattedValue
            ' Currency format, so 3 shows as £3.00 under en-GB; a user-code format overrides this.
            Return String.Format("{0:c}", Term3InvoiceLineID_SiblingDiscount)
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_SiblingDiscount", UserDsc) Then Return UserDsc
            ' Caption key SiblingDiscount with the text Sibling Discount, unless UserGetLabelDsc
            ' supplies one.
            Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' View mode hides a zero sibling discount; in other modes it shows as the
                        ' currency form of 0.
                        If Term3InvoiceLineID_SiblingDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            End Select
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
    End Property
#End Region

#Region "HireViewModel - Term3InvoiceLineID_MultiDiscountType"
    ' Original Field Datatype Is: nvarchar
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public Overloads ReadOnly Property Term3InvoiceLineID_MultiDiscountType As String
        Get
            ' The design-mode sample is longer than one character but non-empty, so View-mode
            ' Check shows the field at design time.
            If Bootstrapper.IsDesignMode Then
                Return "(MultiDiscountType Value)"
            Else
                ' Read straight from the line with no fallback, so a missing line gives Nothing.
                Return Term3InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_MultiDiscountType_Label As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_MultiDiscountType", UserDsc) Then Return UserDsc
            ' Caption key MultiDiscountType with the text Multi Discount Type.
            Return XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same empty test as the sibling type: Nothing and empty both count as
                        ' empty under VB's =, so either hides the field in View mode.
                        If Term3InvoiceLineID_MultiDiscountType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            End Select
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
    End Property
#End Region

#Region "HireViewModel - Term3InvoiceLineID_MultiDiscountValue"
    ' Original Field Datatype Is: real
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public Overloads ReadOnly Property Term3InvoiceLineID_MultiDiscountValue As Single
        Get
            ' Single like the sibling number; design mode returns 1, which shows the field under a
            ' View-mode Check.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' 0.0F fallback keeps the Single type when no line is loaded.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue, 0.0F)
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim UserFormattedValue As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_MultiDiscountValue", UserFormattedValue) Then Return UserFormattedValue
            ' Plain general format: 7.5 shows as 7.5 or 7,5 depending on the culture, never with a
            ' currency symbol.
            Return String.Format("{0}", Term3InvoiceLineID_MultiDiscountValue)
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_MultiDiscountValue", UserDsc) Then Return UserDsc
            ' Caption key MultiDiscountValue with the text Multi Discount Value.
            Return XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only an exact 0, including the fallback for a missing line, hides the
                        ' field in View mode.
                        If Term3InvoiceLineID_MultiDiscountValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            End Select
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
    End Property
#End Region

#Region "HireViewModel - Term3InvoiceLineID_MultiDiscount"
    ' Original Field Datatype Is: decimal
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public Overloads ReadOnly Property Term3InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Decimal multi discount amount; missing line gives 0D.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.MultiDiscount, 0D)
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim UserFormattedValue As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_MultiDiscount", UserFormattedValue) Then Return UserFormattedValue
            ' Currency text in the current culture, e.g. 2.25 becomes £2.25 under en-GB.
            Return String.Format("{0:c}", Term3InvoiceLineID_MultiDiscount)
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_MultiDiscount", UserDsc) Then Return UserDsc
            ' Caption key MultiDiscount with the text Multi Discount.
            Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero multi discount is hidden in View mode but stays visible, showing
                        ' the currency form of 0, in other modes.
                        If Term3InvoiceLineID_MultiDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            End Select
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
    End Property
#End Region

#Region "HireViewModel - Term3InvoiceLineID_Discount"
    ' Original Field Datatype Is: decimal
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public Overloads ReadOnly Property Term3InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Overall discount of the line; If turns a missing line into 0D.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.Discount, 0D)
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_Discount_Formatted As String
        Get
            Dim UserFormattedValue As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_Discount", UserFormattedValue) Then Return UserFormattedValue
            ' Formatted as currency, e.g. 10 becomes £10.00 under en-GB, unless user code supplies
            ' the text.
            Return String.Format("{0:c}", Term3InvoiceLineID_Discount)
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_Discount_Label As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Discount", UserDsc) Then Return UserDsc
            ' Key and default text are both Discount, so this caption matches the default caption
            ' of the DiscountDsc field unless either is overridden.
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a line with no overall discount hides this field,
                        ' regardless of the separate sibling or multi amounts.
                        If Term3InvoiceLineID_Discount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            End Select
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
    End Property
#End Region

#Region "HireViewModel - Term3InvoiceLineID_GoodsValue"
    ' Original Field Datatype Is: decimal
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public Overloads ReadOnly Property Term3InvoiceLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Goods value of the line; 0D when no line is loaded.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.GoodsValue, 0D)
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim UserFormattedValue As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_GoodsValue", UserFormattedValue) Then Return UserFormattedValue
            ' Currency format, e.g. 99.9 becomes £99.90 under en-GB.
            Return String.Format("{0:c}", Term3InvoiceLineID_GoodsValue)
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_GoodsValue_Label As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_GoodsValue", UserDsc) Then Return UserDsc
            ' Caption key GoodsValue with the text Goods Value.
            Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero goods value, or a missing line, hides the field in View mode; any
                        ' other amount, negative included, shows it.
                        If Term3InvoiceLineID_GoodsValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            End Select
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
    End Property
#End Region

#Region "HireViewModel - Term3InvoiceLineID_VATValue"
    ' Original Field Datatype Is: decimal
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public Overloads ReadOnly Property Term3InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' VAT amount of the line; If gives 0D when no line is loaded.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK?.VATValue, 0D)
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_VATValue_Formatted As String
        Get
            Dim UserFormattedValue As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_VATValue", UserFormattedValue) Then Return UserFormattedValue
            ' Currency format in the current culture, e.g. 2 becomes £2.00 under en-GB.
            Return String.Format("{0:c}", Term3InvoiceLineID_VATValue)
        End Get
    End Property

    Public Overloads ReadOnly Property Term3InvoiceLineID_VATValue_Label As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_VATValue", UserDsc) Then Return UserDsc
            ' Unlike the other captions, the default text here is VATValue with no space, the same
            ' as the key.
            Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
        End Get
    End Property

    Public ReadOnly Property Term3InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Check
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero VAT amount, or a missing line, hides the field in View mode; a
                        ' line with VAT of 0.01 shows it.
                        If Term3InvoiceLineID_VATValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
            End Select
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        End Get
    End Property
#End Region

#Region "HireViewModel - Term3InvoiceLineID_Narrative"
    ' Original Field Datatype Is: nvarchar
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public Overloads ReadOnly Property Term3InvoiceLineID_Narrative As String
        Get
            ' The design-mode sample text is returned without reading the line.
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            Else
                ' Free-text narrative of the line, limited by the VSEditor MaxLength of 255;
                ' Nothing when no line is loaded, with no empty-string fallback.
                Return Term3InvoiceLineID_DLInvoiceLineLK?.Narrative
            End If
        End Get
    End Property

#End Region

End Class
