' Presents one lending-inventory record to bound views as read-only properties. Each field forms a
' group: a value getter, a _Label text, a _Visible flag and, for dates, amounts and codes, a
' _Formatted string. The _Visible and _Formatted companions read the value getter, not the model,
' so they see the same design-time samples. GetItem is the only member that changes state: it
' awaits a server lookup and, on success, replaces LKResourceModel, after which getters outside
' design mode read the new record. GetDisplayName, DisplayName, GetAbbrv and AbbrvDsc build a name
' and an abbreviation from RefID, ResourceDsc, ResourceGroupDsc and ResourceCategoryType, and
' LookupIconColour maps ResourceStatus to a colour key.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

''' <summary>
''' View model for one lending-inventory item. Every value property returns a sample value in
''' design mode, and also whenever no model has been loaded. Otherwise it returns the field from
''' LKResourceModel. The _Label, _Visible and _Formatted companions first let the user settings
''' override the default, then fall back to the rules in this class.
''' </summary>
Public Class LKResourceViewModel
    Inherits LKBaseViewModel
    Implements ILKResourceViewModel

    ''' <summary>
    ''' The only data source for every value property below. GetItem replaces it. While it is
    ''' Nothing, the getters return the design-time samples instead of failing.
    ''' </summary>
    Public Property LKResourceModel As Models.LKResourceModel Implements ILKResourceViewModel.LKResourceModel


    ''' <summary>
    ''' The same empty Guid comes back in design mode and when no model is loaded. So the value
    ''' alone cannot tell those two states apart, nor tell either of them from a loaded record whose
    ''' own ID happens to be empty.
    ''' </summary>
    Public Overrides ReadOnly Property ID() As System.Guid
        Get
            ' The design-mode check comes first, so a designer always sees the empty Guid even
            ' if a model happens to be set. With no model the ID is the empty Guid, not
            ' Nothing.
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Read straight from the model on every call. Nothing is cached, so a model
                ' swapped in by GetItem shows up at the next read.
                Return LKResourceModel.ID
            End If
        End Get
    End Property


    ''' <summary>
    ''' Label rule, used by every _Label property: a label supplied by the user settings takes
    ''' precedence. Only when none is reported does the language lookup run, with the English
    ''' text passed as its second argument.
    ''' </summary>
    Public Shadows ReadOnly Property ResourceID_Label() As String
        Get
            ' Starts as "" so the property does not return Nothing when the user-settings call
            ' reports True without supplying text.
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("ResourceID", aStr) Then
                ' The field name is the lookup key, so renaming the property without changing this
                ' string keeps the old key in use. The English text is only what the lookup is
                ' handed alongside the key.
                aStr = Language.GetLanguageString("ResourceID", "Resource ID")
            End If
            Return aStr
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides any base member of the same name rather than overriding it. Code that reaches
    ''' this object through an LKBaseViewModel reference gets the base member, not this one. The
    ''' same holds for every _Label, _Visible and _Formatted property below.
    ''' </summary>
    Public Shadows ReadOnly Property ResourceID_Visible() As Boolean
        Get
            ' Visibility rule, used by every _Visible property. Hide and Show from the user
            ' settings are final. Auto applies the field's own rule. Any other result hides
            ' the field.
            Select Case UserCodeCheckVisibility("ResourceID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' This field has no Auto rule, so Auto always shows it.
                Case CheckVisibilityEnum.Auto
                    'based on some code

                    Return True

                ' Any other result, such as a further member of CheckVisibilityEnum, hides the
                ' field. A new visibility option therefore needs its own Case in every _Visible
                ' property of this class.
                Case Else
                    Return False
            End Select

        End Get
    End Property



    Public ReadOnly Property ResourceDsc As String Implements ILKResourceViewModel.ResourceDsc
        Get
            ' The sample wraps the field name in brackets, so it is never "". That keeps each text
            ' field visible under the Auto rule in design mode and whenever no model is loaded.
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "(ResourceDsc Value)"
            Else
                ' The model's text is passed on as it is, so a Nothing description reaches callers
                ' as Nothing.
                Return LKResourceModel.ResourceDsc
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceDsc_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("ResourceDsc", aStr) Then
                ' The English text is "Resource", not the field name. The key "ResourceDsc" is
                ' still what the lookup is asked for.
                aStr = Language.GetLanguageString("ResourceDsc", "Resource")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' VB's = treats a Nothing string as equal to "", so a missing description hides
                ' the field just like an empty one. Text made only of spaces, such as " ", is not
                ' empty and keeps the field shown.
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.ResourceDsc = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' RefID also opens the name that GetDisplayName builds for category types "I" and "C". With no
    ''' model, the sample RefID never reaches that name, because the category-type sample matches no
    ''' case there.
    ''' </summary>
    Public ReadOnly Property RefID As String Implements ILKResourceViewModel.RefID
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "(RefID Value)"
            Else
                Return LKResourceModel.RefID
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property RefID_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("RefID", aStr) Then
                aStr = Language.GetLanguageString("RefID", "Ref ID")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property RefID_Visible() As Boolean
        Get
            ' A Nothing or empty RefID hides this field. For category type "I" or "C",
            ' GetDisplayName still builds a name, from the description alone.
            Select Case UserCodeCheckVisibility("RefID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.RefID = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property PurchaseDate As Date? Implements ILKResourceViewModel.PurchaseDate
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                ' Design-time sample date. The string is converted to Date? when returned, and
                ' the same sample is used by every date property.
                Return "01-Jan-2000"
            Else
                ' A missing date stays Nothing, so the _Formatted property gives "" and Auto
                ' visibility hides the field.
                If LKResourceModel.PurchaseDate Is Nothing Then
                    ' Return Nothing in a Date? property gives a Nullable with no value, not
                    ' Date.MinValue. The Is Nothing and IsNot Nothing tests in the companions rely
                    ' on this.
                    Return Nothing
                Else
                    Return LKResourceModel.PurchaseDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads Me.PurchaseDate rather than the model, so the design sample date yields real formatted
    ''' text instead of "".
    ''' </summary>
    Public Shadows ReadOnly Property PurchaseDate_Formatted As String
        Get
            Dim aStr As String = ""
            ' Text from the user settings takes precedence over the built-in date pattern. When
            ' such text is reported, the date getter is not read at all.
            If Not Me.UserGetFormattedValue("PurchaseDate", aStr) Then
                If Me.PurchaseDate IsNot Nothing Then
                    ' The month abbreviation follows the current UI culture, and the year has
                    ' two digits. Example: 1 Jan 2000 under an English UI culture gives
                    ' "01-Jan-00". Nothing gives "", because aStr keeps its initial value.
                    aStr = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PurchaseDate)
                End If
            End If
            Return aStr
        End Get
    End Property


    Public Shadows ReadOnly Property PurchaseDate_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("PurchaseDate", aStr) Then
                aStr = Language.GetLanguageString("PurchaseDate", "Purchase Date")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property PurchaseDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.PurchaseDate Is Nothing Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Model is a String field of the record. It is unrelated to LKResourceModel, the property that
    ''' holds the record itself, and the two must not be confused when binding.
    ''' </summary>
    Public ReadOnly Property Model As String Implements ILKResourceViewModel.Model
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "(Model Value)"
            Else
                Return LKResourceModel.Model
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property Model_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("Model", aStr) Then
                aStr = Language.GetLanguageString("Model", "Model")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property Model_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Model")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.Model = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Make As String Implements ILKResourceViewModel.Make
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "(Make Value)"
            Else
                Return LKResourceModel.Make
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property Make_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("Make", aStr) Then
                aStr = Language.GetLanguageString("Make", "Make")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property Make_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Make")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.Make = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' The sample 1 is non-zero, so the Auto rule keeps the field visible in design mode and with
    ''' no model loaded.
    ''' </summary>
    Public ReadOnly Property CurrentValue As Decimal Implements ILKResourceViewModel.CurrentValue
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return 1
            Else
                ' A Decimal cannot be Nothing, so this value has no absent state. The Auto rule
                ' treats zero as nothing to show.
                Return LKResourceModel.CurrentValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatting runs for every amount, zero included, so 0 still yields a currency string such as
    ''' "£0.00" under en-GB. Hiding zero amounts is left to CurrentValue_Visible.
    ''' </summary>
    Public Shadows ReadOnly Property CurrentValue_Formatted As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetFormattedValue("CurrentValue", aStr) Then
                ' Without a provider, the currency symbol and decimal places come from the
                ' thread's current culture, not the UI culture used for the dates. Example: 1
                ' under en-GB gives "£1.00".
                aStr = String.Format("{0:c}", Me.CurrentValue)
            End If
            Return aStr
        End Get
    End Property


    Public Shadows ReadOnly Property CurrentValue_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("CurrentValue", aStr) Then
                aStr = Language.GetLanguageString("CurrentValue", "Current Value")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property CurrentValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CurrentValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Zero is the only hidden value. A negative amount such as -5 stays visible and is
                ' formatted with the culture's negative currency pattern.
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.CurrentValue = 0 Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property DisposedOfReason As String Implements ILKResourceViewModel.DisposedOfReason
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                ' Design-time sample code. It maps to "Exchanged" below, so previews show real
                ' formatted text.
                Return "E"
            Else
                ' The code is passed on untouched, including any surrounding spaces. So a value
                ' such as "E " matches no Case in the formatter and displays as "".
                Return LKResourceModel.DisposedOfReason
            End If
        End Get
    End Property

    ''' <summary>
    ''' The display texts below are fixed English strings. Unlike the labels, they do not go through
    ''' Language.GetLanguageString, and the same holds for the texts in ResourceStatus_Formatted and
    ''' ResourceFunction_Formatted.
    ''' </summary>
    Public Shadows ReadOnly Property DisposedOfReason_Formatted As String
        Get
            Dim aStr As String = ""
            ' User-supplied formatted text is checked before the Nothing test, so it applies even
            ' when the record holds no code.
            If Not Me.UserGetFormattedValue("DisposedOfReason", aStr) Then
                ' A Nothing code gives "" before the Select Case runs.
                If DisposedOfReason Is Nothing Then
                    aStr = ""
                Else
                    ' Maps the one-letter disposal codes to display text. Any code not listed
                    ' here, including "", gives "". Both a new code and its text must be added
                    ' here.
                    Select Case DisposedOfReason
                        Case "E"
                            aStr = "Exchanged"
                        Case "L"
                            aStr = "Lost"
                        Case "S"
                            aStr = "Sold"
                        Case "T"
                            aStr = "Stolen"
                        Case "U"
                            aStr = "Held"
                        Case "W"
                            aStr = "Written Off"
                        Case Else
                            aStr = ""
                    End Select
                End If
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property DisposedOfReason_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("DisposedOfReason", aStr) Then
                aStr = Language.GetLanguageString("DisposedOfReason", "Disposed Of Reason")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property DisposedOfReason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DisposedOfReason")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' The test is on the raw code, not on the formatted text. So an unmapped code such
                ' as "X" keeps the field visible while DisposedOfReason_Formatted is "".
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.DisposedOfReason = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Nothing here requires the disposal date and the disposal reason to be set together. Each is
    ''' read, formatted and hidden under Auto on its own.
    ''' </summary>
    Public ReadOnly Property DisposedOfDate As Date? Implements ILKResourceViewModel.DisposedOfDate
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                If LKResourceModel.DisposedOfDate Is Nothing Then
                    Return Nothing
                Else
                    Return LKResourceModel.DisposedOfDate
                End If
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property DisposedOfDate_Formatted As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetFormattedValue("DisposedOfDate", aStr) Then
                If Me.DisposedOfDate IsNot Nothing Then
                    ' Uses the same pattern and culture as PurchaseDate_Formatted. A change to the
                    ' date format has to be repeated in all four date properties: PurchaseDate,
                    ' DisposedOfDate, DateLastTested and DateLastStockTake.
                    aStr = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DisposedOfDate)
                End If
            End If
            Return aStr
        End Get
    End Property


    Public Shadows ReadOnly Property DisposedOfDate_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("DisposedOfDate", aStr) Then
                aStr = Language.GetLanguageString("DisposedOfDate", "Disposed Of Date")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property DisposedOfDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DisposedOfDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.DisposedOfDate Is Nothing Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Notes As String Implements ILKResourceViewModel.Notes
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "(Notes Value)"
            Else
                ' Returned without trimming, so a note made only of spaces is not "" and keeps the
                ' field visible under the Auto rule.
                Return LKResourceModel.Notes
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property Notes_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("Notes", aStr) Then
                aStr = Language.GetLanguageString("Notes", "Notes")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property Notes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.Notes = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property


    Public ReadOnly Property ResourceStatus As Integer Implements ILKResourceViewModel.ResourceStatus
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                ' The design-time status is 0. That status hides the field in Auto mode and
                ' maps to "Available".
                Return 0
            Else
                ' The model's number is not range-checked here. An out-of-range value such as 9 is
                ' still returned and is used as it is by ResourceStatus_Visible and
                ' LookupIconColour.
                Return LKResourceModel.ResourceStatus
            End If
        End Get
    End Property

    ''' <summary>
    ''' ResourceStatus is an Integer, so there is no Nothing test as in the formatters for string
    ''' codes, and every value reaches the Select Case.
    ''' </summary>
    Public Shadows ReadOnly Property ResourceStatus_Formatted As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetFormattedValue("ResourceStatus", aStr) Then
                ' Status numbers and their display text. Values outside 0 to 8 give "". 0 to 2
                ' are the states that LookupIconColour colours separately, and 3 to 8 are the
                ' hire and loan kinds.
                Select Case ResourceStatus
                    Case 0
                        aStr = "Available"
                    Case 1
                        aStr = "InRepair"
                    Case 2
                        aStr = "Disposed"
                    Case 3
                        aStr = "Pupil Hire"
                    Case 4
                        aStr = "Pupil Hire Via School"
                    Case 5
                        aStr = "School Hire/Loan"
                    Case 6
                        aStr = "Centre Loan"
                    Case 7
                        aStr = "Group Loan"
                    Case 8
                        aStr = "Teacher Loan"
                    Case Else
                        aStr = ""
                End Select
            End If
            Return aStr
        End Get
    End Property


    Public Shadows ReadOnly Property ResourceStatus_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("ResourceStatus", aStr) Then
                aStr = Language.GetLanguageString("ResourceStatus", "Resource Status")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceStatus")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Auto hides only status 0. Every other status, including out-of-range ones such
                ' as 9 or -1, stays visible even though its formatted text is empty.
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.ResourceStatus = 0 Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property OriginalValue As Decimal Implements ILKResourceViewModel.OriginalValue
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return 1
            Else
                ' OriginalValue, CurrentValue and InsuranceValue are read independently. Nothing
                ' in this class compares them or derives one from another.
                Return LKResourceModel.OriginalValue
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property OriginalValue_Formatted As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetFormattedValue("OriginalValue", aStr) Then
                ' Same currency formatting as CurrentValue, using the thread's current
                ' culture.
                aStr = String.Format("{0:c}", Me.OriginalValue)
            End If
            Return aStr
        End Get
    End Property


    Public Shadows ReadOnly Property OriginalValue_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("OriginalValue", aStr) Then
                aStr = Language.GetLanguageString("OriginalValue", "Original Value")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property OriginalValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.OriginalValue = 0 Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Supplier As String Implements ILKResourceViewModel.Supplier
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "(Supplier Value)"
            Else
                Return LKResourceModel.Supplier
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property Supplier_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("Supplier", aStr) Then
                aStr = Language.GetLanguageString("Supplier", "Supplier")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property Supplier_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Supplier")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' As for every text field here, the Auto test sees the bracketed sample when no
                ' model is loaded. So the field shows in design mode and until a model is set.
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.Supplier = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property OrderNo As String Implements ILKResourceViewModel.OrderNo
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "(OrderNo Value)"
            Else
                Return LKResourceModel.OrderNo
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property OrderNo_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("OrderNo", aStr) Then
                aStr = Language.GetLanguageString("OrderNo", "Order No")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property OrderNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OrderNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.OrderNo = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property SuppliersInvoiceNo As String Implements ILKResourceViewModel.SuppliersInvoiceNo
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "(SuppliersInvoiceNo Value)"
            Else
                Return LKResourceModel.SuppliersInvoiceNo
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property SuppliersInvoiceNo_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("SuppliersInvoiceNo", aStr) Then
                aStr = Language.GetLanguageString("SuppliersInvoiceNo", "Suppliers Invoice No")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property SuppliersInvoiceNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SuppliersInvoiceNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.SuppliersInvoiceNo = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ResourceFunction As String Implements ILKResourceViewModel.ResourceFunction
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                ' Design-time sample code. It maps to "For Hire" below.
                Return "H"
            Else
                Return LKResourceModel.ResourceFunction
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceFunction_Formatted As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetFormattedValue("ResourceFunction", aStr) Then
                If ResourceFunction Is Nothing Then
                    aStr = ""
                Else
                    ' Only "H" and "S" have text. Any other code gives "".
                    Select Case ResourceFunction
                        Case "H"
                            aStr = "For Hire"
                        Case "S"
                            aStr = "For Sale"
                        Case Else
                            aStr = ""
                    End Select
                End If
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceFunction_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("ResourceFunction", aStr) Then
                aStr = Language.GetLanguageString("ResourceFunction", "Resource Function")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceFunction_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceFunction")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Like DisposedOfReason, this tests the raw code. A code with no text, such as
                ' "R", is shown with an empty formatted value.
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.ResourceFunction = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property InsuranceValue As Decimal Implements ILKResourceViewModel.InsuranceValue
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return 1
            Else
                Return LKResourceModel.InsuranceValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' InsuranceValue is read through its own getter, so with no model this formats the sample 1 as
    ''' one unit of the current culture's currency.
    ''' </summary>
    Public Shadows ReadOnly Property InsuranceValue_Formatted As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetFormattedValue("InsuranceValue", aStr) Then
                ' Same currency formatting as CurrentValue, using the thread's current
                ' culture.
                aStr = String.Format("{0:c}", Me.InsuranceValue)
            End If
            Return aStr
        End Get
    End Property


    Public Shadows ReadOnly Property InsuranceValue_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("InsuranceValue", aStr) Then
                aStr = Language.GetLanguageString("InsuranceValue", "Insurance Value")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property InsuranceValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InsuranceValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.InsuranceValue = 0 Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property InsuranceRef As String Implements ILKResourceViewModel.InsuranceRef
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "(InsuranceRef Value)"
            Else
                Return LKResourceModel.InsuranceRef
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property InsuranceRef_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("InsuranceRef", aStr) Then
                aStr = Language.GetLanguageString("InsuranceRef", "Insurance Ref")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property InsuranceRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InsuranceRef")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.InsuranceRef = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Owner As String Implements ILKResourceViewModel.Owner
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "(Owner Value)"
            Else
                Return LKResourceModel.Owner
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property Owner_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("Owner", aStr) Then
                aStr = Language.GetLanguageString("Owner", "Owner")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property Owner_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Owner")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.Owner = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Variation As String Implements ILKResourceViewModel.Variation
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "(Variation Value)"
            Else
                Return LKResourceModel.Variation
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property Variation_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("Variation", aStr) Then
                aStr = Language.GetLanguageString("Variation", "Variation")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property Variation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Variation")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.Variation = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property LocationSection As String Implements ILKResourceViewModel.LocationSection
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "(LocationSection Value)"
            Else
                ' LocationSection is plain text kept apart from the ResourceLocation Guid. Both
                ' are read independently from the model, and nothing in this class ties them
                ' together.
                Return LKResourceModel.LocationSection
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property LocationSection_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("LocationSection", aStr) Then
                aStr = Language.GetLanguageString("LocationSection", "Location Section")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property LocationSection_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LocationSection")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.LocationSection = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property DateLastTested As Date? Implements ILKResourceViewModel.DateLastTested
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                If LKResourceModel.DateLastTested Is Nothing Then
                    Return Nothing
                Else
                    Return LKResourceModel.DateLastTested
                End If
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property DateLastTested_Formatted As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetFormattedValue("DateLastTested", aStr) Then
                If Me.DateLastTested IsNot Nothing Then
                    ' Same two-digit-year, UI-culture date format as PurchaseDate.
                    aStr = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateLastTested)
                End If
            End If
            Return aStr
        End Get
    End Property


    Public Shadows ReadOnly Property DateLastTested_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("DateLastTested", aStr) Then
                aStr = Language.GetLanguageString("DateLastTested", "Date Last Tested")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property DateLastTested_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateLastTested")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Only a missing date hides the field. Any date that is present, however far back,
                ' is shown.
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.DateLastTested Is Nothing Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property DateLastStockTake As Date? Implements ILKResourceViewModel.DateLastStockTake
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                If LKResourceModel.DateLastStockTake Is Nothing Then
                    Return Nothing
                Else
                    Return LKResourceModel.DateLastStockTake
                End If
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property DateLastStockTake_Formatted As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetFormattedValue("DateLastStockTake", aStr) Then
                If Me.DateLastStockTake IsNot Nothing Then
                    ' Same two-digit-year, UI-culture date format as PurchaseDate.
                    aStr = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateLastStockTake)
                End If
            End If
            Return aStr
        End Get
    End Property


    Public Shadows ReadOnly Property DateLastStockTake_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("DateLastStockTake", aStr) Then
                aStr = Language.GetLanguageString("DateLastStockTake", "Date Last Stock Take")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property DateLastStockTake_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateLastStockTake")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.DateLastStockTake Is Nothing Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ResourceType As Guid? Implements ILKResourceViewModel.ResourceType
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                ' The design-time sample is the empty Guid, not Nothing, so the Auto rule
                ' below shows the field in design mode.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Only a model value of Nothing gives Nothing. A stored empty Guid is returned as
                ' is and, like the design sample, counts as present under the Auto rule.
                If LKResourceModel.ResourceType Is Nothing Then
                    Return Nothing
                Else
                    Return LKResourceModel.ResourceType
                End If
            End If
        End Get
    End Property


    Public Shadows ReadOnly Property ResourceType_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("ResourceType", aStr) Then
                ' ResourceType and ResourceTypeDsc share the English text "Resource Type" but use
                ' different keys. So a translation entry for one does not relabel the other.
                aStr = Language.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.ResourceType Is Nothing Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ResourceLocation As Guid? Implements ILKResourceViewModel.ResourceLocation
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                ' The design-time sample is the empty Guid, not Nothing, so the field stays
                ' visible in Auto mode.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKResourceModel.ResourceLocation Is Nothing Then
                    Return Nothing
                Else
                    Return LKResourceModel.ResourceLocation
                End If
            End If
        End Get
    End Property


    Public Shadows ReadOnly Property ResourceLocation_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("ResourceLocation", aStr) Then
                aStr = Language.GetLanguageString("ResourceLocation", "Resource Location")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceLocation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceLocation")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.ResourceLocation Is Nothing Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Barcode As String Implements ILKResourceViewModel.Barcode
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "(Barcode Value)"
            Else
                Return LKResourceModel.Barcode
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property Barcode_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("Barcode", aStr) Then
                aStr = Language.GetLanguageString("Barcode", "Barcode")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property Barcode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Barcode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.Barcode = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Accessories As String Implements ILKResourceViewModel.Accessories
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "(Accessories Value)"
            Else
                Return LKResourceModel.Accessories
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property Accessories_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("Accessories", aStr) Then
                aStr = Language.GetLanguageString("Accessories", "Accessories")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property Accessories_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Accessories")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.Accessories = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Quantity As Integer Implements ILKResourceViewModel.Quantity
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return 1
            Else
                Return LKResourceModel.Quantity
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property Quantity_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("Quantity", aStr) Then
                aStr = Language.GetLanguageString("Quantity", "Quantity")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property Quantity_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Quantity")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' For an Integer, Nothing is 0, so the test below reads as Quantity = 0. A
                ' quantity of 0 hides the field, the design sample 1 shows it, and a negative
                ' count is shown as well.
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.Quantity = Nothing Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property QuantityOut As Integer Implements ILKResourceViewModel.QuantityOut
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return 1
            Else
                ' Read separately from Quantity. Nothing in this class relates the two counts to
                ' each other.
                Return LKResourceModel.QuantityOut
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property QuantityOut_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("QuantityOut", aStr) Then
                aStr = Language.GetLanguageString("QuantityOut", "Quantity Out")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property QuantityOut_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuantityOut")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' As with Quantity, comparing with Nothing means comparing with 0. A QuantityOut
                ' of 0 hides the field, and 2 shows it.
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.QuantityOut = Nothing Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Overrides the base Archive flag with the model's value. It is False in design mode and
    ''' with no model.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return False
            Else
                Return LKResourceModel.Archive
            End If
        End Get
    End Property


    Public Shadows ReadOnly Property Archive_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("Archive", aStr) Then
                aStr = Language.GetLanguageString("Archive", "Archive")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Auto always shows Archive, whether the flag is True or False. Only a Hide from
                ' the user settings removes it.
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc As String Implements ILKResourceViewModel.ResourceTypeDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                ' ResourceTypeDsc, ResourceGroupDsc, ResourceCategoryDsc and
                ' ResourceCategoryType are read from the model like the other fields.
                ' GetDisplayName and GetAbbrv depend on the category type and group values.
                Return "(ResourceTypeDsc Value)"
            Else
                Return LKResourceModel.ResourceTypeDsc
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceTypeDsc_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("ResourceTypeDsc", aStr) Then
                aStr = Language.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If
            Return aStr
        End Get
    End Property

    ''' <summary>
    ''' This text and the ResourceType Guid are hidden independently under Auto. A record can have a
    ''' type Guid with an empty description, and then only the Guid field shows.
    ''' </summary>
    Public Shadows ReadOnly Property ResourceTypeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceTypeDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.ResourceTypeDsc = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc As String Implements ILKResourceViewModel.ResourceGroupDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "(ResourceGroupDsc Value)"
            Else
                ' For category types "I" and "C", GetAbbrv abbreviates this value. Changing it
                ' therefore changes AbbrvDsc for those items while DisplayName stays the same.
                Return LKResourceModel.ResourceGroupDsc
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceGroupDsc_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("ResourceGroupDsc", aStr) Then
                aStr = Language.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceGroupDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroupDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.ResourceGroupDsc = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ResourceCategoryDsc As String Implements ILKResourceViewModel.ResourceCategoryDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                Return "(ResourceCategoryDsc Value)"
            Else
                ' No derived name or abbreviation in this class reads ResourceCategoryDsc, unlike
                ' ResourceCategoryType. It is used only for display.
                Return LKResourceModel.ResourceCategoryDsc
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceCategoryDsc_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("ResourceCategoryDsc", aStr) Then
                aStr = Language.GetLanguageString("ResourceCategoryDsc", "Resource Category")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceCategoryDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategoryDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.ResourceCategoryDsc = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ResourceCategoryType As String Implements ILKResourceViewModel.ResourceCategoryType
        Get
            If Bootstrapper.isDesignMode OrElse LKResourceModel Is Nothing Then
                ' The design-time sample matches none of "I", "C" or "S". So in design mode
                ' GetDisplayName and GetAbbrv give "", and the names fall back to the
                ' description.
                Return "(ResourceCategoryType Value)"
            Else
                ' Only the exact values "I", "C" and "S" select a naming rule in GetDisplayName
                ' and GetAbbrv. The value is not trimmed, so "I " falls to the default branch and
                ' both methods give "".
                Return LKResourceModel.ResourceCategoryType
            End If
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceCategoryType_Label() As String
        Get
            Dim aStr As String = ""
            If Not Me.UserGetLabelDsc("ResourceCategoryType", aStr) Then
                aStr = Language.GetLanguageString("ResourceCategoryType", "Resource Category Type")
            End If
            Return aStr
        End Get
    End Property

    Public Shadows ReadOnly Property ResourceCategoryType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceCategoryType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Auto
                    'based on some code
                    If Me.ResourceCategoryType = "" Then Return False
                    ' A Nothing category type hides the field as well, and it also makes
                    ' GetDisplayName and GetAbbrv give "".
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Resolution order: the category-based abbreviation first, then an abbreviation of
    ''' DisplayName. So an item of any category type ends up with some abbreviation whenever
    ''' DisplayName has text.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' If an "I" or "C" item's group description abbreviates to "", control falls through
            ' to abbreviating DisplayName instead. For example, the name "R12 {Drill}" built by
            ' GetDisplayName would then be abbreviated.
            Dim aStr As String = GetAbbrv()
            If aStr = "" Then
                aStr = Core.CoreFunctions.GetAbbreviation(Me.DisplayName)
            End If
            Return aStr
        End Get
    End Property

    ''' <summary>
    ''' GetDisplayName wins when it produces text. Otherwise ResourceDsc is used. A Nothing
    ''' result from GetDisplayName also counts as empty in this comparison.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetAbbrv's "S" branch calls DisplayName, which calls GetDisplayName, and
            ' GetDisplayName calls neither back, so the chain ends. A subclass override of
            ' GetDisplayName that read DisplayName or AbbrvDsc would recurse without end.
            Dim aStr As String = GetDisplayName()
            If aStr = "" Then
                ' ResourceDsc may itself be Nothing. So DisplayName can return Nothing when
                ' GetDisplayName gives "" and the record has no description.
                aStr = ResourceDsc
            End If
            Return aStr
        End Get
    End Property

    ''' <summary>
    ''' Colour key chosen by status. Only statuses 0, 1 and 2 get their own value. Every hire
    ''' and loan status (3 to 8) shares the final value, and so does any unknown status. The
    ''' numbers are converted to their text form because the property is typed String.
    ''' </summary>
    Public ReadOnly Property LookupIconColour As String
        Get
            ' In design mode, or with no model, ResourceStatus is 0, so previews always show
            ' the first colour.
            Select Case Me.ResourceStatus
                Case 0
                    'available
                    Return 17 ' Colours.Green
                Case 1
                    'inrepair
                    Return 18 ' Colours.YellowGreen
                Case 2
                    'disposed 
                    Return 19 'Colours.Red
                ' Statuses 3 to 8 and any other unlisted number reach this branch. A status that
                ' needs its own colour must get a Case above this one.
                Case Else
                    Return 20 ' Colours.Black
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Builds the name from the category type. For "I" and "C" it is RefID, plus the
    ''' description in braces when there is one. Example: RefID "R12" and ResourceDsc "Drill"
    ''' give "R12 {Drill}", and an empty ResourceDsc gives just "R12". For "S" it is the
    ''' description alone. Any other type, including a Nothing type, gives "", and DisplayName
    ''' then falls back to ResourceDsc.
    ''' </summary>
    Public Overrides Function GetDisplayName() As String

        Dim aStr As String = ""

        Select Case ResourceCategoryType
            Case "I", "C"
                ' If RefID is Nothing, aStr becomes Nothing, but += and & treat Nothing as "". So
                ' RefID Nothing with ResourceDsc "Drill" gives " {Drill}", with a leading space.
                ' With no description as well, the method returns Nothing, which DisplayName
                ' replaces with ResourceDsc.
                aStr = RefID
                ' A Nothing description also counts as empty here, because VB string
                ' comparison treats Nothing as "". No empty braces are added.
                If ResourceDsc <> "" Then
                    aStr += " {" & ResourceDsc & "}"
                End If
            Case "S"
                ' With an empty description the result is "", and DisplayName's fallback then
                ' returns that same empty description. So an "S" item without a description has no
                ' name.
                aStr = ResourceDsc
        End Select


        Return aStr

    End Function

    ''' <summary>
    ''' For "I" and "C" the abbreviation comes from the group description, not from the item's
    ''' own name. For "S" it comes from DisplayName. Any other type gives "", and AbbrvDsc then
    ''' abbreviates DisplayName instead.
    ''' </summary>
    Public Overrides Function GetAbbrv() As String

        Dim aStr As String = ""

        Select Case ResourceCategoryType
            ' The item's own RefID and description play no part here. Two items with different
            ' RefIDs but the group description "Laptop" get the same abbreviation.
            Case "I", "C"
                'store type incl category as a group eg "laptop"
                aStr = CoreFunctions.GetAbbreviation(ResourceGroupDsc)
            Case "S"
                ' This goes through DisplayName rather than calling GetDisplayName directly.
                ' So an "S" item with no description still gets DisplayName's fallback before
                ' being abbreviated.
                aStr = CoreFunctions.GetAbbreviation(Me.DisplayName)
        End Select

        Return aStr

    End Function


    ''' <summary>
    ''' Loads the item with the given ID from the server and makes it this view model's model.
    ''' On failure the server's reply is passed back, and the current model is left as it was.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        ' A new proxy is made per call. An exception from the awaited lookup surfaces through
        ' GetItem's task before the assignment, so the model stays as it was, as with an
        ' unsuccessful reply. Overlapping calls are not ordered, and whichever successful lookup
        ' completes last sets the model. A successful reply whose Model is Nothing clears the
        ' record, so the getters go back to their samples.
        Dim aProxy As New DataProxy.ResourceProxy

        ' The False argument is passed through to the proxy call unchanged.
        Dim aReply As Models.ServerLKModelReplyContext(Of Models.LKResourceModel) = Await aProxy.ResourceLookupItemAsync(ID, False)
        ' Returning before the assignment keeps a failed lookup from clearing a model that was
        ' already shown.
        If Not aReply.Success Then Return aReply.ToServerReplyContext

        ' Assigning the auto-implemented property raises no notification of its own. All value
        ' properties read from the new model from now on.
        Me.LKResourceModel = aReply.Model


        ' A new, default reply is what callers receive on success.
        Return New ServerReplyContext
    End Function

End Class
