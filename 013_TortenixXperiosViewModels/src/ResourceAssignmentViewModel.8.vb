' Exposes columns of the hire's deposit record and of the assigned resource record as read-only
' bindable properties of the resource assignment view model. Most columns get up to four members:
' the raw value, a display string, a caption and a visibility flag. Raw values are read through
' the HireID_HireLK and ResourceID_ResourceLK lookups with null-conditional access, or are fixed
' samples when Bootstrapper.IsDesignMode is set. The formatted, label and visible members first
' call the user-code hooks UserGetFormattedValue, UserGetLabelDsc and UserCodeCheckVisibility,
' keyed by the property name minus its suffix. Built-in formatting, XperiosLanguage text or a
' ViewMode-based rule apply only when the hook gives no answer. Every member is a computed getter
' with no backing field, so each read re-runs the hooks and reads the current lookup.
Imports Tortenix.Xperios.Core

Partial Public Class ResourceAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

#Region "View Create and Edit variables"

    ''' <summary>
    ''' Visibility flag for one option of the hire's tuition status. It is keyed by the option's own
    ''' name, so user code can hide this single choice while the others stay visible. Hide gives
    ''' False, while Show and Notspecified both give True. Unlike the column flags further down, it
    ''' never looks at ViewMode or at any stored value.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_ModificationRequested_Visible As Boolean
        Get
            ' An enum value other than the three handled cases leaves the Select without returning
            ' and reaches the final Return False. A new visibility state added to
            ' CheckVisibilityEnum therefore hides the option until a case is written for it.
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' This follows the same rule as the other tuition status options. Only the key string differs,
    ''' and that key must match what user code tests for, so renaming it silently detaches any
    ''' customisation aimed at this option.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Offered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Offered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The rule is the same as for the other tuition status options; only the key passed to
    ''' UserCodeCheckVisibility differs.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The rule is the same as for the other tuition status options; the flag does not depend on
    ''' the hire's current status value.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_ValidationRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is the last tuition status option flag here and behaves like the others: it is visible
    ''' unless user code answers Hide.
    ''' </summary>
    Public ReadOnly Property HireID_TuitionStatus_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_TuitionStatus_Waiting")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>Reflects the column "tblDeposit.DepositDate"</summary>
    ''' <returns> The value of this column in the view is composed by the following columns from tables:
    ''' <list type="bullet">
    ''' <item><description>tblDeposit.DepositDate</description></item>
    ''' </list>
    ''' </returns>
    <VSEditor("tblDeposit", "DepositDate")>
    Public ReadOnly Property HireID_DepositDate As Date?
        Get
            ' In design mode a fixed string is returned, and Visual Basic converts it implicitly
            ' to the Date? return type. Designers therefore get a sample date without the lookup
            ' being touched.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If

            ' When HireID_HireLK is Nothing, the null-conditional yields Nothing instead of
            ' throwing. The Formatted and Visible members treat that the same as a hire with no
            ' deposit date.
            Return HireID_HireLK?.DepositDate
        End Get
    End Property

    ''' <summary>
    ''' Display text for the deposit date. If UserGetFormattedValue returns True, the text left in
    ''' strFormattedValue is used. Otherwise a present date is rendered as two-digit day,
    ''' abbreviated month name and two-digit year.
    ''' </summary>
    Public ReadOnly Property HireID_DepositDate_Formatted As String
        Get
            Dim strFormattedValue As String = ""

            ' When the hook declines and the date is Nothing, no inner Return runs. Execution
            ' falls to the final Return with strFormattedValue still holding its initial empty
            ' string, so a missing date displays as blank.
            If Not UserGetFormattedValue("HireID_DepositDate", strFormattedValue) Then
                If HireID_DepositDate IsNot Nothing Then
                    ' Formatting uses CurrentUICulture, so the month abbreviation follows the
                    ' interface language. The currency members use String.Format without a
                    ' provider, which takes the thread's CurrentCulture instead, so the two can
                    ' differ on one machine.
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_DepositDate)
                End If
            End If

            Return strFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for the deposit date. User code may supply it; otherwise XperiosLanguage is asked
    ''' with the bare column name as key and the English caption as the second argument. The hook
    ''' key carries the HireID_ prefix, but the language key does not.
    ''' </summary>
    Public ReadOnly Property HireID_DepositDate_Label As String
        Get
            Dim strLabelDsc As String = ""

            If Not UserGetLabelDsc("HireID_DepositDate", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("DepositDate", "Deposit Date")
            End If

            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' A Hide or Show answer from user code is final. With no user decision, the field shows in
    ''' every ViewMode except View.
    ''' </summary>
    Public ReadOnly Property HireID_DepositDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_DepositDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode the field is hidden when HireID_DepositDate is Nothing, which
                    ' covers both an unset date and a missing hire lookup.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'On view mode update I show all columns, so I can update information
                        If HireID_DepositDate Is Nothing Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            ' This is reached only for an enum value not handled above, and the field is then
            ' hidden.
            Return False
        End Get
    End Property

    ''' <summary>Reflects the column tblDeposit.DepositHeld</summary>
    ''' <returns> The value of this column in the view is composed by the following columns from tables:
    ''' <list type="bullet">
    ''' <item><description>tblDeposit.DepositHeld</description></item>
    ''' </list>
    ''' </returns>
    <VSEditor("", "DepositHeld")>
    Public ReadOnly Property HireID_DepositHeld As Decimal
        Get
            ' Design mode returns 1, so the currency formatting and the View-mode zero test both
            ' have a non-zero sample to work with.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' DepositHeld is returned as a non-nullable Decimal, so the Nothing produced by a
            ' missing HireID_HireLK is converted to 0. A missing hire and a zero deposit therefore
            ' look identical to the members below.
            Return HireID_HireLK?.DepositHeld
        End Get
    End Property

    Public ReadOnly Property HireID_DepositHeld_Formatted As String
        Get
            Dim strFormattedValue As String = ""

            If Not UserGetFormattedValue("HireID_DepositHeld", strFormattedValue) Then
                ' The c specifier formats with the thread's CurrentCulture. For example, 1234.5
                ' becomes $1,234.50 under en-US, and the symbol and separators change with the
                ' culture. Zero is formatted too, so without user code this member never returns
                ' an empty string.
                Return String.Format("{0:c}", HireID_DepositHeld)
            End If

            Return strFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for the deposit amount, resolved through the hook first and then XperiosLanguage
    ''' with the key DepositHeld.
    ''' </summary>
    Public ReadOnly Property HireID_DepositHeld_Label As String
        Get
            Dim strLabelDsc As String = ""

            If Not UserGetLabelDsc("HireID_DepositHeld", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("DepositHeld", "Deposit Held")
            End If

            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' With no user decision, the amount always shows outside View mode. In View mode it hides at
    ''' exactly 0.
    ''' </summary>
    Public ReadOnly Property HireID_DepositHeld_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_DepositHeld")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'On view mode update I show all columns, so I can update information
                        If HireID_DepositHeld = 0 Then
                            ' This branch is reached for a genuine zero deposit and for a missing
                            ' hire lookup alike, because both read as 0 in HireID_DepositHeld.
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>Reflects the column "tblResource.ResourceDsc"</summary>
    ''' <returns> The value of this column in the view is composed by the following columns from tables:
    ''' <list type="bullet">
    ''' <item><description>tblResource.ResourceDsc</description></item>
    ''' </list>
    ''' </returns>
    <VSEditor("tblResource", "ResourceDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceID_ResourceDsc As String
        Get
            ' Description of the assigned resource, read through ResourceID_ResourceLK. It is
            ' Nothing when that lookup is missing.
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceDsc Value)"
            End If

            Return ResourceID_ResourceLK?.ResourceDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceDsc_Label As String
        Get
            Dim strLabelDsc As String = ""

            If Not UserGetLabelDsc("ResourceID_ResourceDsc", strLabelDsc) Then
                ' The language key is ResourceDsc, but the English caption passed with it is just
                ' Resource.
                strLabelDsc = XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
            End If

            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the resource description. It has no Formatted member, so views bind the raw
    ''' text directly.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'On view mode update I show all columns, so I can update information
                        If ResourceID_ResourceDsc = "" Then
                            ' The Visual Basic = operator treats Nothing as equal to an empty
                            ' string. The description is therefore hidden in View mode both when
                            ' it is blank and when the resource lookup is missing.
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>Reflects the column "tblResource.RefID"</summary>
    ''' <returns> The value of this column in the view is composed by the following columns from tables:
    ''' <list type="bullet">
    ''' <item><description>tblResource.RefID</description></item>
    ''' </list>
    ''' </returns>
    <VSEditor("tblResource", "RefID", MaxLength:=20)>
    Public ReadOnly Property ResourceID_RefID As String
        Get
            ' Reference identifier of the resource. The design-mode sample string only stands in
            ' for the real value inside designers.
            If Bootstrapper.IsDesignMode Then
                Return "(RefID Value)"
            End If

            ' This returns Nothing when ResourceID_ResourceLK is Nothing, and the Visible member
            ' treats that as empty.
            Return ResourceID_ResourceLK?.RefID
        End Get
    End Property

    Public ReadOnly Property ResourceID_RefID_Label As String
        Get
            Dim strLabelDsc As String = ""

            If Not UserGetLabelDsc("ResourceID_RefID", strLabelDsc) Then
                ' The caption falls back to the language key RefID with English text Ref ID.
                strLabelDsc = XperiosLanguage.GetLanguageString("RefID", "Ref ID")
            End If

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_RefID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_RefID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'On view mode update I show all columns, so I can update information
                        If ResourceID_RefID = "" Then
                            ' In View mode the reference is hidden when blank or Nothing, because
                            ' Nothing compares equal to an empty string here.
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>Reflects the column "tblResource.Barcode"</summary>
    ''' <returns> The value of this column in the view is composed by the following columns from tables:
    ''' <list type="bullet">
    ''' <item><description>tblResource.Barcode</description></item>
    ''' </list>
    ''' </returns>
    <VSEditor("tblResource", "Barcode", MaxLength:=20)>
    Public ReadOnly Property ResourceID_Barcode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Barcode Value)"
            End If

            ' Barcode of the resource, or Nothing without a resource lookup.
            Return ResourceID_ResourceLK?.Barcode
        End Get
    End Property

    Public ReadOnly Property ResourceID_Barcode_Label As String
        Get
            Dim strLabelDsc As String = ""

            If Not UserGetLabelDsc("ResourceID_Barcode", strLabelDsc) Then
                ' The language key and English caption are both Barcode.
                strLabelDsc = XperiosLanguage.GetLanguageString("Barcode", "Barcode")
            End If

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_Barcode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_Barcode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'On view mode update I show all columns, so I can update information
                        If ResourceID_Barcode = "" Then
                            ' The barcode follows the same View-mode rule: it is hidden when blank
                            ' or Nothing unless user code answers Show.
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>Reflects the column "tblResource.PurchaseDate"</summary>
    ''' <returns> The value of this column in the view is composed by the following columns from tables:
    ''' <list type="bullet">
    ''' <item><description>tblResource.PurchaseDate</description></item>
    ''' </list>
    ''' </returns>
    <VSEditor("tblResource", "PurchaseDate")>
    Public ReadOnly Property ResourceID_PurchaseDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' As with the deposit date, a fixed string is converted implicitly to Date? for
                ' design mode only.
                Return "01-Jan-2000"
            End If

            ' Purchase date of the resource. It is Nothing both when no date is stored and when
            ' ResourceID_ResourceLK is Nothing.
            Return ResourceID_ResourceLK?.PurchaseDate
        End Get
    End Property

    ''' <summary>
    ''' This formats like the deposit date, using CurrentUICulture and a two-digit day, abbreviated
    ''' month and two-digit year. A missing date gives an empty string unless user code supplies
    ''' text.
    ''' </summary>
    Public ReadOnly Property ResourceID_PurchaseDate_Formatted As String
        Get
            Dim strFormattedValue As String = ""

            If Not UserGetFormattedValue("ResourceID_PurchaseDate", strFormattedValue) Then
                If ResourceID_PurchaseDate IsNot Nothing Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ResourceID_PurchaseDate)
                End If
            End If

            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property ResourceID_PurchaseDate_Label As String
        Get
            Dim strLabelDsc As String = ""

            If Not UserGetLabelDsc("ResourceID_PurchaseDate", strLabelDsc) Then
                ' Caption fallback uses the key PurchaseDate.
                strLabelDsc = XperiosLanguage.GetLanguageString("PurchaseDate", "Purchase Date")
            End If

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_PurchaseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_PurchaseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'On view mode update I show all columns, so I can update information
                        If ResourceID_PurchaseDate Is Nothing Then
                            ' In View mode the purchase date is hidden when Nothing; outside View
                            ' mode it always shows unless user code answers Hide.
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>Reflects the column "tblResource.Model"</summary>
    ''' <returns> The value of this column in the view is composed by the following columns from tables:
    ''' <list type="bullet">
    ''' <item><description>tblResource.Model</description></item>
    ''' </list>
    ''' </returns>
    <VSEditor("tblResource", "Model", MaxLength:=50)>
    Public ReadOnly Property ResourceID_Model As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Model Value)"
            End If

            ' Model text of the resource, taken from the lookup, or Nothing without one.
            Return ResourceID_ResourceLK?.Model
        End Get
    End Property

    Public ReadOnly Property ResourceID_Model_Label As String
        Get
            Dim strLabelDsc As String = ""

            If Not UserGetLabelDsc("ResourceID_Model", strLabelDsc) Then
                ' Caption fallback uses the key Model.
                strLabelDsc = XperiosLanguage.GetLanguageString("Model", "Model")
            End If

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_Model_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_Model")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'On view mode update I show all columns, so I can update information
                        If ResourceID_Model = "" Then
                            ' The model follows the same View-mode rule as the other text columns:
                            ' blank or Nothing hides it.
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>Reflects the column "tblResource.Make"</summary>
    ''' <returns> The value of this column in the view is composed by the following columns from tables:
    ''' <list type="bullet">
    ''' <item><description>tblResource.Make</description></item>
    ''' </list>
    ''' </returns>
    <VSEditor("tblResource", "Make", MaxLength:=50)>
    Public ReadOnly Property ResourceID_Make As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Make Value)"
            End If

            ' Manufacturer text of the resource, taken from the lookup, or Nothing without one.
            Return ResourceID_ResourceLK?.Make
        End Get
    End Property

    Public ReadOnly Property ResourceID_Make_Label As String
        Get
            Dim strLabelDsc As String = ""

            If Not UserGetLabelDsc("ResourceID_Make", strLabelDsc) Then
                ' Caption fallback uses the key Make.
                strLabelDsc = XperiosLanguage.GetLanguageString("Make", "Make")
            End If

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_Make_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_Make")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'On view mode update I show all columns, so I can update information
                        If ResourceID_Make = "" Then
                            ' In View mode the make is hidden when it is blank or Nothing.
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>Reflects the column tblResource.CurrentValue</summary>
    ''' <returns> The value of this column in the view is composed by the following columns from tables:
    ''' <list type="bullet">
    ''' <item><description>tblResource.CurrentValue</description></item>
    ''' </list>
    ''' </returns>
    <VSEditor("tblResource", "CurrentValue")>
    Public ReadOnly Property ResourceID_CurrentValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 so the currency sample is non-zero.
                Return 1
            End If

            ' As with DepositHeld, the Decimal return type turns a missing resource lookup into 0.
            Return ResourceID_ResourceLK?.CurrentValue
        End Get
    End Property

    Public ReadOnly Property ResourceID_CurrentValue_Formatted As String
        Get
            Dim strFormattedValue As String = ""

            If Not UserGetFormattedValue("ResourceID_CurrentValue", strFormattedValue) Then
                ' Currency formatting uses CurrentCulture, so a value of 0 still shows as a
                ' formatted zero amount rather than blank.
                Return String.Format("{0:c}", ResourceID_CurrentValue)
            End If

            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property ResourceID_CurrentValue_Label As String
        Get
            Dim strLabelDsc As String = ""

            If Not UserGetLabelDsc("ResourceID_CurrentValue", strLabelDsc) Then
                ' Caption fallback uses the key CurrentValue with English text Current Value.
                strLabelDsc = XperiosLanguage.GetLanguageString("CurrentValue", "Current Value")
            End If

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_CurrentValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_CurrentValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'On view mode update I show all columns, so I can update information
                        If ResourceID_CurrentValue = 0 Then
                            ' This is reached in View mode for a stored value of 0 and for a
                            ' missing lookup, since both read as 0.
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>Reflects the column "tblResource.DisposedOfReason"</summary>
    <VSEditor("tblResource", "DisposedOfReason", MaxLength:=1)>
    Public ReadOnly Property ResourceID_DisposedOfReason As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample is E, one of the codes the Formatted member maps.
                ' Designers therefore show mapped text when no user hook intervenes.
                Return "E"
            End If

            ' This is a one-character reason code, matching MaxLength 1 in the attribute. It is
            ' Nothing without a resource lookup.
            Return ResourceID_ResourceLK?.DisposedOfReason
        End Get
    End Property

    Public ReadOnly Property ResourceID_DisposedOfReason_Formatted As String
        Get
            Dim strFormattedValue As String = ""

            If Not UserGetFormattedValue("ResourceID_DisposedOfReason", strFormattedValue) Then
                ' A missing code, whether from an absent lookup or an unset column, displays as an
                ' empty string before any mapping is tried.
                If ResourceID_DisposedOfReason Is Nothing Then
                    Return ""
                End If

                ' Six codes are mapped: E Exchanged, L Lost, S Sold, T Stolen, U Held, W Written
                ' Off. Stolen uses T and Held uses U rather than their initials. The returned
                ' texts are fixed English and do not go through XperiosLanguage.
                Select Case ResourceID_DisposedOfReason
                    Case "E"
                        Return "Exchanged"

                    Case "L"
                        Return "Lost"

                    Case "S"
                        Return "Sold"

                    Case "T"
                        Return "Stolen"

                    Case "U"
                        Return "Held"

                    Case "W"
                        Return "Written Off"

                End Select

                ' Any other code, including an empty string, displays as blank rather than as the
                ' raw letter.
                Return ""
            End If

            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property ResourceID_DisposedOfReason_Label As String
        Get
            Dim strLabelDsc As String = ""

            If Not UserGetLabelDsc("ResourceID_DisposedOfReason", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("DisposedOfReason", "Disposed Of Reason")
            End If

            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the disposal reason. With no user decision, it always shows outside View
    ''' mode.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_DisposedOfReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'On view mode update I show all columns, so I can update information
                        If ResourceID_DisposedOfReason = "" Then
                            ' In View mode the reason is hidden when blank or Nothing. An unknown
                            ' non-empty code is not hidden here even though its Formatted text is
                            ' blank, so the field can show with no text.
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Exchanged choice for the disposal reason, keyed separately so user code
    ''' can remove a single reason. It ignores the stored reason and ViewMode and is False only on
    ''' Hide.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfReason_Exchanged_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_DisposedOfReason_Exchanged")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Lost choice has its own key and the same Hide-only rule.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfReason_Lost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_DisposedOfReason_Lost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Sold choice has its own key and the same Hide-only rule.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfReason_Sold_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_DisposedOfReason_Sold")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Stolen choice has its own key and is tied to code T in the Formatted mapping.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfReason_Stolen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_DisposedOfReason_Stolen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Held choice has its own key and is tied to code U in the Formatted mapping.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfReason_Held_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_DisposedOfReason_Held")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Written Off choice has its key spelled without the space, as WrittenOff, and is tied to
    ''' code W.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfReason_WrittenOff_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_DisposedOfReason_WrittenOff")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>Reflects the column "tblResource.DisposedOfDate"</summary>
    ''' <returns> The value of this column in the view is composed by the following columns from tables:
    ''' <list type="bullet">
    ''' <item><description>tblResource.DisposedOfDate</description></item>
    ''' </list>
    ''' </returns>
    <VSEditor("tblResource", "DisposedOfDate")>
    Public ReadOnly Property ResourceID_DisposedOfDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' A design-mode string is converted implicitly to Date?, as with the other date
                ' columns.
                Return "01-Jan-2000"
            End If

            ' Disposal date of the resource. It is Nothing when unset or when
            ' ResourceID_ResourceLK is Nothing.
            Return ResourceID_ResourceLK?.DisposedOfDate
        End Get
    End Property

    ''' <summary>
    ''' This formats like the other dates under CurrentUICulture, and a missing date stays blank
    ''' unless user code supplies text.
    ''' </summary>
    Public ReadOnly Property ResourceID_DisposedOfDate_Formatted As String
        Get
            Dim strFormattedValue As String = ""

            If Not UserGetFormattedValue("ResourceID_DisposedOfDate", strFormattedValue) Then
                If ResourceID_DisposedOfDate IsNot Nothing Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ResourceID_DisposedOfDate)
                End If
            End If

            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property ResourceID_DisposedOfDate_Label As String
        Get
            Dim strLabelDsc As String = ""

            If Not UserGetLabelDsc("ResourceID_DisposedOfDate", strLabelDsc) Then
                ' Caption fallback uses the key DisposedOfDate.
                strLabelDsc = XperiosLanguage.GetLanguageString("DisposedOfDate", "Disposed Of Date")
            End If

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_DisposedOfDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_DisposedOfDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'On view mode update I show all columns, so I can update information
                        If ResourceID_DisposedOfDate Is Nothing Then
                            ' In View mode an absent disposal date hides the field, so a resource
                            ' never disposed shows no disposal date.
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>Reflects the column "tblResource.Notes"</summary>
    ''' <returns> The value of this column in the view is composed by the following columns from tables:
    ''' <list type="bullet">
    ''' <item><description>tblResource.Notes</description></item>
    ''' </list>
    ''' </returns>
    <VSEditor("tblResource", "Notes", MaxLength:=255)>
    Public ReadOnly Property ResourceID_Notes As String
        Get
            ' The design-mode sample stands in for the real notes inside designers only.
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            End If

            ' Free-text notes of the resource, up to 255 characters per the attribute. It is
            ' Nothing without a lookup.
            Return ResourceID_ResourceLK?.Notes
        End Get
    End Property

    Public ReadOnly Property ResourceID_Notes_Label As String
        Get
            Dim strLabelDsc As String = ""

            If Not UserGetLabelDsc("ResourceID_Notes", strLabelDsc) Then
                ' Caption fallback uses the key Notes.
                strLabelDsc = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'On view mode update I show all columns, so I can update information
                        If ResourceID_Notes = "" Then
                            ' Notes are hidden in View mode when blank or Nothing and always shown
                            ' in other modes without a user decision.
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>Reflects the column "tblResource.ResourceStatus"</summary>
    ''' <returns> The value of this column in the view is composed by the following columns from tables:
    ''' <list type="bullet">
    ''' <item><description>tblResource.ResourceStatus</description></item>
    ''' </list>
    ''' </returns>
    <VSEditor("tblResource", "ResourceStatus")>
    Public ReadOnly Property ResourceID_ResourceStatus As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample is 0, which the View-mode rule in
                ' ResourceID_ResourceStatus_Visible treats as empty.
                Return 0
            End If

            ' The Integer return type turns a missing lookup into 0, so an absent resource reads
            ' the same as a stored status of 0.
            Return ResourceID_ResourceLK?.ResourceStatus
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceStatus_Formatted As String
        Get
            Dim strFormattedValue As String = ""

            If Not UserGetFormattedValue("ResourceID_ResourceStatus", strFormattedValue) Then
                ' The Integer is compared with five EnumResourceStatus members, each mapped to
                ' fixed English text. Any other number formats as an empty string, and so does 0
                ' unless one of those members has that value.
                Select Case ResourceID_ResourceStatus
                    Case TortenixCoreEnums.EnumResourceStatus.Available
                        Return "Available"

                    Case TortenixCoreEnums.EnumResourceStatus.InRepair
                        Return "InRepair"

                    Case TortenixCoreEnums.EnumResourceStatus.Disposed
                        Return "Disposed"

                    Case TortenixCoreEnums.EnumResourceStatus.Assigned
                        Return "Assigned"

                    Case TortenixCoreEnums.EnumResourceStatus.WithTeacher
                        Return "With Teacher"

                End Select
                ' This is reached when no Case matched, so an unmapped status displays as blank
                ' rather than as its number.
                Return ""
            End If

            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property ResourceID_ResourceStatus_Label As String
        Get
            Dim strLabelDsc As String = ""

            If Not UserGetLabelDsc("ResourceID_ResourceStatus", strLabelDsc) Then
                ' Caption fallback uses the key ResourceStatus with English text Resource Status.
                strLabelDsc = XperiosLanguage.GetLanguageString("ResourceStatus", "Resource Status")
            End If

            Return strLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the resource status. With no user decision, it always shows outside View
    ''' mode.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'On view mode update I show all columns, so I can update information
                        If ResourceID_ResourceStatus = 0 Then
                            ' In View mode this runs when the status is 0, whether stored or from
                            ' a missing lookup. Whichever status has the value 0, if any, is
                            ' hidden in View mode unless user code answers Show.
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Available choice for the resource status. It depends only on the user hook
    ''' and not on the stored status.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceStatus_Available_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceStatus_Available")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The InRepair choice has its own key and is visible unless user code answers Hide.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceStatus_InRepair_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceStatus_InRepair")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Disposed choice has its own key and the same Hide-only rule as the other status choices.
    ''' </summary>
    Public ReadOnly Property ResourceID_ResourceStatus_Disposed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID_ResourceStatus_Disposed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

#End Region

End Class
