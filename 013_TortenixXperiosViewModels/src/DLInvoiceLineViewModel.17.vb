' Presents one line of an invoice for display and editing. Its transaction number, ID and date
' come from the parent invoice view model, so DLInvoiceViewModel must be assigned before those
' properties are read. It supplies localised labels and tooltips, derived totals, and a pupil name
' that is loaded in the background and announced through change notifications. In edit mode, edits
' to the VAT code, amounts or bursary ticks refresh the VAT rate, clear amounts or recalculate the
' fee. Per-property visibility follows the current configuration and the lookup lists that are
' loaded.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Partial Class DLInvoiceLineViewModel


       ''' <summary>
       ''' Always read from the parent invoice, so a line never holds its own number, and it throws
       ''' if DLInvoiceViewModel is still Nothing. Any assignment, including one made while loading
       ''' or copying a model, throws an exception.
       ''' </summary>
       Public Overrides Property TransNo As Integer
           Get
               Return DLInvoiceViewModel.TransNo
           End Get
           Set(ByVal value As Integer)
               Throw New Exception("Invalid attempt to set TransNo on DLInvoiceLine")
           End Set
       End Property


       ''' <summary>
       ''' Delegates to the parent invoice like TransNo, and rejects every assignment in the same
       ''' way.
       ''' </summary>
       Public Overrides Property InvoiceTransID As Guid
           Get
               Return DLInvoiceViewModel.InvoiceTransID
           End Get
           Set(ByVal value As Guid)
               Throw New Exception("Invalid attempt to set InvoiceTransID on DLInvoiceLine")
           End Set
       End Property

       ''' <summary>
       ''' The line's date is the parent invoice's date, and assigning it always throws.
       ''' </summary>
       Public Overrides Property TransDate As Date
           Get
               Return DLInvoiceViewModel.TransDate
           End Get
           Set(ByVal value As Date)
               Throw New Exception("Invalid attempt to set TransDate on DLInvoiceLine")
           End Set
       End Property


