' Exposes one invoice record to data-bound editors. Each field property reads from the
' DLInvoiceModel in ItemModel, falls back to LKDLInvoiceViewModel by field name when no model is
' loaded, and writes back through ChangePropertyValue. After a write it flags the model, this view
' model and any attached parent collection as modified, and reports the old value to
' PropertyModified. Beside each field sit _Label, _ToolTip and _Visible properties that first ask
' user hooks (UserGetLabelDsc, UserDefinedToolTip, UserCodeCheckVisibility) and only then fall
' back to language strings or view-mode rules. The nullable AcademicYearTerm and ExportedDate also
' have _IsChecked toggles that set or clear the value and refresh visibility, while InvoiceType
' gets a sorted choice list and fixed display text.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports System.Threading

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel

#Region " Properties "
#Region " Properties: InvoiceType II (Allow ALL Invoices in VS Editor during construction) "
#Region " Properties: InvoiceTypeEnums "
    ''' <summary>
    ''' Builds the invoice-type choices from DLInvoiceModel.InvoiceTypeEnum on every read, so each
    ''' enumeration by a caller produces a fresh list rather than a cached one.
    ''' </summary>
    Public ReadOnly Property InvoiceTypeEnums As IEnumerable(Of KeyValuePair(Of DLInvoiceModel.InvoiceTypeEnum, String))
        Get
            Dim lEnums = CoreFunctions.GetEnumList(Of DLInvoiceModel.InvoiceTypeEnum)()
            ' Sorting is by the display text, not the numeric key, so the choices appear
            ' alphabetically whatever order the enum members are declared in.
            Return lEnums.OrderBy(Function(x) x.Value)
        End Get
    End Property

