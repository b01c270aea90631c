' Presents one invoice record to a bindable UI as typed properties, each paired with label,
' visibility and tooltip companions, plus a formatted text for the invoice type and a checkbox for
' the optional term. Every value getter checks in the same order: design mode first, then the
' loaded ItemModel, then a by-name lookup on LKDLInvoiceViewModel, and finally the type's default.
' Setters write through ChangePropertyValue and raise change notices for the property and any
' companion derived from it. They then flag the model, the parent collection when attached, and
' this view model as modified, and pass the prior value to PropertyModified. Labels, visibility
' and tooltips ask the user hooks UserGetLabelDsc, UserCodeCheckVisibility and UserDefinedToolTip
' first, and use built-in defaults only when those hooks give nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel

    ''' <summary>
    ''' Takes the key and text pairs from CoreFunctions.GetEnumList and sorts them by their text, so
    ''' a bound list shows the invoice types alphabetically rather than in numeric code order. A new
    ''' LINQ query is built on each read and runs only when enumerated, so every read of
    ''' SelectedInvoiceType repeats the sort.
    ''' </summary>
    Public ReadOnly Property InvoiceTypeEnums As IEnumerable(Of KeyValuePair(Of DLInvoiceModel.InvoiceTypeEnum, String))
        Get
            Return CoreFunctions.GetEnumList(Of DLInvoiceModel.InvoiceTypeEnum)().OrderBy(Function(x) x.Value)
        End Get

    End Property

    ''' <summary>
    ''' Compares the stored Byte code with each enum key numerically, so a stored code of 1 selects
    ''' the pair whose member has the underlying value 1. The property is read-only: a new selection
    ''' is written through InvoiceType.
    ''' </summary>
    Public ReadOnly Property SelectedInvoiceType As KeyValuePair(Of DLInvoiceModel.InvoiceTypeEnum, String)
        Get
            ' When InvoiceType is Nothing, the HasValue test matches nothing. When no enum
            ' member matches, FirstOrDefault also finds nothing. In both cases the result is a
            ' default pair whose Value is Nothing.
            Return InvoiceTypeEnums.Where(Function(x) InvoiceType.HasValue AndAlso x.Key = InvoiceType.Value).FirstOrDefault
        End Get
    End Property

#Region "Properties"

    ''' <summary>
    ''' Typed view of the base class's ItemModelBase. Each value property below reads from it and
    ''' writes to it. When it is Nothing, the stored-field setters do nothing and the getters fall
    ''' back to LKDLInvoiceViewModel.
    ''' </summary>
    Public Property ItemModel As DLInvoiceModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As DLInvoiceModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