#Region " Custom Code "

       '==================================================================================	
       ' Start of Model Members (auto-generated, do not modify this comment)
       '==================================================================================	
       Private m_DLInvoiceViewModel As DLInvoiceViewModel
       ''' <summary>
       ''' The parent invoice that TransNo, InvoiceTransID, TransDate and TotalReceiptValue read
       ''' from. A notification is raised only when ChangePropertyValue reports that the stored
       ''' value was changed.
       ''' </summary>
       Public Property DLInvoiceViewModel As DLInvoiceViewModel
           Get
               Return m_DLInvoiceViewModel
           End Get
           Set(value As DLInvoiceViewModel)

               If ChangePropertyValue(Of DLInvoiceViewModel)(m_DLInvoiceViewModel, value, "") Then
                   RaisePropertyChanged("DLInvoiceViewModel")

               End If

           End Set
       End Property

       Public Overrides ReadOnly Property Status_Formatted As String
           Get
               ' Maps the one-letter status code to a display word. Any other code, including
               ' Nothing, falls to Case Else and shows an empty string.
               Select Case Status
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
           End Get
       End Property

       '==================================================================================	
       ' End of Model Members (auto-generated, do not modify this comment)
       '==================================================================================	
       Public ReadOnly Property RemoveDiscountCode_ToolTip As String
           Get
               ' The first argument is the language key and the second is the fallback text used
               ' for it.
               Return XperiosLanguage.GetLanguageString("RemoveDiscountCode_ToolTip", "Remove the Discount Code")
           End Get
       End Property

       Public Overrides ReadOnly Property TransValue_Label As String
           Get
               ' Looks up the key "TransValue" rather than "TransValue_Label", so it shares a
               ' translation entry with anything else that uses that key.
               Return XperiosLanguage.GetLanguageString("TransValue", "Total Value")
           End Get
       End Property

       Public Overrides ReadOnly Property TransValue_ToolTip As String
           Get
               Return XperiosLanguage.GetLanguageString("TransValue_ToolTip", "Value of adjustment being raised")
           End Get
       End Property

       Public ReadOnly Property InvoiceTransNo_Label As String
           Get
               Return XperiosLanguage.GetLanguageString("InvoiceTransNo_Label", "Invoice No : ")
           End Get
       End Property

       Public ReadOnly Property InvoiceTransDate_Label As String
           Get
               Return XperiosLanguage.GetLanguageString("InvoiceTransDate_Label", "Invoice Date : ")
           End Get
       End Property

       Public ReadOnly Property InvoiceTransCost_Label As String
           Get
               Return XperiosLanguage.GetLanguageString("InvoiceTransCost_Label", "Invoice Cost : ")
           End Get
       End Property

       Public ReadOnly Property OrgTransValue_Label As String
           Get
               Return XperiosLanguage.GetLanguageString("OrgTransValue_Label", "Orginal Value : ")
           End Get
       End Property

       Public ReadOnly Property OrgTransValue_ToolTip As String
           Get
               Return XperiosLanguage.GetLanguageString("OrgTransValue_ToolTip", "Value of the original invoice ")
           End Get
       End Property

       Public ReadOnly Property NettValue_Label As String
           Get
               Return XperiosLanguage.GetLanguageString("NettValue", "Nett Value")
           End Get
       End Property

       Public ReadOnly Property NettValue_ToolTip As String
           Get
               Return XperiosLanguage.GetLanguageString("NettValue_ToolTip", "Value due after adjustment credits")
           End Get
       End Property

       Public ReadOnly Property NettValue As Decimal
           Get
               ' Nett value is goods plus VAT, for example 100.00 + 20.00 = 120.00; it is not
               ' stored and is recomputed on every read.
               Return GoodsValue + VATValue
           End Get
       End Property

       Public ReadOnly Property NettValue_Formatted As String
           Get
               ' The "c" format uses the current culture's currency symbol and decimals, so 120
               ' shows as "£120.00" under en-GB.
               Return String.Format("{0:c}", NettValue)
           End Get
       End Property

       Public ReadOnly Property NettCost_Label As String
           Get
               Return XperiosLanguage.GetLanguageString("NettCost_Label", "Nett Cost : ")
           End Get
       End Property

       Public ReadOnly Property NettCost_ToolTip As String
           Get
               Return XperiosLanguage.GetLanguageString("NettCost_ToolTip", "Value due after adjustments")
           End Get
       End Property

       'Action called to perform the Posting to the Ledger
       Private _PostAction As Action(Of DLInvoiceLineViewModel)
       ''' <summary>
       ''' Holds the delegate that performs the ledger posting for this line. The setter raises no
       ''' change notification, so a binding will not see a replacement.
       ''' </summary>
       Public Property PostAction As Action(Of DLInvoiceLineViewModel)
           Get
               Return _PostAction
           End Get
           Set(value As Action(Of DLInvoiceLineViewModel))
               _PostAction = value
           End Set
       End Property

       Private m_PostTitle As String
       Public Property PostTitle As String
           Get
               Return m_PostTitle
           End Get
           Set(value As String)
               If Me.ChangePropertyValue(Of String)(m_PostTitle, value, "") Then
                   Me.RaisePropertyChanged("PostTitle")
               End If
           End Set
       End Property

       ReadOnly Property TotalReceiptValue As Decimal
           Get
               ' Comes straight from the parent's Payments and throws if DLInvoiceViewModel has
               ' not been set.
               Return DLInvoiceViewModel.Payments
           End Get
       End Property

       Public ReadOnly Property TotalReceiptValue_Formatted As String
           Get
               Return String.Format("{0:c}", TotalReceiptValue)
           End Get
       End Property

       Public ReadOnly Property VATRateDsc As String
           Get
               ' Without a loaded VAT code lookup this returns an empty string instead of failing.
               If VATCode_VATCodeLK Is Nothing Then Return ""
               Return VATCode_VATCodeLK.VATCodeDsc
           End Get
       End Property

       Public Property LKActivityRateChargeModel As LKActivityRateChargeModel
       Public Property LKActivityRateChargeModelList As List(Of LKActivityRateChargeModel)

       Private m_LKPupilContactViewModel As LKContactViewModel
       Public Property LKPupilContactViewModel As LKContactViewModel
           Get
               Return m_LKPupilContactViewModel
           End Get
           Set(value As LKContactViewModel)

               ' PupilName and PupilName_Visible are derived from this contact, so both are
               ' re-raised so that bindings read them again after the background load finishes.
               If ChangePropertyValue(Of LKContactViewModel)(m_LKPupilContactViewModel, value, "") Then
                   RaisePropertyChanged("LKPupilContactViewModel")
                   RaisePropertyChanged("PupilName")
                   RaisePropertyChanged("PupilName_Visible")

               End If

           End Set
       End Property

       ReadOnly Property PupilName As String
           Get

               ' Once the contact is loaded the name is first and last name joined by a space, for
               ' example "Ann" and "Lee" give "Ann Lee".
               If LKPupilContactViewModel IsNot Nothing Then Return $"{LKPupilContactViewModel.FirstName} {LKPupilContactViewModel.LastName}"

               If PupilID IsNot Nothing Then

                   ' With no contact loaded but a PupilID present, a thread-pool task fetches the
                   ' contact and assigns LKPupilContactViewModel. That setter raises PupilName, so
                   ' the binding re-reads and then takes the branch above. Each read made before
                   ' the fetch completes starts another fetch.
                   Task.Run(Async Function()
                                Await GetLKContactViewModelAsync(ContactID:=PupilID, Callback:=Sub(lkpa As LKContactViewModel)
                                                                                                   LKPupilContactViewModel = lkpa
                                                                                               End Sub)
                            End Function)

               End If

               ' Returned while the contact is still loading, and also when there is no PupilID at
               ' all.
               Return ""

           End Get
       End Property

       ''' <summary>
       ''' Reads the contact ContactID names and hands it to Callback; on failure Callback is not
       ''' called and the error is shown.
       ''' </summary>
       Public Async Function GetLKContactViewModelAsync(ContactID As Guid?, Callback As Action(Of LKContactViewModel)) As Task
           ' ContactID.Value throws if ContactID is Nothing; PupilName calls this only when
           ' PupilID is set.
           Dim reply As ServerLKModelReplyContext(Of LKContactModel) = Await New Tortenix.Xperios.DataProxy.ContactProxy().ContactLookupItemAsync(ContactID.Value)
           If reply.Success Then
               Callback(New LKContactViewModel With {.LKContactModel = reply.Model})
           Else
               BaseViewModel.DisplayErrorMessage("Get Pupil Details", reply.ErrorContext, True, Nothing)
           End If
       End Function

       ReadOnly Property PupilName_Visible As Boolean
           Get
               ' Reading this goes through PupilName, so it can also start the background contact
               ' fetch. It stays False until the fetch succeeds.
               Return PupilName <> ""
           End Get
       End Property

       ReadOnly Property PupilName_Label As String
           Get
               ' A fixed string that, unlike the other labels, does not go through
               ' XperiosLanguage.
               Return "Pupil Name"
           End Get
       End Property


       Public Property PostTransactionViewModel As PostTransactionViewModel

	Private m_ParentDLInvoiceLineViewModel As DLInvoiceLineViewModel
	Public Property ParentDLInvoiceLineViewModel As DLInvoiceLineViewModel
		Get
			Return m_ParentDLInvoiceLineViewModel
		End Get
		Set(value As DLInvoiceLineViewModel)

			' The line this one belongs under, with a notification raised only when
			' ChangePropertyValue reports that it was changed.
			If ChangePropertyValue(Of DLInvoiceLineViewModel)(m_ParentDLInvoiceLineViewModel, value, "") Then
				Me.RaisePropertyChanged("ParentDLInvoiceLineViewModel")

			End If

		End Set
	End Property

	Public ReadOnly Property SubsidyDsc As String
           Get
               Return Subsidy_SubsidyDsc
           End Get
       End Property

       Public Property AllowRemissionSelection As Boolean
           Get
               Return m_RemissionAllow
           End Get
           Set(value As Boolean)
               ' Stored in m_RemissionAllow, and the notification is raised only when
               ' ChangePropertyValue reports that the flag was changed.
               If ChangePropertyValue(Of Boolean)(m_RemissionAllow, value, "") Then
                   RaisePropertyChanged("AllowRemissionSelection")
               End If
           End Set
       End Property

       ReadOnly Property ResolvedDiscountDsc As String
           Get
               ' In Visual Basic, Nothing compares equal to "", so both an empty and an unset
               ' description fall back to "Discount".
               If DiscountDsc <> "" Then
                   Return DiscountDsc
               Else
                   Return "Discount"
               End If
           End Get
       End Property

       Public ReadOnly Property PeriodDsc As String
           Get
               ' Uses the null-conditional operator, so it gives Nothing rather than throwing when
               ' no parent invoice is set.
               Return DLInvoiceViewModel?.AcademicYear_AcademicYearDsc
           End Get
       End Property

       Overrides Async Function EnsureLedgerItemLoadedAsync() As Task(Of ServerReplyContext)

		'***************************************************************
		'Retrieves the LedgerItem after satellite models are loaded
		'to populate properties like FeeLineModelList
		'***************************************************************

           Return Await EnsureItemLoadedAsync()

       End Function

    Public Overrides Sub ModifiedChanged()
        ' Only the DLCreditAdjustmentEntry and DLInvoiceLine uses copy the Modified flag onto the
        ' posting view model, and only when one is attached.
        Select Case UseAs
            Case UseAsEnum.DLCreditAdjustmentEntry, UseAsEnum.DLInvoiceLine
                If PostTransactionViewModel IsNot Nothing Then
                    PostTransactionViewModel.Modified = Modified
                End If
        End Select
    End Sub

    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)

        ' The base call runs first, so the new value is already in place when the fee is
        ' recalculated below.
        MyBase.PropertyModified(Of P)(PropertyName, OldValue, SetModified)

        ' Fee recalculation and the clearing of amounts happen only in edit mode; changes made in
        ' other view modes leave the figures as they are.
        If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
            Select Case PropertyName
                Case "VATCode"
                    ' A change of VAT code copies the rate from the looked-up code before
                    ' recalculating. This throws if VATCode_VATCodeLK is Nothing.
                    VATRate = Me.VATCode_VATCodeLK.VATRate
                    CalculateFee()
                ' Each of these inputs affects the fee, so any change to one triggers
                ' CalculateFee.
                Case "Cost", "Discount", "Bursary1Amt", "Bursary2Amt", "VATRate",
                     "Remission", "RemissionAmt", "SubsidyAmt", "DiscountCodeAmt"
                    CalculateFee()
                Case "Bursary1"
                    ' Unticking a bursary clears its amount to 0; ticking it leaves the amount
                    ' untouched.
                    If Bursary1_IsChecked = False Then
                        Bursary1Amt = 0D
                    End If
                Case "Bursary2"
                    If Bursary2_IsChecked = False Then
                        Bursary2Amt = 0D
                    End If
                Case "ServiceType"
                    ' Remission_Visible is raised when the service type changes.
                    RaisePropertyChanged("Remission_Visible")
                Case Else

            End Select
        End If

    End Sub

	Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum

		' Notspecified leaves the decision to the default visibility handling, while Show and Hide
		' override it.
		Select Case PropertyName
               Case "Remission"

                   ' Remission is hidden when there are no remission lookup entries or remission
                   ' is switched off in the configuration. Otherwise it returns Notspecified
                   ' rather than Show.
                   If RemissionLK Is Nothing OrElse RemissionLK.Count = 0 OrElse Not XperiosViewModel.CurrentConfiguration.UseRemission Then
                       Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                   Else
                       Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                   End If

			Case "SiblingDiscountValue"
				' The sibling discount is hidden only when the configured type is "N".
				Return If(XperiosViewModel.CurrentConfiguration.SiblingDiscountType = "N", TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Show)

			Case "MultiDiscount"
				' Shown only when a multi-discount amount exists; zero hides it.
				Return If(MultiDiscount = 0, TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Show)

			Case "Subsidy"
				Return If(Subsidy Is Nothing, TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Show)

			Case "Bursary1"
				' Both bursary fields share one rule: they need at least one bursary lookup entry
				' and UseBursary turned on.
				Return If(BursaryLK Is Nothing OrElse BursaryLK.Count = 0 OrElse Not XperiosViewModel.CurrentConfiguration.UseBursary, TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Show)

			Case "Bursary2"
				Return If(BursaryLK Is Nothing OrElse BursaryLK.Count = 0 OrElse Not XperiosViewModel.CurrentConfiguration.UseBursary, TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Show)

			Case "VATValue", "VATRate", "VATCode"
				' All VAT fields, and GoodsValue below, are hidden together when UseVAT is off,
				' leaving only the gross figures on screen.
				Return If(Not XperiosViewModel.CurrentConfiguration.UseVAT, TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Show)

			Case "GoodsValue"
				Return If(Not XperiosViewModel.CurrentConfiguration.UseVAT, TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Show)

			Case "SourceID"
				' The source ID is shown only while the application is in show-IDs mode.
				Return If(Bootstrapper.InShowIDsMode, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
		End Select


		' Every property not listed above defers to the default visibility.
		Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
	End Function

	Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
		' Every toolbar tool is shown for this line, whatever its key.
		Return True
	End Function

#End Region


   End Class
