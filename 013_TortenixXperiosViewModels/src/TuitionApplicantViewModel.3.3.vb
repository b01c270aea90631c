Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel


    Public Overrides Property Bursary2_IsChecked() As Boolean
        Get
            Return Bursary2.HasValue
        End Get
        Set(value As Boolean)
            ' The old state is read before Bursary2 or its lookup is touched, so it reflects what
            ' the user saw before clicking.
            Dim blnOldValue As Boolean = Bursary2.HasValue

            If value = False Then
                Bursary2 = Nothing
            Else
                'Setup
                If AvailableBursaryLK.Count = 0 Then
                    DisplayMessage("Select " & Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else

                    Bursary2_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged("Bursary2_BursaryLK")
                End If
            End If

            ' These notifications are raised on every path, including the empty-list path. A bound
            ' checkbox therefore rereads Bursary2.HasValue and shows the real state.
            RaisePropertyChanged("Bursary2_IsChecked")
            RaisePropertyChanged("Bursary2_Visible")
            ' The old checked state is captured before any change, so PropertyModified sees the
            ' state from before the click, even when the bursary list was empty.
            PropertyModified("Bursary2_IsChecked", blnOldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property Bursary2_Visible() As Boolean
        Get
            ' User code decides first, and Hide or Show wins outright. Under DefaultLogic,
            ' read-only mode hides empty values and every other view mode shows the field. Any
            ' other result hides it.
            Select Case UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If Bursary2.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property Bursary2_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Bursary2")
            ' A Nothing tooltip compares equal to "" in Visual Basic, so this assignment turns
            ' Nothing into an empty string. The property never returns Nothing.
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Formatted() As String
        Get
            Dim strRtn As String = ""
            'Check if user code wants to decorate the formatted string
            If UserGetFormattedValue("Bursary2Amt", strRtn) = True Then Return strRtn
            ' String.Format without a provider uses the current thread culture. The currency
            ' symbol and separators therefore follow CurrentCulture, not the UI culture used for
            ' the date.
            Return String.Format("{0:c}", Bursary2Amt) 'Eg "£100.00"
        End Get
    End Property

    Public Overrides Property Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1D
            ' Reads fall through in order: the design-mode sample, then ItemModel, then the lookup
            ' view model by field name, then 0D.
            If Me.ItemModel IsNot Nothing Then Return ItemModel.Bursary2Amt
            If Me.LKTuitionApplicantViewModel IsNot Nothing Then Return Me.LKTuitionApplicantViewModel.GetValue(Of Decimal)("Bursary2Amt") Else Return 0D
        End Get
        Set(value As Decimal)
            ' Writes need ItemModel. A view model backed only by LKTuitionApplicantViewModel
            ' silently ignores assignments and marks nothing as modified.
            If Me.ItemModel Is Nothing Then Return
            ' The old value is read before ChangePropertyValue writes into ItemModel, so
            ' PropertyModified receives the prior value.
            Dim oldValue As Decimal = ItemModel.Bursary2Amt
            ' ChangePropertyValue only gates the change notifications. The modified marking below
            ' runs either way, so assigning the current value still flags the model, the
            ' collection and this view model as modified.
            If ChangePropertyValue(ItemModel.Bursary2Amt, value, "Bursary2Amt") Then
                RaisePropertyChanged("Bursary2Amt")
                RaisePropertyChanged("Bursary2Amt_Formatted")

            End If
            'Mark the changes as modified this will mark both the Model and any parent collection as modified as well.
            ItemModel.MarkAsModified() 'Mark this model as modified

            'If this item is in a collection set the collection top modified
            If Attached Then
                ' ParentCollection is only touched when the item is attached to a collection.
                ParentCollection.Modified = True
            End If

            Me.Modified = True 'Mark the viewModel as modified
            PropertyModified("Bursary2Amt", oldValue, True)

        End Set
    End Property
    Public Overrides ReadOnly Property Bursary2Amt_Label As String 'Language string "Bursary2Amt"
        Get
            Dim strRtn As String = ""
            ' A user-defined label takes precedence. Otherwise the language table is used, with
            ' the English text as the fallback when the key is missing.
            If UserGetLabelDsc("Bursary2Amt", strRtn) = True Then Return strRtn
            Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
        End Get
    End Property
    Public Overrides ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Bursary2Amt")
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property

    Public Overrides ReadOnly Property Bursary2Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In read-only mode a zero amount hides the field. Any non-zero
                            ' amount, including a negative one, shows it.
                            If Bursary2Amt = 0D Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ChangeRequestDate_Formatted() As String
        Get
            Dim strRtn As String = ""
            'Check if user code wants to decorate the formatted string
            If UserGetFormattedValue("ChangeRequestDate", strRtn) = True Then Return strRtn
            ' The date uses CurrentUICulture, so the abbreviated month name follows the UI
            ' language, with a two-digit day and year. A missing date returns the empty strRtn.
            If ChangeRequestDate IsNot Nothing Then Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChangeRequestDate)
            Return strRtn
        End Get
    End Property

    Public Overrides Overloads Property ChangeRequestDate As Date?
        Get
            ' Design mode returns sample values so the designer can render the form without a
            ' loaded record.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If Me.ItemModel IsNot Nothing Then
                ' When ItemModel exists but holds no date, this If falls through and the getter
                ' ends without a Return, which yields Nothing, the default of Date?.
                ' LKTuitionApplicantViewModel is read only when ItemModel itself is Nothing.
                If ItemModel.ChangeRequestDate IsNot Nothing Then Return ItemModel.ChangeRequestDate
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                Return Me.LKTuitionApplicantViewModel.GetValue(Of Date?)("ChangeRequestDate")

            Else
                ' With no backing source at all, the date reads as Nothing, which also hides it in
                ' read-only mode.
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If Me.ItemModel Is Nothing Then
                Return
            End If
            Dim oldValue As Date? = ItemModel.ChangeRequestDate
            If ChangePropertyValue(ItemModel.ChangeRequestDate, value, "ChangeRequestDate") Then
                RaisePropertyChanged("ChangeRequestDate")
                RaisePropertyChanged("ChangeRequestDate_Formatted")
                ' ChangeRequestDate_Visible is raised because read-only visibility depends on
                ' whether a date is set.
                RaisePropertyChanged("ChangeRequestDate_Visible")

            End If
            'Mark the changes as modified this will mark both the Model and any parent collection as modified as well.
            ItemModel.MarkAsModified() 'Mark this model as modified

            'If this item is in a collection set the collection top modified
            If Attached Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True 'Mark the viewModel as modified
            PropertyModified("ChangeRequestDate", oldValue, True)

        End Set
    End Property
    Public Overrides ReadOnly Property ChangeRequestDate_Label As String 'Language string "ChangeRequestDate"
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("ChangeRequestDate", strRtn) = True Then Return strRtn
            Return XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
        End Get
    End Property

    Public Overrides Property ChangeRequestDate_IsChecked() As Boolean
        Get
            Return ChangeRequestDate.HasValue
        End Get
        Set(value As Boolean)
            Dim blnOldValue As Boolean = ChangeRequestDate.HasValue
            ' Checking stamps today's date with the time part cleared, and it overwrites any
            ' existing date even if the box was already checked. Unchecking clears the date. Going
            ' through the property reuses its change notifications and modified tracking.
            ChangeRequestDate = If(value, Date.Now.Date, CType(Nothing, Date?)) 'This will raise the 'Property_Modified' event
            RaisePropertyChanged("ChangeRequestDate_IsChecked")
            RaisePropertyChanged("ChangeRequestDate_Visible")
            ' This reports the checkbox change separately from the ChangeRequestDate change that
            ' the property setter already reported.
            PropertyModified("ChangeRequestDate_IsChecked", blnOldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property ChangeRequestDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If ChangeRequestDate.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property ChangeRequestDate_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ChangeRequestDate")
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property

    Public Overrides Overloads Property ChangeRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ChangeRequestInfo Value)"
            If Me.ItemModel IsNot Nothing Then
                Return ItemModel.ChangeRequestInfo
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                Return Me.LKTuitionApplicantViewModel.GetValue(Of String)("ChangeRequestInfo")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped entirely, and nothing is marked modified. To clear
            ' the text, assign "" instead.
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Return
            Dim oldValue As String = ItemModel.ChangeRequestInfo
            If ChangePropertyValue(ItemModel.ChangeRequestInfo, value, "ChangeRequestInfo") Then
                RaisePropertyChanged("ChangeRequestInfo")
            End If
            'Mark the changes as modified this will mark both the Model and any parent collection as modified as well.
            ItemModel.MarkAsModified() 'Mark this model as modified

            'If this item is in a collection set the collection top modified
            If Attached Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True 'Mark the viewModel as modified
            PropertyModified("ChangeRequestInfo", oldValue, True)

        End Set
    End Property
    Public Overrides ReadOnly Property ChangeRequestInfo_Label As String 'Language string "ChangeRequestInfo"
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("ChangeRequestInfo", strRtn) = True Then Return strRtn
            Return XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
        End Get
    End Property


    Public Overrides ReadOnly Property ChangeRequestInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Visual Basic's = treats Nothing as equal to "", so both null and
                            ' empty text hide the field in read-only mode.
                            If ChangeRequestInfo = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property ChangeRequestInfo_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ChangeRequestInfo")
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property


    ''' <summary>
    ''' Byte limits the stored count to the range 0 through 255.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ConnectionRequestCnt")>
    Public Property ConnectionRequestCnt As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel IsNot Nothing Then Return ItemModel.ConnectionRequestCnt
            ' Without ItemModel or a lookup view model, the count reads as zero.
            If Me.LKTuitionApplicantViewModel IsNot Nothing Then Return Me.LKTuitionApplicantViewModel.GetValue(Of Byte)("ConnectionRequestCnt") Else Return 0
        End Get
        Set(value As Byte)
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue As Byte = ItemModel.ConnectionRequestCnt
            If ChangePropertyValue(ItemModel.ConnectionRequestCnt, value, "ConnectionRequestCnt") Then RaisePropertyChanged("ConnectionRequestCnt")
            'Mark the changes as modified this will mark both the Model and any parent collection as modified as well.
            ItemModel.MarkAsModified() 'Mark this model as modified

            'If this item is in a collection set the collection top modified
            If Attached Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True 'Mark the viewModel as modified
            PropertyModified("ConnectionRequestCnt", oldValue, True)

        End Set
    End Property
    Public ReadOnly Property ConnectionRequestCnt_Label As String 'Language string "ConnectionRequestCnt"
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("ConnectionRequestCnt", strRtn) = True Then Return strRtn
            ' The fallback caption keeps the abbreviation "Cnt" as it appears in the field name.
            Return XperiosLanguage.GetLanguageString("ConnectionRequestCnt", "Connection Request Cnt")
        End Get
    End Property

    Public ReadOnly Property ConnectionRequestCnt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConnectionRequestCnt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Both branches return True, so under DefaultLogic the count is shown
                            ' even when it is zero, unlike the amount fields.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ConnectionRequestCnt_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("ConnectionRequestCnt")
            ' This is the only tooltip here with a built-in fallback. The other tooltips are empty
            ' unless user code supplies text.
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("ConnectionRequestCnt_ToolTip", "Count of emails to Parent/Guardian requesting connection - Used when no PupilID")
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to the CurrentLevel column of tblTuitionApplicant. The
    ''' getter and setter follow the same ItemModel-then-lookup pattern as the other text fields.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
    Public Property CurrentLevel As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CurrentLevel Value)"
            If Me.ItemModel IsNot Nothing Then
                Return ItemModel.CurrentLevel
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                Return Me.LKTuitionApplicantViewModel.GetValue(Of String)("CurrentLevel")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with ChangeRequestInfo, a Nothing assignment is ignored without marking anything
            ' modified. Assign "" to clear the level.
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Return
            Dim oldValue As String = ItemModel.CurrentLevel
            If ChangePropertyValue(ItemModel.CurrentLevel, value, "CurrentLevel") Then
                RaisePropertyChanged("CurrentLevel")
            End If
            'Mark the changes as modified this will mark both the Model and any parent collection as modified as well.
            ItemModel.MarkAsModified() 'Mark this model as modified

            'If this item is in a collection set the collection top modified
            If Attached Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True 'Mark the viewModel as modified
            PropertyModified("CurrentLevel", oldValue, True)

        End Set
    End Property
    Public ReadOnly Property CurrentLevel_Label As String 'Language string "CurrentLevel"
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("CurrentLevel", strRtn) = True Then Return strRtn
            Return XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
        End Get
    End Property


    Public ReadOnly Property CurrentLevel_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Null and empty both count as "" here, so a missing level is hidden
                            ' in read-only mode.
                            If CurrentLevel = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CurrentLevel_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("CurrentLevel")
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property

    Public Overrides Overloads Property Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                ' As with ChangeRequestDate, an ItemModel with no Debtor makes the getter end
                ' without a Return and yield Nothing. The lookup view model is not consulted in
                ' that case.
                If ItemModel.Debtor IsNot Nothing Then Return ItemModel.Debtor
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                Return Me.LKTuitionApplicantViewModel.GetValue(Of Guid?)("Debtor")

            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Me.ItemModel Is Nothing Then
                Return
            End If
            Dim oldValue As Guid? = ItemModel.Debtor
            If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                RaisePropertyChanged("Debtor")
                ' Debtor_Visible depends on Debtor.HasValue in read-only mode. Debtor_DebtorLK is
                ' raised so the bound lookup selection follows the new key.
                RaisePropertyChanged("Debtor_Visible")
                RaisePropertyChanged("Debtor_DebtorLK")

            End If
            'Mark the changes as modified this will mark both the Model and any parent collection as modified as well.
            ItemModel.MarkAsModified() 'Mark this model as modified

            'If this item is in a collection set the collection top modified
            If Attached Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True 'Mark the viewModel as modified
            PropertyModified("Debtor", oldValue, True)

        End Set
    End Property
    Public Overrides ReadOnly Property Debtor_Label As String 'Language string "Debtor"
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("Debtor", strRtn) = True Then Return strRtn
            Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End Get
    End Property

    Public Overrides Property Debtor_IsChecked() As Boolean
        Get
            Return Debtor.HasValue
        End Get
        Set(value As Boolean)
            Dim blnOldValue As Boolean = Debtor.HasValue
            ' Only unchecking does anything here. Checking leaves Debtor empty, so
            ' Debtor_IsChecked reads back False until a Debtor is set through the Debtor property.
            If value = False Then Debtor = Nothing
            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")
            ' This runs even when checking left Debtor unchanged, so listeners see an IsChecked
            ' modification with an unchanged value.
            PropertyModified("Debtor_IsChecked", blnOldValue, True)
        End Set
    End Property


    Public Overrides ReadOnly Property Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If Debtor.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property Debtor_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Debtor")
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property

    Public ReadOnly Property Discount_Formatted() As String
        Get
            Dim strRtn As String = ""
            'Check if user code wants to decorate the formatted string
            If UserGetFormattedValue("Discount", strRtn) = True Then Return strRtn
            Return String.Format("{0:c}", Discount) 'Eg "£100.00"
        End Get
    End Property

    Public Overrides Overloads Property Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1D
            If Me.ItemModel IsNot Nothing Then Return ItemModel.Discount
            ' With neither ItemModel nor a lookup view model, the discount reads as zero. In
            ' read-only mode that hides the field.
            If Me.LKTuitionApplicantViewModel IsNot Nothing Then Return Me.LKTuitionApplicantViewModel.GetValue(Of Decimal)("Discount") Else Return 0D
        End Get
        Set(value As Decimal)
            If Me.ItemModel Is Nothing Then Return
            Dim oldValue As Decimal = ItemModel.Discount
            If ChangePropertyValue(ItemModel.Discount, value, "Discount") Then
                RaisePropertyChanged("Discount")
                RaisePropertyChanged("Discount_Formatted")

            End If
            'Mark the changes as modified this will mark both the Model and any parent collection as modified as well.
            ItemModel.MarkAsModified() 'Mark this model as modified

            'If this item is in a collection set the collection top modified
            If Attached Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True 'Mark the viewModel as modified
            PropertyModified("Discount", oldValue, True)

        End Set
    End Property
    Public Overrides ReadOnly Property Discount_Label As String 'Language string "Discount"
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("Discount", strRtn) = True Then Return strRtn
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property
    Public Overrides ReadOnly Property Discount_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Discount")
            If strToolTip = "" Then strToolTip = ""
            Return strToolTip
        End Get
    End Property

    Public Overrides ReadOnly Property Discount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' As with Bursary2Amt, only exactly zero hides the field in read-only
                            ' mode.
                            If Discount = 0D Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public Overrides Overloads Property DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            If Me.ItemModel IsNot Nothing Then
                Return ItemModel.DiscountDsc
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                Return Me.LKTuitionApplicantViewModel.GetValue(Of String)("DiscountDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored, and nothing is marked modified.
            If value Is Nothing OrElse Me.ItemModel Is Nothing Then Return
            Dim oldValue As String = ItemModel.DiscountDsc
            If ChangePropertyValue(ItemModel.DiscountDsc, value, "DiscountDsc") Then
                RaisePropertyChanged("DiscountDsc")
            End If
            'Mark the changes as modified this will mark both the Model and any parent collection as modified as well.
            ItemModel.MarkAsModified() 'Mark this model as modified

            'If this item is in a collection set the collection top modified
            If Attached Then
                ParentCollection.Modified = True
            End If

            Me.Modified = True 'Mark the viewModel as modified
            PropertyModified("DiscountDsc", oldValue, True)

        End Set
    End Property
    Public Overrides ReadOnly Property DiscountDsc_Label As String 'Language string "DiscountDsc"
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("DiscountDsc", strRtn) = True Then Return strRtn
            ' DiscountDsc falls back to the same caption as Discount_Label. Both fields show
            ' "Discount" unless the language table or user code gives them different text.
            Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
        End Get
    End Property

    Public Overrides ReadOnly Property DiscountDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Null and empty descriptions are both hidden in read-only mode, for
                            ' the same reason as CurrentLevel.
                            If DiscountDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

End Class