#Region "Fields"

    ''' <summary>
    ''' The getter's order matters. Design mode comes first, so a designer surface never touches
    ''' ItemModel. Next comes the loaded model, then a lookup by column name on
    ''' LKDLInvoiceViewModel. The final Return Nothing gives the default Guid value.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public Overloads Property AcademicYear As System.Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYear
            ElseIf Me.LKDLInvoiceViewModel IsNot Nothing Then
                Return Me.LKDLInvoiceViewModel.GetValue(Of System.Guid)("AcademicYear")
            End If

            Return Nothing
        End Get
        Set(ByVal Value As System.Guid)
            ' With no ItemModel the assignment is dropped, because the LKDLInvoiceViewModel
            ' fallback is only read from, never written.
            If ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue runs, so the PropertyModified
                ' call at the end reports the value as it was before this assignment.
                Dim OldValue As System.Guid = ItemModel.AcademicYear
                ' Change notices fire only when ChangePropertyValue returns True.
                ' AcademicYear_AcademicYearLK is notified together with AcademicYear, so bindings
                ' to either name re-read after a change.
                If ChangePropertyValue(ItemModel.AcademicYear, Value, "AcademicYear") Then
                    MyBase.RaisePropertyChanged("AcademicYear")
                    MyBase.RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ' These flags are set whether or not ChangePropertyValue returned True. Assigning
                ' the current value still marks the model and this view model as modified and
                ' still calls PropertyModified.
                ItemModel.MarkAsModified()
                ' ParentCollection is touched only while Attached is True, so a detached item
                ' never reaches for a collection.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("AcademicYear", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A description supplied by UserGetLabelDsc is used when the hook returns True. Otherwise the
    ''' caption comes from XperiosLanguage, keyed by the field name, with the English caption passed
    ''' as the second argument.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim DisplayText As String = ""
            If UserGetLabelDsc("AcademicYear", DisplayText) = False Then
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Else
                Return DisplayText
            End If
        End Get
    End Property
    ''' <summary>
    ''' UserCodeCheckVisibility decides. Hidden returns False and Visible returns True. Conditional
    ''' shows the field in grid and single views, and any other view mode falls out of the inner
    ''' Select to the final Return True, so the field is visible there too.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EmbededInGrid
                            Return True
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SingleView
                            Return True
                    End Select
                ' Any result other than the three states listed above hides the field.
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' In VB a Nothing string compares equal to "", so if UserDefinedToolTip yields Nothing, "" is
    ''' returned and bindings never receive Nothing from this property.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim DisplayText As String = UserDefinedToolTip("AcademicYear")
            If DisplayText = "" Then Return ""
            Return DisplayText
        End Get
    End Property

    ''' <summary>
    ''' Optional link to a term. Nothing means no term is chosen, and that state drives both
    ''' AcademicYearTerm_IsChecked and the SingleView rule in AcademicYearTerm_Visible.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYearTerm")>
    Public Overloads Property AcademicYearTerm As System.Nullable(Of System.Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return New System.Nullable(Of System.Guid)(System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches give the same result as ItemModel.AcademicYearTerm: its value when
                ' HasValue is True, otherwise an empty Nullable.
                If ItemModel.AcademicYearTerm.HasValue Then
                    Return ItemModel.AcademicYearTerm
                Else
                    Return New System.Nullable(Of System.Guid)
                End If
            ElseIf Me.LKDLInvoiceViewModel IsNot Nothing Then
                Return Me.LKDLInvoiceViewModel.GetValue(Of System.Nullable(Of System.Guid))("AcademicYearTerm")
            End If

            Return New System.Nullable(Of System.Guid)
        End Get
        Set(ByVal Value As System.Nullable(Of System.Guid))
            If ItemModel IsNot Nothing Then
                Dim OldValue As System.Nullable(Of System.Guid) = ItemModel.AcademicYearTerm
                If ChangePropertyValue(ItemModel.AcademicYearTerm, Value, "AcademicYearTerm") Then
                    MyBase.RaisePropertyChanged("AcademicYearTerm")
                    ' AcademicYearTerm_Visible is notified here because, in SingleView, its result
                    ' depends on whether a term is set.
                    MyBase.RaisePropertyChanged("AcademicYearTerm_Visible")
                    MyBase.RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("AcademicYearTerm", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            Dim DisplayText As String = ""
            If UserGetLabelDsc("AcademicYearTerm", DisplayText) = False Then
                Return XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            Else
                Return DisplayText
            End If
        End Get
    End Property
    ''' <summary>
    ''' Checkbox over the optional term. It reads as checked exactly when AcademicYearTerm has a
    ''' value, so it stays in step with any other code that sets or clears the term.
    ''' </summary>
    Public Overloads Property AcademicYearTerm_IsChecked As Boolean
        Get
            Return AcademicYearTerm.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before either branch, so PropertyModified reports the checked state as it
            ' was before this toggle.
            Dim OldValue As Boolean = AcademicYearTerm.HasValue
            If value = False Then
                ' Unchecking clears the term through the AcademicYearTerm setter. That setter does
                ' nothing when ItemModel is Nothing, and in that case the box re-reads as
                ' unchanged.
                AcademicYearTerm = Nothing
            Else
                ' Checking needs at least one available term. With an empty list a message is
                ' shown, the term stays unset, and the next read of this property still returns
                ' False.
                If AvailableAcademicYearTermLK.Count = 0 Then
                    Tortenix.Core.ViewModels.BaseViewModel.DisplayMessage("Select " & AcademicYearTerm_Label, "No 'Academic Year Terms' found. Please close this form and define at least one 'Academic Year Term' in order to select this option")
                Else
                    ' Checking selects the first entry of AvailableAcademicYearTermLK. With three
                    ' terms listed, for example, entry 0 becomes the term, and the term's value
                    ' then makes the getter return True.
                    AcademicYearTerm_AcademicYearTermLK = AvailableAcademicYearTermLK.Item(0)
                    RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
                End If
            End If
            ' These notices and PropertyModified run on every assignment, even when checking was
            ' refused for lack of terms. A bound checkbox therefore re-reads HasValue and shows
            ' the real state.
            MyBase.RaisePropertyChanged("AcademicYearTerm_IsChecked")
            MyBase.RaisePropertyChanged("AcademicYearTerm_Visible")
            PropertyModified("AcademicYearTerm_IsChecked", OldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Unlike AcademicYear, the Conditional case here depends on the data. In SingleView the field
    ''' is hidden while no term is set, and every other view mode shows it. For example, a single
    ''' view with a chosen term shows the field.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SingleView
                            If AcademicYearTerm.HasValue = False Then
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
            Return True
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_ToolTip As String
        Get
            Dim DisplayText As String = UserDefinedToolTip("AcademicYearTerm")
            If DisplayText = "" Then Return ""
            Return DisplayText
        End Get
    End Property

    ''' <summary>
    ''' Follows the same read and write sequence as AcademicYear. The setter also notifies
    ''' CreatedBy_CreatedByLK, so bindings to that name re-read when the creator changes.
    ''' </summary>
    <VSEditor("tblDLInvoice", "CreatedBy")>
    Public Overloads Property CreatedBy As System.Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CreatedBy
            ElseIf Me.LKDLInvoiceViewModel IsNot Nothing Then
                Return Me.LKDLInvoiceViewModel.GetValue(Of System.Guid)("CreatedBy")
            End If

            Return Nothing
        End Get
        Set(ByVal Value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As System.Guid = ItemModel.CreatedBy
                If ChangePropertyValue(ItemModel.CreatedBy, Value, "CreatedBy") Then
                    MyBase.RaisePropertyChanged("CreatedBy")
                    MyBase.RaisePropertyChanged("CreatedBy_CreatedByLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("CreatedBy", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same label rule as the other fields: the user description first, then the XperiosLanguage
    ''' string keyed "CreatedBy".
    ''' </summary>
    Public ReadOnly Property CreatedBy_Label As String
        Get
            Dim DisplayText As String = ""
            If UserGetLabelDsc("CreatedBy", DisplayText) = False Then
                Return XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            Else
                Return DisplayText
            End If
        End Get
    End Property
    ''' <summary>
    ''' Conditional shows this field in every view mode, because other modes reach the final Return
    ''' True.
    ''' </summary>
    Public ReadOnly Property CreatedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EmbededInGrid
                            Return True
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SingleView
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Normalises a Nothing tooltip to "", as for the other fields.
    ''' </summary>
    Public ReadOnly Property CreatedBy_ToolTip As String
        Get
            Dim DisplayText As String = UserDefinedToolTip("CreatedBy")
            If DisplayText = "" Then Return ""
            Return DisplayText
        End Get
    End Property

    ''' <summary>
    ''' Overrides the ContactLedgerViewModel member, so code that works through the base class reads
    ''' and writes this invoice's debtor in ItemModel. It carries no VSEditor attribute, unlike the
    ''' other stored fields here.
    ''' </summary>
    Public Overrides Property Debtor As System.Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Debtor
            ElseIf Me.LKDLInvoiceViewModel IsNot Nothing Then
                Return Me.LKDLInvoiceViewModel.GetValue(Of System.Guid)("Debtor")
            End If

            Return Nothing
        End Get
        Set(ByVal Value As System.Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As System.Guid = ItemModel.Debtor
                ' Debtor_DebtorLK is notified together with Debtor, so bindings to either name
                ' re-read after a change.
                If ChangePropertyValue(ItemModel.Debtor, Value, "Debtor") Then
                    MyBase.RaisePropertyChanged("Debtor")
                    MyBase.RaisePropertyChanged("Debtor_DebtorLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Debtor", OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Overridden together with Debtor, so the base class's debtor label follows the same user hook
    ''' and language lookup as the invoice's own fields.
    ''' </summary>
    Public Overrides ReadOnly Property Debtor_Label As String
        Get
            Dim DisplayText As String = ""
            If UserGetLabelDsc("Debtor", DisplayText) = False Then
                Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Else
                Return DisplayText
            End If
        End Get
    End Property
    ''' <summary>
    ''' Conditional shows the debtor in every view mode, matching the fields that do not depend on
    ''' data.
    ''' </summary>
    Public Overrides ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EmbededInGrid
                            Return True
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SingleView
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Override of the base tooltip, normalising Nothing to "".
    ''' </summary>
    Public Overrides ReadOnly Property Debtor_ToolTip As String
        Get
            Dim DisplayText As String = UserDefinedToolTip("Debtor")
            If DisplayText = "" Then Return ""
            Return DisplayText
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute names the tblDLInvoice column and records a MaxLength of 255 next to
    ''' it.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public Overloads Property InvoiceHeading As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(InvoiceHeading Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.InvoiceHeading
            ElseIf Me.LKDLInvoiceViewModel IsNot Nothing Then
                Return Me.LKDLInvoiceViewModel.GetValue(Of String)("InvoiceHeading")
            End If

            Return Nothing
        End Get
        Set(ByVal Value As String)
            ' A Nothing assignment is ignored entirely, so the heading can be emptied only by
            ' assigning "" and is never set to Nothing through this setter.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As String = ItemModel.InvoiceHeading
                    ' Only InvoiceHeading itself is notified here, because no companion name is
                    ' derived from the heading text.
                    If ChangePropertyValue(ItemModel.InvoiceHeading, Value, "InvoiceHeading") Then
                        MyBase.RaisePropertyChanged("InvoiceHeading")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("InvoiceHeading", OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property InvoiceHeading_Label As String
        Get
            Dim DisplayText As String = ""
            If UserGetLabelDsc("InvoiceHeading", DisplayText) = False Then
                Return XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
            Else
                Return DisplayText
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceHeading_Visible As Boolean
        Get
            ' In Conditional mode a single view shows the heading only when it has text. Every
            ' other view mode shows it.
            Select Case UserCodeCheckVisibility("InvoiceHeading")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SingleView
                            ' Nothing also equals "" in VB, so a missing heading and an empty
                            ' heading are both hidden in SingleView. A heading such as "Term 1
                            ' fees" is shown.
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
            Return True
        End Get
    End Property
    Public ReadOnly Property InvoiceHeading_ToolTip As String
        Get
            Dim DisplayText As String = UserDefinedToolTip("InvoiceHeading")
            If DisplayText = "" Then Return ""
            Return DisplayText
        End Get
    End Property

    ''' <summary>
    ''' A text supplied by the UserGetFormattedValue hook takes priority. Otherwise each known type
    ''' code maps to a fixed English caption.
    ''' </summary>
    Public ReadOnly Property InvoiceType_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("InvoiceType", FormattedValue) Then Return FormattedValue

            ' The Byte code is compared with each enum member numerically. When InvoiceType is
            ' Nothing the comparisons are not True, so no Case matches and the property returns
            ' "", as it does for a code with no listed member.
            Select Case InvoiceType
                Case DLInvoiceModel.InvoiceTypeEnum.Yearly
                    Return "Yearly Invoice"

                Case DLInvoiceModel.InvoiceTypeEnum.Audition
                    Return "Audition"

                Case DLInvoiceModel.InvoiceTypeEnum.Event
                    Return "Event"

                Case DLInvoiceModel.InvoiceTypeEnum.Study
                    Return "Study"

                Case DLInvoiceModel.InvoiceTypeEnum.ExamSession
                    Return "Exams Sessions"

                Case DLInvoiceModel.InvoiceTypeEnum.Termly
                    Return "Termly Invoice"
            End Select



            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Stored as a nullable Byte holding a DLInvoiceModel.InvoiceTypeEnum code. In design mode the
    ''' getter returns code 1, so the formatted text and the selected pair have a value to show.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public Overloads Property InvoiceType As System.Nullable(Of Byte)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return New System.Nullable(Of Byte)(1)
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.InvoiceType
            ElseIf Me.LKDLInvoiceViewModel IsNot Nothing Then
                Return Me.LKDLInvoiceViewModel.GetValue(Of System.Nullable(Of Byte))("InvoiceType")
            End If

            Return Nothing
        End Get
        Set(ByVal Value As System.Nullable(Of Byte))
            ' Nothing is ignored, so once a type is set this property cannot clear it. Only the
            ' unwrapped Byte is passed to ChangePropertyValue.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim OldValue As System.Nullable(Of Byte) = ItemModel.InvoiceType
                    If ChangePropertyValue(ItemModel.InvoiceType, Value.Value, "InvoiceType") Then
                        MyBase.RaisePropertyChanged("InvoiceType")
                        ' InvoiceType_Formatted is notified because its caption is derived from
                        ' this code.
                        MyBase.RaisePropertyChanged("InvoiceType_Formatted")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    PropertyModified("InvoiceType", OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property InvoiceType_Label As String
        Get
            Dim DisplayText As String = ""
            ' Same label rule as the other fields: the user description first, then the
            ' XperiosLanguage string keyed "InvoiceType".
            If UserGetLabelDsc("InvoiceType", DisplayText) = False Then
                Return XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            Else
                Return DisplayText
            End If
        End Get
    End Property
    Public ReadOnly Property InvoiceType_Visible As Boolean
        Get
            ' Visibility of the whole type field. The six per-option properties below are checked
            ' separately.
            Select Case UserCodeCheckVisibility("InvoiceType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EmbededInGrid
                            Return True
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SingleView
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Yearly choice alone. It is keyed "InvoiceType_YearlyInvoice" in
    ''' UserCodeCheckVisibility, so a hook can hide this one option while the type field stays
    ''' visible. Conditional shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType_YearlyInvoice")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EmbededInGrid
                            Return True
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SingleView
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' The Audition option follows the same rule under its own key, "InvoiceType_AuditionInvoice".
    ''' </summary>
    Public ReadOnly Property InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType_AuditionInvoice")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EmbededInGrid
                            Return True
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SingleView
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' The Event option follows the same rule under its own key, "InvoiceType_EventInvoice".
    ''' </summary>
    Public ReadOnly Property InvoiceType_EventInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType_EventInvoice")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EmbededInGrid
                            Return True
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SingleView
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' The Study option follows the same rule under its own key, "InvoiceType_StudyInvoice".
    ''' </summary>
    Public ReadOnly Property InvoiceType_StudyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType_StudyInvoice")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EmbededInGrid
                            Return True
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SingleView
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' The exam-sessions option follows the same rule under its own key,
    ''' "InvoiceType_ExamSessionInvoice".
    ''' </summary>
    Public ReadOnly Property InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType_ExamSessionInvoice")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EmbededInGrid
                            Return True
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SingleView
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The Termly option follows the same rule. Each of the six option properties returns True
    ''' unless its hook answers Hidden or a state outside the three it handles.
    ''' </summary>
    Public ReadOnly Property InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceType_TermlyInvoice")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.EmbededInGrid
                            Return True
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.SingleView
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Normalises a Nothing tooltip for the type field to "". Per-option tooltips are not exposed.
    ''' </summary>
    Public ReadOnly Property InvoiceType_ToolTip As String
        Get
            Dim DisplayText As String = UserDefinedToolTip("InvoiceType")
            If DisplayText = "" Then Return ""
            Return DisplayText
        End Get
    End Property

#End Region

#End Region

End Class
