Imports System.Linq
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Lookup Lists"

    ' The lists LoadLookupsAsync fills; the collection reads them by name through GetValue.
    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            Return m_ActivityRateLK
        End Get
        Set(value As List(Of LKActivityRateViewModel))
            m_ActivityRateLK = value
        End Set
    End Property

    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            Return m_BursaryLK
        End Get
        Set(value As List(Of LKBursaryViewModel))
            m_BursaryLK = value
        End Set
    End Property

    Public Property ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
        Get
            Return m_ExamBoardCentreLK
        End Get
        Set(value As List(Of LKExamBoardCentreViewModel))
            m_ExamBoardCentreLK = value
        End Set
    End Property

    Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            Return m_ExamBoardGradeLK
        End Get
        Set(value As List(Of LKExamBoardGradeViewModel))
            m_ExamBoardGradeLK = value
        End Set
    End Property

    Public Property GenderLK As List(Of LKGenderViewModel)
        Get
            Return m_GenderLK
        End Get
        Set(value As List(Of LKGenderViewModel))
            m_GenderLK = value
        End Set
    End Property

    Public Property InterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            Return m_InterestSourceLK
        End Get
        Set(value As List(Of LKInterestSourceViewModel))
            m_InterestSourceLK = value
        End Set
    End Property

    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            Return m_TortenixFormLK
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            m_TortenixFormLK = value
        End Set
    End Property

    Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            Return m_ResourceGroupLK
        End Get
        Set(value As List(Of LKResourceGroupViewModel))
            m_ResourceGroupLK = value
        End Set
    End Property

    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            Return m_ServiceTypeLK
        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            m_ServiceTypeLK = value
        End Set
    End Property

    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            Return m_SubjectLK
        End Get
        Set(value As List(Of LKSubjectViewModel))
            m_SubjectLK = value
        End Set
    End Property

    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            Return m_VATCodeLK
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            m_VATCodeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            Dim lkAvailable = GetAvailableLK(Of LKActivityRateViewModel)
            If lkAvailable IsNot Nothing Then
                Return lkAvailable.ToList
            ElseIf Me.ActivityRateLK IsNot Nothing Then
                Return FilterLookup(Of LKActivityRateViewModel)("ActivityRate", Me.ActivityRateLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            Dim lkAvailable = GetAvailableLK(Of LKBursaryViewModel)
            If lkAvailable IsNot Nothing Then
                Return lkAvailable.ToList
            ElseIf Me.BursaryLK IsNot Nothing Then
                Return FilterLookup(Of LKBursaryViewModel)("Bursary", Me.BursaryLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AvailableExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
        Get
            Dim lkAvailable = GetAvailableLK(Of LKExamBoardCentreViewModel)
            If lkAvailable IsNot Nothing Then
                Return lkAvailable.ToList
            ElseIf Me.ExamBoardCentreLK IsNot Nothing Then
                Return FilterLookup(Of LKExamBoardCentreViewModel)("ExamBoardCentre", Me.ExamBoardCentreLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
        Get
            Dim lkAvailable = GetAvailableLK(Of LKExamBoardGradeViewModel)
            If lkAvailable IsNot Nothing Then
                Return lkAvailable.ToList
            ElseIf Me.ExamBoardGradeLK IsNot Nothing Then
                Return FilterLookup(Of LKExamBoardGradeViewModel)("ExamBoardGrade", Me.ExamBoardGradeLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AvailableGenderLK As List(Of LKGenderViewModel)
        Get
            Dim lkAvailable = GetAvailableLK(Of LKGenderViewModel)
            If lkAvailable IsNot Nothing Then
                Return lkAvailable.ToList
            ElseIf Me.GenderLK IsNot Nothing Then
                Return FilterLookup(Of LKGenderViewModel)("Gender", Me.GenderLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AvailableInterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            Dim lkAvailable = GetAvailableLK(Of LKInterestSourceViewModel)
            If lkAvailable IsNot Nothing Then
                Return lkAvailable.ToList
            ElseIf Me.InterestSourceLK IsNot Nothing Then
                Return FilterLookup(Of LKInterestSourceViewModel)("InterestSource", Me.InterestSourceLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            Dim lkAvailable = GetAvailableLK(Of LKTortenixFormViewModel)
            If lkAvailable IsNot Nothing Then
                Return lkAvailable.ToList
            ElseIf Me.TortenixFormLK IsNot Nothing Then
                Return FilterLookup(Of LKTortenixFormViewModel)("TortenixForm", Me.TortenixFormLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            Dim lkAvailable = GetAvailableLK(Of LKResourceGroupViewModel)
            If lkAvailable IsNot Nothing Then
                Return lkAvailable.ToList
            ElseIf Me.ResourceGroupLK IsNot Nothing Then
                Return FilterLookup(Of LKResourceGroupViewModel)("ResourceGroup", Me.ResourceGroupLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            Dim lkAvailable = GetAvailableLK(Of LKServiceTypeViewModel)
            If lkAvailable IsNot Nothing Then
                Return lkAvailable.ToList
            ElseIf Me.ServiceTypeLK IsNot Nothing Then
                Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", Me.ServiceTypeLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            Dim lkAvailable = GetAvailableLK(Of LKSubjectViewModel)
            If lkAvailable IsNot Nothing Then
                Return lkAvailable.ToList
            ElseIf Me.SubjectLK IsNot Nothing Then
                Return FilterLookup(Of LKSubjectViewModel)("Subject", Me.SubjectLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "VATCodeLK Lookups"

    ''' <summary>
    ''' Use the available lookup items, or else <see cref="VATCodeLK"/>, to obtain the available <see cref="LKVATCodeViewModel"/>s.
    ''' </summary>
    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            ' Available lookup items take precedence. VATCodeLK is used only when no available
            ' items are returned.
            Dim lkAvailable = GetAvailableLK(Of LKVATCodeViewModel)
            If lkAvailable IsNot Nothing Then
                ' ToList builds a new list on every read, so changes made to the returned list
                ' do not carry over to the next read.
                Return lkAvailable.ToList
            ElseIf Me.VATCodeLK IsNot Nothing Then
                ' The lookup is filtered by the "VATCode" field name.
                Return FilterLookup(Of LKVATCodeViewModel)("VATCode", Me.VATCodeLK)
            Else
                ' Callers must handle Nothing when neither source is set.
                Return Nothing
            End If
        End Get
    End Property
#End Region

#Region "InvoiceTransID Lowerlay/Accessors"

#Region "Lowerlay - InvoiceTransID (DLInvoice)"

    ' DEV20210511+
    ' Lowerlay - InvoiceTransID
    ' Comments: This lookup is based on data-bound lookup values, and is bound to the Side "DLInvoice" using the 
    ' foreign key "InvoiceTransID"

#Region "InvoiceTransID"

    ''' <summary>
    ''' Invoice lookup for InvoiceTransID, loaded on demand. A read never waits for the load.
    ''' Each read made while the cached lookup does not match the key starts another background
    ''' load. The result is stored without a change notification, so bound views only see it
    ''' when they read this property again.
    ''' </summary>
    Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get
            If Me.InvoiceTransID IsNot Nothing Then

                ' ID <> InvoiceTransID is a lifted comparison and gives a Boolean?. A Nothing
                ' result becomes False through GetValueOrDefault, so the cached lookup is
                ' kept. Only a definite mismatch falls through to start a new load.
                If m_InvoiceTransID_DLInvoiceLK IsNot Nothing Then
                    ' The loaded lookup already matches, so keep it
                    If Not (m_InvoiceTransID_DLInvoiceLK.ID <> Me.InvoiceTransID).GetValueOrDefault() Then
                        Return m_InvoiceTransID_DLInvoiceLK
                    End If
                End If

                ' The InvoiceTransID has been set, so run a Task to retrieve the lookup
                Task.Run(Function() EnsureInvoiceTransID_DLInvoiceLKLoadedAsync())

            Else
                ' Nothing set
                m_InvoiceTransID_DLInvoiceLK = Nothing
            End If

            ' This is Nothing when InvoiceTransID is Nothing, because the cache was just
            ' cleared. Otherwise it may still be the lookup for an earlier key, or Nothing,
            ' until the background load has finished.
            Return m_InvoiceTransID_DLInvoiceLK

        End Get

        Set(value As LKDLInvoiceViewModel)
            ' The field is assigned before InvoiceTransID is updated. Once the key changes,
            ' the getter therefore finds a matching lookup and starts no load. A Nothing value
            ' still clears the field, but leaves InvoiceTransID and both Modified flags
            ' untouched.
            m_InvoiceTransID_DLInvoiceLK = value
            ' DEV20210820+
            ' The Value passed may be a mockup of the actual item, so do not assign/raise anything if null.
            If m_InvoiceTransID_DLInvoiceLK IsNot Nothing Then
                ' This is Nothing if either side is Nothing. An empty key is forced to True on
                ' the next line, so a lookup always fills an empty key. A lookup whose ID is
                ' Nothing against a set key leaves this Nothing, and the test below treats
                ' that as unchanged.
                Dim bChangedValue As Boolean? =
                       (Me.InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID)
                bChangedValue = If(Me.InvoiceTransID Is Nothing, True, bChangedValue)
                ' Only a definite True counts. Assigning a lookup with the same ID leaves the
                ' key alone and does not mark anything as modified.
                If bChangedValue = True Then
                    ' Accessor Value is changed
                    Me.InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID

                    ' DEV20210611+: Changed
                    If Me.Attached Then
                        ' When this item is attached, the change is flagged on its parent
                        ' collection instead of on the item itself.
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

#Region "Accessor - Display"

    ' DEV20210322+
    ' Accessor Display
    ' Comments: The following public _DisplayName property is used to retrieve the display value.
    Public ReadOnly Property InvoiceTransID_DisplayName As String
        Get
            ' In design mode no lookup is loaded, and fixed placeholder values are shown
            ' instead, here and in each accessor below.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' This is Nothing until the background load has filled the lookup.
                Return Me.InvoiceTransID_DLInvoiceLK?.DisplayName
            End If
        End Get
    End Property

#End Region

#Region "Accessor - TransNo (DLInvoice)"

    ' DEV20210322+
    ' Class Side: DLInvoice
    ' Class Accessor: TransNo
    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.TransNo
            End If
        End Get
    End Property

#Region "Accessor - TransNo - Label"

    ''' <summary>
    ''' UserGetLabelDsc returns True to replace the label with vrLabelValue. Otherwise the
    ''' translated "TransNo" string is used, with "Trans No" as the fallback text.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Label As String
        Get
            ' Routine Value
            Dim vrLabelValue As String = ""

            ' User Sub can override the default routine value
            ' (In some cases the routine value needs to be changed, in this case the event will check the database for a value)
            If UserGetLabelDsc("InvoiceTransID_TransNo", vrLabelValue) Then Return vrLabelValue

            Return XperiosLanguage.GetLanguageString("TransNo", "Trans No")

        End Get
    End Property

#End Region

#Region "Accessor - TransNo - Visibility"

    Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
        Get

            ' User code can force the field hidden with FalseFalse or shown with TrueTrue.
            ' Only NotSet falls back to the view-mode rule below.
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet

                    ' Note: there are circumstances that an item will be checked on the User-CheckVisiblity Event
                    ' In this circumstance the value passed to the User event will be a Nullable Default (i.e. Nothing)
                    Select Case Me.ViewMode
                        ' In Details mode a TransNo of 0 hides the field. In every other view
                        ' mode the field is shown.
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details
                            ' In Details view mode, the value should display empty fields
                            Select Case Me.InvoiceTransID_TransNo
                                ' If the value is Zero, The value should not display
                                Case 0 : Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select

            End Select

            ' This is reached only when the user check returns a value other than the three
            ' handled above.
            Return False

        End Get
    End Property

#End Region

#End Region

#Region "Accessor - TransDate (DLInvoice)"

    ' DEV20210322+
    ' Class Side: DLInvoice
    ' Class Accessor: TransDate
    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.TransDate
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
        Get
            ' User Sub can override the default routine value
            ' (In some cases the routine value needs to be changed, in this case the event will check the database for a value)
            ' Routine Value
            Dim vrFormatValue As String = ""
            ' This hook works like the label hook. True means vrFormatValue replaces the
            ' built-in date format.
            If UserGetFormattedValue("InvoiceTransID_TransDate", vrFormatValue) Then
                Return vrFormatValue
            Else
                ' The format uses CurrentUICulture, so month abbreviations follow the display
                ' language. For example, 5 March 2021 gives "05-Mar-21" under an English UI
                ' culture. The currency formats below use CurrentCulture instead.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
            End If
        End Get
    End Property

#Region "Accessor - TransDate - Label"

    ''' <summary>
    ''' User code can override the label first. Otherwise the translated "TransDate" string is
    ''' used, falling back to "Trans Date".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Label As String
        Get
            ' Routine Value
            Dim vrLabelValue As String = ""

            ' User Sub can override the default routine value
            ' (In some cases the routine value needs to be changed, in this case the event will check the database for a value)
            If UserGetLabelDsc("InvoiceTransID_TransDate", vrLabelValue) Then Return vrLabelValue

            Return XperiosLanguage.GetLanguageString("TransDate", "Trans Date")

        End Get
    End Property

#End Region

#Region "Accessor - TransDate - Visibility"

    Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet

                    ' Note: there are circumstances that an item will be checked on the User-CheckVisiblity Event
                    ' In this circumstance the value passed to the User event will be a Nullable Default (i.e. Nothing)
                    Select Case Me.ViewMode
                        ' In Details mode a TransDate equal to Date.MinValue (1 January 0001)
                        ' hides the field. In other view modes it is always shown.
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details
                            ' In Details view mode, the value should display empty fields
                            Select Case Me.InvoiceTransID_TransDate
                                ' If the value is the minimum date, The value should not display
                                Case Date.MinValue : Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select

            End Select

            ' This is reached only for a user check result outside FalseFalse, TrueTrue and
            ' NotSet.
            Return False

        End Get
    End Property

#End Region

#End Region

#Region "Accessor - Debtor (DLInvoice)"

    ' DEV20210322+
    ' Class Side: DLInvoice
    ' Class Accessor: Debtor
    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.Debtor
            End If
        End Get
    End Property

#Region "Accessor - Debtor - Label"

    Public ReadOnly Property InvoiceTransID_Debtor_Label As String
        Get
            ' Routine Value
            Dim vrLabelValue As String = ""

            ' User Sub can override the default routine value
            ' (In some cases the routine value needs to be changed, in this case the event will check the database for a value)
            If UserGetLabelDsc("InvoiceTransID_Debtor", vrLabelValue) Then Return vrLabelValue

            Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")

        End Get
    End Property

#End Region

#Region "Accessor - Debtor - Visibility"

    Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
        Get

            ' Debtor has no empty-value rule. With NotSet it is shown in every view mode,
            ' whatever its value.
            Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet

                    ' Note: there are circumstances that an item will be checked on the User-CheckVisiblity Event
                    ' In this circumstance the value passed to the User event will be a Nullable Default (i.e. Nothing)
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#End Region

#Region "Accessor - TransValue (DLInvoice)"

    ' DEV20210322+
    ' Class Side: DLInvoice
    ' Class Accessor: TransValue
    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.TransValue
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
        Get
            ' User Sub can override the default routine value
            ' (In some cases the routine value needs to be changed, in this case the event will check the database for a value)
            ' Routine Value
            Dim vrFormatValue As String = ""
            ' When user code returns True, its text replaces the currency format.
            If UserGetFormattedValue("InvoiceTransID_TransValue", vrFormatValue) Then
                Return vrFormatValue
            Else
                ' No format provider is passed, so the currency symbol and separators come
                ' from CurrentCulture, not CurrentUICulture. For example, 1234.5 gives
                ' "£1,234.50" under en-GB.
                Return String.Format("{0:c}", InvoiceTransID_TransValue)
            End If
        End Get
    End Property

#Region "Accessor - TransValue - Label"

    Public ReadOnly Property InvoiceTransID_TransValue_Label As String
        Get
            ' Routine Value
            Dim vrLabelValue As String = ""

            ' User Sub can override the default routine value
            ' (In some cases the routine value needs to be changed, in this case the event will check the database for a value)
            If UserGetLabelDsc("InvoiceTransID_TransValue", vrLabelValue) Then Return vrLabelValue

            Return XperiosLanguage.GetLanguageString("TransValue", "Trans Value")

        End Get
    End Property

#End Region

#Region "Accessor - TransValue - Visibility"

    Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet

                    ' Note: there are circumstances that an item will be checked on the User-CheckVisiblity Event
                    ' In this circumstance the value passed to the User event will be a Nullable Default (i.e. Nothing)
                    Select Case Me.ViewMode
                        ' In Details mode a TransValue of 0 hides the field, so a zero-value
                        ' invoice shows no amount there.
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details
                            ' In Details view mode, the value should display empty fields
                            Select Case Me.InvoiceTransID_TransValue
                                ' If the value is Zero, The value should not display
                                Case 0D : Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#End Region

#Region "Accessor - PaidValue (DLInvoice)"

    ' DEV20210817+
    ' Class Side: DLInvoice
    ' Class Accessor: PaidValue
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.PaidValue
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
        Get
            ' User Sub can override the default routine value
            ' (In some cases the routine value needs to be changed, in this case the event will check the database for a value)
            ' Routine Value
            Dim vrFormatValue As String = ""
            If UserGetFormattedValue("InvoiceTransID_PaidValue", vrFormatValue) Then
                Return vrFormatValue
            Else
                ' As with TransValue, this is formatted with CurrentCulture. A PaidValue of 0
                ' gives "£0.00" under en-GB.
                Return String.Format("{0:c}", InvoiceTransID_PaidValue)
            End If
        End Get
    End Property

#Region "Accessor - PaidValue - Label"

    Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
        Get
            ' Routine Value
            Dim vrLabelValue As String = ""

            ' User Sub can override the default routine value
            ' (In some cases the routine value needs to be changed, in this case the event will check the database for a value)
            If UserGetLabelDsc("InvoiceTransID_PaidValue", vrLabelValue) Then Return vrLabelValue

            Return XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")

        End Get
    End Property

#End Region

#Region "Accessor - PaidValue - Visibility"

    Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet

                    ' Note: there are circumstances that an item will be checked on the User-CheckVisiblity Event
                    ' In this circumstance the value passed to the User event will be a Nullable Default (i.e. Nothing)
                    Select Case Me.ViewMode
                        ' In Details mode a PaidValue of 0 hides the field. Other view modes
                        ' show it, as "£0.00" under en-GB.
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details
                            ' In Details view mode, the value should display empty fields
                            Select Case Me.InvoiceTransID_PaidValue
                                ' If the value is Zero, The value should not display
                                Case 0D : Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#End Region

#Region "Accessor - Status (DLInvoice)"

    ' DEV20210322+
    ' Class Side: DLInvoice
    ' Class Accessor: Status
    ' DEV20210506+: Property value changed to string (TFS11247)
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status As String
        Get
            ' The design-mode sample status "D" formats as "Disputed".
            If Bootstrapper.IsDesignMode Then
                Return "D"
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.Status
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Formatted As String
        Get
            ' User Sub can override the default routine value
            ' (In some cases the routine value needs to be changed, in this case the event will check the database for a value)
            ' Routine Value
            Dim vrFormatValue As String = ""
            ' When user code returns True, its text replaces the status caption.
            If UserGetFormattedValue("InvoiceTransID_Status", vrFormatValue) Then
                Return vrFormatValue
            ElseIf Me.InvoiceTransID_Status Is Nothing Then
                Return ""
            Else
                ' Each status is a single character, matching MaxLength:=1 on the accessor.
                ' Any other code formats as an empty string; for example "X" gives "".
                Select Case Me.InvoiceTransID_Status
                    Case "D"
                        Return "Disputed"
                    Case "N"
                        Return "Normal"
                    Case "P"
                        Return "Pending"
                    Case "R"
                        Return "Review"
                    Case Else
                        Return ""
                End Select
            End If
        End Get
    End Property

#Region "Accessor - Status - Label"

    Public ReadOnly Property InvoiceTransID_Status_Label As String
        Get
            ' Routine Value
            Dim vrLabelValue As String = ""

            ' User Sub can override the default routine value
            ' (In some cases the routine value needs to be changed, in this case the event will check the database for a value)
            If UserGetLabelDsc("InvoiceTransID_Status", vrLabelValue) Then Return vrLabelValue

            Return XperiosLanguage.GetLanguageString("Status", "Status")

        End Get
    End Property

#End Region

#Region "Accessor - Status - Visibility"

    Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet

                    ' Note: there are circumstances that an item will be checked on the User-CheckVisiblity Event
                    ' In this circumstance the value passed to the User event will be a Nullable Default (i.e. Nothing)
                    Select Case Me.ViewMode
                        ' Select Case on a string uses Visual Basic string comparison, where
                        ' Nothing equals "". A status that has not loaded yet therefore also
                        ' hides the field in Details mode.
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details
                            ' In Details view mode, the value should display empty fields
                            Select Case Me.InvoiceTransID_Status
                                ' If the value is empty, The value should not display
                                Case "" : Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Accessor - Status - Option - Disputed - Visibility"

    Public ReadOnly Property InvoiceTransID_Status_Disputed_Visible As Boolean
        Get
            ' A single status option defaults to shown. Only user code returning FalseFalse
            ' hides it.
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Disputed")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Return True
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Accessor - Status - Option - Normal - Visibility"

    Public ReadOnly Property InvoiceTransID_Status_Normal_Visible As Boolean
        Get
            ' A single status option defaults to shown. Only user code returning FalseFalse
            ' hides it.
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Normal")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Return True
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Accessor - Status - Option - Pending - Visibility"

    Public ReadOnly Property InvoiceTransID_Status_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Pending")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Return True
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Accessor - Status - Option - Review - Visibility"

    Public ReadOnly Property InvoiceTransID_Status_Review_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status_Review")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Return True
            End Select

            Return False

        End Get
    End Property

#End Region

#End Region

#Region "Accessor - OrderNo (DLInvoice)"

    ' DEV20210322+
    ' Class Side: DLInvoice
    ' Class Accessor: OrderNo
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OrderNo Value)"
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.OrderNo
            End If
        End Get
    End Property

#Region "Accessor - OrderNo - Label"

    Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
        Get
            ' Routine Value
            Dim vrLabelValue As String = ""

            ' User Sub can override the default routine value
            ' (In some cases the routine value needs to be changed, in this case the event will check the database for a value)
            If UserGetLabelDsc("InvoiceTransID_OrderNo", vrLabelValue) Then Return vrLabelValue

            Return XperiosLanguage.GetLanguageString("OrderNo", "Order No")

        End Get
    End Property

#End Region

#Region "Accessor - OrderNo - Visibility"

    Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet

                    ' Note: there are circumstances that an item will be checked on the User-CheckVisiblity Event
                    ' In this circumstance the value passed to the User event will be a Nullable Default (i.e. Nothing)
                    Select Case Me.ViewMode
                        ' As with Status, Nothing matches "" here, so an OrderNo that is not
                        ' loaded yet hides the field in Details mode.
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details
                            ' In Details view mode, the value should display empty fields
                            Select Case Me.InvoiceTransID_OrderNo
                                ' If the value is empty, The value should not display
                                Case "" : Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#End Region

#Region "Accessor - InvoiceHeading (DLInvoice)"

    ' DEV20210322+
    ' Class Side: DLInvoice
    ' Class Accessor: InvoiceHeading
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(InvoiceHeading Value)"
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.InvoiceHeading
            End If
        End Get
    End Property

#Region "Accessor - InvoiceHeading - Label"

    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
        Get
            ' Routine Value
            Dim vrLabelValue As String = ""

            ' User Sub can override the default routine value
            ' (In some cases the routine value needs to be changed, in this case the event will check the database for a value)
            If UserGetLabelDsc("InvoiceTransID_InvoiceHeading", vrLabelValue) Then Return vrLabelValue

            Return XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")

        End Get
    End Property

#End Region

#Region "Accessor - InvoiceHeading - Visibility"

    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet

                    ' Note: there are circumstances that an item will be checked on the User-CheckVisiblity Event
                    ' In this circumstance the value passed to the User event will be a Nullable Default (i.e. Nothing)
                    Select Case Me.ViewMode
                        ' Nothing matches "" in this string Select, so a missing or not yet
                        ' loaded InvoiceHeading hides the field in Details mode.
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details
                            ' In Details view mode, the value should display empty fields
                            Select Case Me.InvoiceTransID_InvoiceHeading
                                ' If the value is empty, The value should not display
                                Case "" : Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#End Region

#Region "Accessor - AcademicYear (DLInvoice)"

    ' DEV20210322+
    ' Class Side: DLInvoice
    ' Class Accessor: AcademicYear
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.AcademicYear
            End If
        End Get
    End Property

#Region "Accessor - AcademicYear - Label"

    Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
        Get
            ' Routine Value
            Dim vrLabelValue As String = ""

            ' User Sub can override the default routine value
            ' (In some cases the routine value needs to be changed, in this case the event will check the database for a value)
            If UserGetLabelDsc("InvoiceTransID_AcademicYear", vrLabelValue) Then Return vrLabelValue

            Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")

        End Get
    End Property

#End Region

#Region "Accessor - AcademicYear - Visibility"

    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
        Get

            ' AcademicYear has no empty-value rule. With NotSet it is shown in every view
            ' mode.
            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet

                    ' Note: there are circumstances that an item will be checked on the User-CheckVisiblity Event
                    ' In this circumstance the value passed to the User event will be a Nullable Default (i.e. Nothing)
                    Select Case Me.ViewMode
                        ' The field is shown in every view mode.
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#End Region

#Region "Accessor - AcademicYearTerm (DLInvoice)"

    ' DEV20210322+
    ' Class Side: DLInvoice
    ' Class Accessor: AcademicYearTerm
    <VSEditor("tblDLInvoice", "AcademicYearTerm")>
    Public ReadOnly Property InvoiceTransID_AcademicYearTerm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Guid? passes Nothing through unchanged while the lookup is not loaded.
                Return Me.InvoiceTransID_DLInvoiceLK?.AcademicYearTerm
            End If
        End Get
    End Property

#Region "Accessor - AcademicYearTerm - Label"

    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Label As String
        Get
            ' Routine Value
            Dim vrLabelValue As String = ""

            ' User Sub can override the default routine value
            ' (In some cases the routine value needs to be changed, in this case the event will check the database for a value)
            If UserGetLabelDsc("InvoiceTransID_AcademicYearTerm", vrLabelValue) Then Return vrLabelValue

            Return XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")

        End Get
    End Property

#End Region

#Region "Accessor - AcademicYearTerm - Visibility"

    Public ReadOnly Property InvoiceTransID_AcademicYearTerm_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYearTerm")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet

                    ' Note: there are circumstances that an item will be checked on the User-CheckVisiblity Event
                    ' In this circumstance the value passed to the User event will be a Nullable Default (i.e. Nothing)
                    Select Case Me.ViewMode
                        ' AcademicYearTerm is the only nullable value in this group. When
                        ' there is no term, including while the lookup is still loading, the
                        ' field is hidden in Details mode.
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details
                            ' In Details view mode, the value should display empty fields
                            Select Case Me.InvoiceTransID_AcademicYearTerm.HasValue
                                ' If there is no value, The value should not display
                                Case False : Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#End Region

#Region "Accessor - InvoiceType (DLInvoice)"

    ' DEV20210410+
    ' Class Side: DLInvoice
    ' Class Accessor: InvoiceType
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample type 1 formats as "Yearly Invoice".
                Return 1
            Else
                Return Me.InvoiceTransID_DLInvoiceLK?.InvoiceType
            End If
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
        Get
            ' User Sub can override the default routine value
            ' (In some cases the routine value needs to be changed, in this case the event will check the database for a value)
            ' Routine Value
            Dim vrFormatValue As String = ""
            ' When user code returns True, its text replaces the invoice-type caption.
            If UserGetFormattedValue("InvoiceTransID_InvoiceType", vrFormatValue) Then
                Return vrFormatValue
            Else
                ' Codes 1, 2, 11, 12, 13 and 15 have captions. Code 14 and every other code,
                ' including 0, give an empty string. Being a Byte, the code is always between
                ' 0 and 255.
                Select Case Me.InvoiceTransID_InvoiceType
                    Case 1
                        Return "Yearly Invoice"
                    Case 11
                        Return "Audition"
                    Case 12
                        Return "Event"
                    Case 13
                        Return "Study"
                    Case 15
                        Return "Exams Sessions"
                    Case 2
                        Return "Termly Invoice"
                    Case 14
                        Return ""
                    Case Else
                        Return ""
                End Select
            End If
        End Get
    End Property

#Region "Accessor - InvoiceType - Label"

    Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
        Get
            ' Routine Value
            Dim vrLabelValue As String = ""

            ' User Sub can override the default routine value
            ' (In some cases the routine value needs to be changed, in this case the event will check the database for a value)
            If UserGetLabelDsc("InvoiceTransID_InvoiceType", vrLabelValue) Then Return vrLabelValue

            Return XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")

        End Get
    End Property

#End Region

#Region "Accessor - InvoiceType - Visibility"

    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
        Get

            ' InvoiceType has no empty-value rule. A code with an empty caption, such as 14,
            ' still shows the field when NotSet.
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet

                    ' Note: there are circumstances that an item will be checked on the User-CheckVisiblity Event
                    ' In this circumstance the value passed to the User event will be a Nullable Default (i.e. Nothing)
                    Select Case Me.ViewMode
                        ' The field is shown in every view mode.
                        Case Else
                            Return True
                    End Select

            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Accessor - InvoiceType - Option - YearlyInvoice - Visibility"

    Public ReadOnly Property InvoiceTransID_InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            ' A single invoice-type option defaults to shown. Only user code returning
            ' FalseFalse hides it.
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_YearlyInvoice")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Return True
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Accessor - InvoiceType - Option - AuditionInvoice - Visibility"

    Public ReadOnly Property InvoiceTransID_InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            ' A single invoice-type option defaults to shown. Only user code returning
            ' FalseFalse hides it.
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_AuditionInvoice")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Return True
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Accessor - InvoiceType - Option - EventInvoice - Visibility"

    Public ReadOnly Property InvoiceTransID_InvoiceType_EventInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_EventInvoice")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Return True
            End Select

            Return False

        End Get
    End Property

#End Region

#Region "Accessor - InvoiceType - Option - StudyInvoice - Visibility"

    Public ReadOnly Property InvoiceTransID_InvoiceType_StudyInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType_StudyInvoice")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.FalseFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.TrueTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    Return True
            End Select

            Return False

        End Get
    End Property

#End Region

#End Region

#End Region

#End Region

#End Region

End Class