#End Region
#Region " Properties: SelectedInvoiceType "
    ''' <summary>
    ''' Picks the InvoiceTypeEnums entry whose key equals the current InvoiceType; when no key
    ''' matches, FirstOrDefault returns a default KeyValuePair whose Value is Nothing, so bound
    ''' controls should allow for an empty selection.
    ''' </summary>
    Public ReadOnly Property SelectedInvoiceType As KeyValuePair(Of DLInvoiceModel.InvoiceTypeEnum, String)
        Get
            ' CInt turns the enum key into a number so it can be compared with the Byte? held in
            ' InvoiceType.
            Return InvoiceTypeEnums.Where(Function(x) CInt(x.Key) = InvoiceType).FirstOrDefault
        End Get
    End Property
#End Region

#Region " Properties: AcademicYear Overrides "
    ''' <summary>
    ''' Re-declares ItemModel typed as DLInvoiceModel and keeps the value in ItemModelBase; every
    ''' field property below reads and writes the record through this property.
    ''' </summary>
    Public Shadows Property ItemModel As DLInvoiceModel
        Get
            Return ItemModelBase
        End Get
        Set(value As DLInvoiceModel)
            ItemModelBase = value
        End Set
    End Property
#Region " Property (1):  AcademicYear - Academic Year          EProp" ' (1 of 9)

    ''' <summary>
    ''' The getter order matters: design mode returns a fixed value before any model is touched,
    ''' then a loaded ItemModel wins, and only without one is the value looked up by field name from
    ''' LKDLInvoiceViewModel. With neither source, the type's default is returned, and the other
    ''' field properties in this class follow the same order.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public Property AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYear
            ElseIf LKDLInvoiceViewModel IsNot Nothing Then
                Return LKDLInvoiceViewModel.GetValue(Of Guid)("AcademicYear")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' Writes are dropped when no ItemModel is loaded, even if the getter is currently
            ' serving a value from LKDLInvoiceViewModel.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before the change so that PropertyModified can report
                ' what was replaced.
                Dim lOldValue = ItemModel.AcademicYear
                ' Change notifications fire only when ChangePropertyValue reports a change, but
                ' the modified flags and PropertyModified below run on every assignment, so
                ' assigning the same value still marks the record and its parent collection as
                ' modified.
                If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then
                    RaisePropertyChanged("AcademicYear")
                    ' The lookup companion AcademicYear_AcademicYearLK is re-raised too, so a
                    ' bound picker follows the new key.
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ItemModel.MarkAsModified()
                ' ParentCollection is only flagged while Attached is True, so an item outside a
                ' collection changes only its own Modified flag.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("AcademicYear", lOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc can supply a user-defined caption through its ByRef argument; only when it
    ''' returns False is the language string for key AcademicYear used, with the given English text
    ''' as its default.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Dim lDsc = ""
            If Not UserGetLabelDsc("AcademicYear", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return lDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility resolves in two stages: a user rule from UserCodeCheckVisibility decides first
    ''' (Hide gives False, Show gives True, any unlisted result False), and only Notspecified falls
    ''' through to the ViewMode check, which shows this field in every mode.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' UserDefinedToolTip takes precedence; an empty result, which VB string comparison treats the
    ''' same as Nothing, falls back to the translated default tooltip.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip() As String
        Get
            Dim lTtp As String = UserDefinedToolTip("AcademicYear")
            If lTtp = "" Then lTtp = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            Return lTtp
        End Get
    End Property
#End Region
#End Region

#Region " Properties: AcademicYearTerm Overrides "
#Region " Property (1):  AcademicYearTerm - Academic Year Term         " ' (1 of 9)

    ''' <summary>
    ''' Nullable counterpart of AcademicYear: a missing term is held as Nothing, which is exactly
    ''' what AcademicYearTerm_IsChecked tests and sets.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYearTerm")>
    Public Property AcademicYearTerm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return If(ItemModel.AcademicYearTerm Is Nothing, Nothing, ItemModel.AcademicYearTerm)
            ElseIf LKDLInvoiceViewModel IsNot Nothing Then
                Return LKDLInvoiceViewModel.GetValue(Of Guid?)("AcademicYearTerm")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' As with AcademicYear, the new term only reaches storage when a model is loaded.
            If ItemModel IsNot Nothing Then
                Dim lOldValue = ItemModel.AcademicYearTerm
                If ChangePropertyValue(ItemModel.AcademicYearTerm, value, "AcademicYearTerm") Then
                    RaisePropertyChanged("AcademicYearTerm")
                    ' Visibility is re-raised because AcademicYearTerm_Visible in AddMode depends
                    ' on whether a value is present.
                    RaisePropertyChanged("AcademicYearTerm_Visible")
                    RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified is typed Guid? here so that a term cleared to Nothing can be
                ' reported with its nullable old value.
                PropertyModified(Of Guid?)("AcademicYearTerm", lOldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property AcademicYearTerm_Label() As String
        Get
            Dim lDsc = ""
            If Not UserGetLabelDsc("AcademicYearTerm", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return lDsc
        End Get
    End Property

    '''<summary>Use to determine if a value should be entered by the user</summary>
    Public Property AcademicYearTerm_IsChecked() As Boolean
        Get
            ' Checked is derived from HasValue; there is no separate stored flag, so the box
            ' always mirrors whatever AcademicYearTerm currently holds.
            Return AcademicYearTerm.HasValue
        End Get
        Set(value As Boolean)
            ' The previous checked state is taken before any change, so PropertyModified receives
            ' the real before-value.
            Dim lOldValue = AcademicYearTerm.HasValue
            If value = False Then
                ' Unchecking clears the term through the AcademicYearTerm setter, so it gets that
                ' setter's notifications and modified flags, and it leaves the model untouched
                ' when no ItemModel is loaded.
                AcademicYearTerm = Nothing
            Else
                ' Checking needs a term to choose. With none available, the user is told and the
                ' value stays Nothing, so the getter still reports False and the IsChecked
                ' notification raised below lets a bound check box fall back to unchecked.
                If AvailableAcademicYearTermLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & AcademicYearTerm_Label, "No 'Academic Year Terms' found. Please close this form and define at least one 'Academic Year Term' in order to select this option")
                Else
                    ' Otherwise the entry at index 0 of AvailableAcademicYearTermLK is chosen as
                    ' the default term through the lookup property, whatever the list's length.
                    AcademicYearTerm_AcademicYearTermLK = AvailableAcademicYearTermLK.Item(0)
                    RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
                End If
            End If
            ' Raised unconditionally, so the checked and visibility bindings refresh on both
            ' paths, including the no-terms case where nothing changed.
            RaisePropertyChanged("AcademicYearTerm_IsChecked")
            RaisePropertyChanged("AcademicYearTerm_Visible")
            PropertyModified(Of Boolean)("AcademicYearTerm_IsChecked", lOldValue, True)
        End Set
    End Property


    ''' <summary>
    ''' Unlike AcademicYear, in AddMode the term stays hidden until it has a value, so on a new
    ''' invoice it appears only after AcademicYearTerm_IsChecked is switched on; every other mode
    ''' shows it unless a user rule says otherwise.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.AddMode
                            If AcademicYearTerm Is Nothing Then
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
    Public ReadOnly Property AcademicYearTerm_ToolTip() As String
        Get
            Dim lTtp As String = UserDefinedToolTip("AcademicYearTerm")
            If lTtp = "" Then lTtp = XperiosLanguage.GetLanguageString("AcademicYearTerm_ToolTip", "Enter Academic Year Term")
            Return lTtp
        End Get
    End Property
#End Region
#End Region
#Region " Properties: CreatedBy Overrides "
#Region " Property (1):  CreatedBy - Created By         " ' (1 of 9)

    ''' <summary>
    ''' Same read order and write bookkeeping as AcademicYear, refreshing CreatedBy_CreatedByLK
    ''' alongside the key when it changes.
    ''' </summary>
    <VSEditor("tblDLInvoice", "CreatedBy")>
    Public Property CreatedBy As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CreatedBy
            ElseIf LKDLInvoiceViewModel IsNot Nothing Then
                Return LKDLInvoiceViewModel.GetValue(Of Guid)("CreatedBy")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim lOldValue = ItemModel.CreatedBy
                If ChangePropertyValue(ItemModel.CreatedBy, value, "CreatedBy") Then
                    RaisePropertyChanged("CreatedBy")
                    RaisePropertyChanged("CreatedBy_CreatedByLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("CreatedBy", lOldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property CreatedBy_Label() As String
        Get
            Dim lDsc = ""
            If Not UserGetLabelDsc("CreatedBy", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            End If
            Return lDsc
        End Get
    End Property


    Public ReadOnly Property CreatedBy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CreatedBy_ToolTip() As String
        Get
            Dim lTtp As String = UserDefinedToolTip("CreatedBy")
            If lTtp = "" Then lTtp = XperiosLanguage.GetLanguageString("CreatedBy_ToolTip", "Enter Created By")
            Return lTtp
        End Get
    End Property
#End Region
#End Region

#Region " Properties: Debtor Overrides "
#Region " Property (1):  Debtor - Debtor      REF Prop         " ' (2 of 5)

    ''' <summary>
    ''' Overrides the inherited Debtor so the key is read from and written to the DLInvoiceModel,
    ''' with the same getter order and setter bookkeeping as AcademicYear.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")>
    Public Overrides Property Debtor As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Debtor
            ElseIf LKDLInvoiceViewModel IsNot Nothing Then
                Return LKDLInvoiceViewModel.GetValue(Of Guid)("Debtor")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim lOldValue = ItemModel.Debtor
                ' Debtor_DebtorLK is re-raised with the key so a bound debtor picker shows the new
                ' selection.
                If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                    RaisePropertyChanged("Debtor")
                    RaisePropertyChanged("Debtor_DebtorLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("Debtor", lOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Overrides the inherited caption with the same user-first lookup as the other labels, under
    ''' the language key Debtor.
    ''' </summary>
    Public Overrides ReadOnly Property Debtor_Label() As String
        Get
            Dim lDsc = ""
            If Not UserGetLabelDsc("Debtor", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return lDsc
        End Get
    End Property

    ''' <summary>
    ''' Overridden with the common rule: a user Hide or Show decides; otherwise the debtor is shown
    ''' in every view mode.
    ''' </summary>
    Public Overrides ReadOnly Property Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property Debtor_ToolTip() As String
        Get
            Dim lTtp As String = UserDefinedToolTip("Debtor")
            If lTtp = "" Then lTtp = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            Return lTtp
        End Get
    End Property

#End Region
#End Region

#Region " Properties: ExportedDate Overrides "
#Region " Property (1):  ExportedDate - Exported Date         Date     " ' (1 of 9)

    ''' <summary>
    ''' A user formatter from UserGetFormattedValue wins. Otherwise a set date is rendered as
    ''' two-digit day, abbreviated month name and two-digit year in the current UI culture, so month
    ''' names follow the user's language, and an unset date gives an empty string.
    ''' </summary>
    Public ReadOnly Property ExportedDate_Formatted() As String
        Get
            Dim lFrmtVal As String = ""
            If Not UserGetFormattedValue("ExportedDate", lFrmtVal) Then
                If ExportedDate.HasValue Then
                    lFrmtVal = CDate(ExportedDate).ToString("dd-MMM-yy", Thread.CurrentThread.CurrentUICulture)
                End If
            End If
            Return lFrmtVal
        End Get
    End Property
    ''' <summary>
    ''' Date counterpart of AcademicYearTerm; Nothing means no export date is recorded, and
    ''' ExportedDate_IsChecked is built on that.
    ''' </summary>
    <VSEditor("tblDLInvoice", "ExportedDate")>
    Public Property ExportedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                Return If(ItemModel.ExportedDate Is Nothing, Nothing, ItemModel.ExportedDate)
            ElseIf LKDLInvoiceViewModel IsNot Nothing Then
                Return LKDLInvoiceViewModel.GetValue(Of Date?)("ExportedDate")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date?)
            If ItemModel IsNot Nothing Then
                Dim lOldValue = ItemModel.ExportedDate
                If ChangePropertyValue(ItemModel.ExportedDate, value, "ExportedDate") Then
                    RaisePropertyChanged("ExportedDate")
                    ' Both the formatted text and the AddMode visibility are derived from this
                    ' value, so they are re-raised with it.
                    RaisePropertyChanged("ExportedDate_Formatted")
                    RaisePropertyChanged("ExportedDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Date?)("ExportedDate", lOldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property ExportedDate_Label() As String
        Get
            Dim lDsc = ""
            If Not UserGetLabelDsc("ExportedDate", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("ExportedDate", "Exported Date")
            End If
            Return lDsc
        End Get
    End Property

    '''<summary>Use to determine if a value should be entered by the user</summary>
    Public Property ExportedDate_IsChecked() As Boolean
        Get
            ' As with the term, checked is simply HasValue of the date.
            Return ExportedDate.HasValue
        End Get
        Set(value As Boolean)
            Dim lOldValue = ExportedDate.HasValue
            ' Checking writes today's date with the time part cut off, so any earlier export date
            ' held at that moment is replaced by today.
            If value = True Then
                ExportedDate = CDate(DateTime.Now.Date)
            Else
                ' Unchecking clears the date through the ExportedDate setter, which also re-raises
                ' ExportedDate_Formatted so the displayed text goes blank.
                ExportedDate = Nothing
            End If
            RaisePropertyChanged("ExportedDate_IsChecked")
            RaisePropertyChanged("ExportedDate_Visible")
            PropertyModified(Of Boolean)("ExportedDate_IsChecked", lOldValue, True)
        End Set
    End Property


    ''' <summary>
    ''' In AddMode the export date stays hidden until one is set, matching the rule in
    ''' AcademicYearTerm_Visible.
    ''' </summary>
    Public ReadOnly Property ExportedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExportedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.AddMode
                            If ExportedDate Is Nothing Then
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
    Public ReadOnly Property ExportedDate_ToolTip() As String
        Get
            Dim lTtp As String = UserDefinedToolTip("ExportedDate")
            If lTtp = "" Then lTtp = XperiosLanguage.GetLanguageString("ExportedDate_ToolTip", "Enter Exported Date")
            Return lTtp
        End Get
    End Property
#End Region
#End Region

#Region " Properties: InvoiceHeading Overrides "
#Region " Property (1):  InvoiceHeading - Invoice Heading         " ' (2 of 5)

    ''' <summary>
    ''' The 255-character limit is declared on the VSEditor attribute for the editor; the setter
    ''' passes the text on unchanged.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public Property InvoiceHeading As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InvoiceHeading Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.InvoiceHeading
            ElseIf LKDLInvoiceViewModel IsNot Nothing Then
                Return LKDLInvoiceViewModel.GetValue(Of String)("InvoiceHeading")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is ignored, so a binding cannot null the heading; an empty
            ' string is accepted and is the way to clear it.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim lOldValue = ItemModel.InvoiceHeading
                If ChangePropertyValue(ItemModel.InvoiceHeading, value, "InvoiceHeading") Then
                    RaisePropertyChanged("InvoiceHeading")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("InvoiceHeading", lOldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Same user-first caption lookup as the other fields, under the language key InvoiceHeading.
    ''' </summary>
    Public ReadOnly Property InvoiceHeading_Label() As String
        Get
            Dim lDsc = ""
            If Not UserGetLabelDsc("InvoiceHeading", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
            End If
            Return lDsc
        End Get
    End Property


    Public ReadOnly Property InvoiceHeading_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' VB treats Nothing as equal to "" here, so in View mode a heading that
                            ' is Nothing or empty stays hidden; Add mode shows it for the user to enter.
                            If InvoiceHeading = "" Then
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
    ''' <summary>
    ''' User tooltip first, then the translated default for key InvoiceHeading_ToolTip.
    ''' </summary>
    Public ReadOnly Property InvoiceHeading_ToolTip() As String
        Get
            Dim lTtp As String = UserDefinedToolTip("InvoiceHeading")
            If lTtp = "" Then lTtp = XperiosLanguage.GetLanguageString("InvoiceHeading_ToolTip", "Enter Invoice Heading")
            Return lTtp
        End Get
    End Property
#End Region
#End Region

#Region " Properties: InvoiceType Overrides "

#Region " Property (2):  InvoiceType Formatted  - Invoice Type                 " ' (1 of 9)

    ''' <summary>
    ''' A user formatter wins. Otherwise the text comes from fixed English strings per numeric code
    ''' rather than from XperiosLanguage, so it is not translated; for example, InvoiceType 15
    ''' yields Exams Sessions and 2 yields Termly Invoice.
    ''' </summary>
    Public ReadOnly Property InvoiceType_Formatted() As String
        Get
            Dim lFrmtVal As String = ""
            If Not UserGetFormattedValue("InvoiceType", lFrmtVal) Then
                Select Case InvoiceType
                    Case 1 'YearlyInvoice
                        lFrmtVal = "Yearly Invoice"
                    Case 11 'AuditionInvoice
                        lFrmtVal = "Audition"
                    Case 12 'EventInvoice
                        lFrmtVal = "Event"
                    Case 13 'StudyInvoice
                        lFrmtVal = "Study"
                    Case 15  'ExamInvoice
                        lFrmtVal = "Exams Sessions"
                    Case 16  'ResourceInvoice
                        lFrmtVal = "Resource Purchase"
                    Case 2    'TermlyInvoice
                        lFrmtVal = "Termly Invoice"
                    ' Codes that are not listed, such as 3 or 14, produce an empty string.
                    Case Else
                        lFrmtVal = ""
                End Select
            End If
            Return lFrmtVal
        End Get
    End Property

#End Region

#Region " Property (1):  InvoiceType - Invoice Type         Byte     " ' (1 of 9)

    ''' <summary>
    ''' Stored as a nullable Byte, so codes range from 0 to 255; InvoiceType_Formatted and
    ''' SelectedInvoiceType are both derived from this value.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public Property InvoiceType As Byte?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.InvoiceType
            ElseIf LKDLInvoiceViewModel IsNot Nothing Then
                Return LKDLInvoiceViewModel.GetValue(Of Byte?)("InvoiceType")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Byte?)
            ' A Nothing assignment is ignored, so once set, the type can be changed but not
            ' cleared through this property.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                ' The old value is held as Byte? to match the PropertyModified(Of Byte?) call
                ' below.
                Dim lOldValue As Byte? = ItemModel.InvoiceType
                ' value.Value cannot throw here because a Nothing value already returned early
                ' above.
                If ChangePropertyValue(ItemModel.InvoiceType, value.Value, "InvoiceType") Then
                    RaisePropertyChanged("InvoiceType")
                    ' The formatted text is re-raised with the value since it is derived from it.
                    RaisePropertyChanged("InvoiceType_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Byte?)("InvoiceType", lOldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property InvoiceType_Label() As String
        Get
            Dim lDsc = ""
            If Not UserGetLabelDsc("InvoiceType", lDsc) Then
                lDsc = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            End If
            Return lDsc
        End Get
    End Property


    ''' <summary>
    ''' The type field itself is shown in every view mode unless a user rule hides it.
    ''' </summary>
    Public ReadOnly Property InvoiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>Allows all InvoiceTypes to exist in editor at same time</summary>
    Public ReadOnly Property InvoiceType_YearlyInvoice_Visible() As Boolean
        Get
            ' Each invoice kind has its own visibility key, here InvoiceType_YearlyInvoice, so
            ' user rules can hide single choices; with no rule the choice is shown regardless of
            ' ViewMode.
            Select Case UserCodeCheckVisibility("InvoiceType_YearlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>Allows all InvoiceTypes to exist in editor at same time</summary>
    Public ReadOnly Property InvoiceType_AuditionInvoice_Visible() As Boolean
        Get
            ' Same per-kind rule under the key InvoiceType_AuditionInvoice; in this file only the
            ' yearly, audition and event kinds have such properties.
            Select Case UserCodeCheckVisibility("InvoiceType_AuditionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>Allows all InvoiceTypes to exist in editor at same time</summary>
    Public ReadOnly Property InvoiceType_EventInvoice_Visible() As Boolean
        Get
            ' The event kind follows the same user-rule-then-show pattern; none of these per-kind
            ' checks depends on the current InvoiceType value.
            Select Case UserCodeCheckVisibility("InvoiceType_EventInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region
#End Region
#End Region

End Class
