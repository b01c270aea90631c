' Wraps one debtor financial summary model record for data binding. It exposes five values (debtor
' balance, scheduled payments, last card payment status, and last payment and last invoice dates),
' each with companion formatted, label, visibility and tooltip properties that ask user hooks
' first and fall back to built-in defaults. Setters write through to ItemModel, raise change
' notifications for the value and its formatted text, and flag the model, the item and, when
' attached, the parent collection as modified. The parent record card and container are reached
' through ParentCollection. In design mode the value getters return fixed sample values and the
' model is not read.
Option Explicit On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports System.Threading

Public Class Debtor_SelectFinancialSummaryViewModel
Inherits ListItemBaseViewModel


    ''' <summary>
    ''' Outside design mode it stores the collection and, when Attach is True, appends itself to the
    ''' collection's vmList. In design mode ParentCollection stays Nothing, so the parent lookups
    ''' further down return Nothing.
    ''' </summary>
    Public Sub New(ParentCollection As Debtor_SelectFinancialSummaryViewModelCollection, Attach As Boolean)
        If Not Bootstrapper.isDesignMode Then
            Me.ParentCollection = ParentCollection
            Attached = Attach
            If Attach Then
                Me.ParentCollection.vmList.Add(Me)
            End If
        End If
        ' Initialisation runs in both modes, but the menu toolbar is only defined outside design
        ' mode.
        ViewModelInitialisation()

    End Sub
    ''' <summary>
    ''' Setters set ParentCollection.Modified only when Attached is True. The parent lookups return
    ''' Nothing while this is unset.
    ''' </summary>
    Public Property ParentCollection As Debtor_SelectFinancialSummaryViewModelCollection

    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0
        ItemTypeDsc = "Debtor_SelectFinancialSummarys"
        If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()
    End Sub


    ''' <summary>
    ''' Builds a sample item around an empty model for designers. Outside design mode the
    ''' constructor call also adds the item to the throwaway collection it creates.
    ''' </summary>
    Public Shared ReadOnly Property Debtor_SelectFinancialSummaryViewModel_DesignMode As Debtor_SelectFinancialSummaryViewModel
        Get
            Dim ViewModel As New Debtor_SelectFinancialSummaryViewModel(New Debtor_SelectFinancialSummaryViewModelCollection, True)
            Dim Model As New Debtor_SelectFinancialSummaryModel
            ViewModel.ItemModelBase = Model
            Return ViewModel
        End Get
    End Property

			''' <summary>
			''' Every value property follows this pattern: the getter reads from ItemModel, and the
			''' setter writes through ChangePropertyValue and then records the modification.
			''' </summary>
			<VSEditor("", "DebtorBalance")>
			Public Property DebtorBalance As Decimal
			    Get
			        If Bootstrapper.isDesignMode Then Return 1

			        If ItemModel Is Nothing Then
			            ' Returning Nothing from a Decimal property yields 0, so an item with no
			            ' model reports a balance of 0.
			            Return Nothing
					Else
						Return ItemModel.DebtorBalance
					End If
			    End Get
			    Set(value As Decimal)
			        ' The setter reads ItemModel straight away, so ItemModel must be assigned
			        ' before any value is set.
			        Dim originalValue = ItemModel.DebtorBalance
			        ' The value and its _Formatted companion are only notified when
			        ' ChangePropertyValue reports a change.
			        If ChangePropertyValue(ItemModel.DebtorBalance, value, "DebtorBalance") Then
			            RaisePropertyChanged("DebtorBalance")
			            RaisePropertyChanged("DebtorBalance_Formatted")
			        End If
			        ' The modified flags and PropertyModified run even when the value was
			        ' unchanged. For example, setting 5 over an existing 5 still marks the item
			        ' modified.
			        ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
			        Modified = True
			        PropertyModified("DebtorBalance", originalValue, True)
			    End Set
			End Property

			''' <summary>
			''' The user hook wins when it returns True. Otherwise the value is formatted as
			''' currency in the current culture, for example 1234.5 becomes "$1,234.50" under en-US.
			''' </summary>
			Public ReadOnly Property DebtorBalance_Formatted As String
					Get
						Dim result As String = ""
						If Not UserGetFormattedValue("DebtorBalance", result) Then
  						result = String.Format("{0:c}", DebtorBalance)
  					End If
  					Return result
  				End Get
			End Property

			Public ReadOnly Property DebtorBalance_Label As String
				Get
				  Dim result As String = ""
				  ' A label supplied by user code takes precedence. Otherwise GetTextString looks
				  ' up the property name with the English caption as its default.
				  If Not UserGetLabelDsc("DebtorBalance", result) Then
						result = GetTextString("DebtorBalance", "Debtor Balance")
					End If
					Return result	 
				End Get
			End Property
			Public ReadOnly Property DebtorBalance_Visible As Boolean
				Get
					' User code can force the field hidden or shown. Under default visibility,
					' form view hides an empty value, so a zero balance is hidden on a form but
					' shown in other view modes.
					Select Case UserCodeCheckVisibility("DebtorBalance")
						Case CheckVisibilityEnum.HideVisibility
							Return False
						Case CheckVisibilityEnum.ShowVisibility
							Return True
						Case CheckVisibilityEnum.DefaultVisibility
							'default case
							If ViewMode = ViewModeEnum.FormView AndAlso DebtorBalance = 0 Then
								Return False
							Else
								Return True
							End If
					End Select
					' Any result other than the three handled cases falls through to hidden.
					Return False
				End Get
			End Property
			
			Public ReadOnly Property DebtorBalance_ToolTip As String
				Get
					Dim result As String = Me.UserDefinedToolTip("DebtorBalance")
					' In Visual Basic a Nothing string compares equal to "", so a missing user
					' tooltip also falls back to the generic prompt.
					If result = "" Then result = "Enter DebtorBalance"	 
					Return result
				End Get
			End Property
			

			''' <summary>
			''' Mirrors DebtorBalance: design mode returns 1, no model gives 0, and form view hides
			''' a zero amount.
			''' </summary>
			<VSEditor("", "ScheduledPayments")>
			Public Property ScheduledPayments As Decimal
			    Get
			        If Bootstrapper.isDesignMode Then Return 1

			        If ItemModel Is Nothing Then
			            Return Nothing
					Else
						Return ItemModel.ScheduledPayments
					End If
			    End Get
			    Set(value As Decimal)
			        Dim originalValue = ItemModel.ScheduledPayments
			        If ChangePropertyValue(ItemModel.ScheduledPayments, value, "ScheduledPayments") Then
			            RaisePropertyChanged("ScheduledPayments")
			            RaisePropertyChanged("ScheduledPayments_Formatted")
			        End If
			        ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
			        Modified = True
			        PropertyModified("ScheduledPayments", originalValue, True)
			    End Set
			End Property

			Public ReadOnly Property ScheduledPayments_Formatted As String
					Get
						Dim result As String = ""
						If Not UserGetFormattedValue("ScheduledPayments", result) Then
  						result = String.Format("{0:c}", ScheduledPayments)
  					End If
  					Return result
  				End Get
			End Property

			Public ReadOnly Property ScheduledPayments_Label As String
				Get
				  Dim result As String = ""
				  If Not UserGetLabelDsc("ScheduledPayments", result) Then
						result = GetTextString("ScheduledPayments", "Scheduled Payments")
					End If
					Return result	 
				End Get
			End Property
			Public ReadOnly Property ScheduledPayments_Visible As Boolean
				Get
					Select Case UserCodeCheckVisibility("ScheduledPayments")
						Case CheckVisibilityEnum.HideVisibility
							Return False
						Case CheckVisibilityEnum.ShowVisibility
							Return True
						Case CheckVisibilityEnum.DefaultVisibility
							'default case
							If ViewMode = ViewModeEnum.FormView AndAlso ScheduledPayments = 0 Then
								Return False
							Else
								Return True
							End If
					End Select
					Return False
				End Get
			End Property
			
			Public ReadOnly Property ScheduledPayments_ToolTip As String
				Get
					Dim result As String = Me.UserDefinedToolTip("ScheduledPayments")
					If result = "" Then result = "Enter ScheduledPayments"	 
					Return result
				End Get
			End Property
			

			''' <summary>
			''' The editor limits input to one character, which matches the single-letter codes
			''' decoded by LastCardPaymentStatus_Formatted.
			''' </summary>
			<VSEditor("", "LastCardPaymentStatus", MaxLength:=1)>
			Public Property LastCardPaymentStatus As String
			    Get
			        If Bootstrapper.isDesignMode Then Return "(LastCardPaymentStatus Value)"

			        If ItemModel Is Nothing Then
			            Return Nothing
					Else
						Return ItemModel.LastCardPaymentStatus
					End If
			    End Get
			    Set(value As String)
			        ' Assigning Nothing is ignored without touching the model or any modified
			        ' flag, so the status can be cleared to "" but not to Nothing.
			        If value IsNot Nothing Then
			            Dim originalValue = ItemModel.LastCardPaymentStatus
			            ' This setter also raises LastCardPaymentStatus_Formatted, so a bound
			            ' display of the decoded text is told about the change.
			            If ChangePropertyValue(ItemModel.LastCardPaymentStatus, value, "LastCardPaymentStatus") Then
			                RaisePropertyChanged("LastCardPaymentStatus")
			                RaisePropertyChanged("LastCardPaymentStatus_Formatted")
			            End If
			            ItemModel.MarkAsModified()
						If Attached Then ParentCollection.Modified = True
			            Modified = True
			            PropertyModified("LastCardPaymentStatus", originalValue, True)
			        End If
			    End Set
			End Property

			Public ReadOnly Property LastCardPaymentStatus_Label As String
				Get
				  Dim result As String = ""
				  If Not UserGetLabelDsc("LastCardPaymentStatus", result) Then
						result = GetTextString("LastCardPaymentStatus", "Last Card Payment Status")
					End If
					Return result	 
				End Get
			End Property
			Public ReadOnly Property LastCardPaymentStatus_Visible As Boolean
				Get
					Select Case UserCodeCheckVisibility("LastCardPaymentStatus")
						Case CheckVisibilityEnum.HideVisibility
							Return False
						Case CheckVisibilityEnum.ShowVisibility
							Return True
						' Because Nothing equals "" in this comparison, form view hides both an
						' empty status and a missing one.
						Case CheckVisibilityEnum.DefaultVisibility
							'default case
							If ViewMode = ViewModeEnum.FormView AndAlso LastCardPaymentStatus = "" Then
								Return False
							Else
								Return True
							End If
					End Select
					Return False
				End Get
			End Property
			
			Public ReadOnly Property LastCardPaymentStatus_ToolTip As String
				Get
					Dim result As String = Me.UserDefinedToolTip("LastCardPaymentStatus")
					If result = "" Then result = "Enter LastCardPaymentStatus"	 
					Return result
				End Get
			End Property
			

			<VSEditor("", "LastPayment")>
			Public Property LastPayment As Date?
			    Get
			        ' The date getters return a fixed sample date in design mode. Otherwise they
			        ' return Nothing when there is no model or the model date has no value.
			        If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")

			        If ItemModel Is Nothing Then
			            Return Nothing
					ElseIf ItemModel.LastPayment.HasValue Then
						Return ItemModel.LastPayment
					Else
						Return Nothing
					End If
			    End Get
			    Set(value As Date?)
			        ' The original value is captured before the write so PropertyModified can
			        ' report what it replaced.
			        Dim originalValue = ItemModel.LastPayment
			        If ChangePropertyValue(ItemModel.LastPayment, value, "LastPayment") Then
			            RaisePropertyChanged("LastPayment")
			            RaisePropertyChanged("LastPayment_Formatted")
			        End If
			        ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
			        Modified = True
			        PropertyModified("LastPayment", originalValue, True)
			    End Set
			End Property

			Public ReadOnly Property LastPayment_Formatted As String
					Get
						Dim result As String = ""
						If Not UserGetFormattedValue("LastPayment", result) Then
  					  ' With no user format, a missing date gives "". A present date renders as
  					  ' two-digit day, abbreviated month name and two-digit year, using the UI
  					  ' culture's month names.
  					  If LastPayment.HasValue Then result = String.Format(Thread.CurrentThread.CurrentUICulture,"{0:dd-MMM-yy}", LastPayment)
  					End If
  					Return result
  				End Get
			End Property
			''' <summary>
			''' Backs a checkbox that turns the optional date on or off. Unchecking stores Nothing.
			''' </summary>
			Public Property LastPayment_IsChecked As Boolean
				Get
					Return LastPayment.HasValue
				End Get
				Set(value As Boolean)
					Dim originalItemChecked = LastPayment.HasValue
					If Not value Then
						LastPayment = Nothing
					Else
						' Checking replaces any existing date with today's date at midnight, not
						' only an empty one.
						LastPayment = Date.Now.Date
					End If
					RaisePropertyChanged("LastPayment_IsChecked")
					RaisePropertyChanged("LastPayment_Visible")
					' The previous checked state passed here is a Boolean, not the previous date.
					' The date change itself is recorded separately by the LastPayment setter.
					PropertyModified("LastPayment_IsChecked", originalItemChecked, True)
				End Set
			End Property

			Public ReadOnly Property LastPayment_Label As String
				Get
				  Dim result As String = ""
				  If Not UserGetLabelDsc("LastPayment", result) Then
						result = GetTextString("LastPayment", "Last Payment")
					End If
					Return result	 
				End Get
			End Property
			Public ReadOnly Property LastPayment_Visible As Boolean
				Get
					Select Case UserCodeCheckVisibility("LastPayment")
						Case CheckVisibilityEnum.HideVisibility
							Return False
						Case CheckVisibilityEnum.ShowVisibility
							Return True
						' In form view a missing date hides the field. Other view modes always
						' show it.
						Case CheckVisibilityEnum.DefaultVisibility
							'default case
							If ViewMode = ViewModeEnum.FormView AndAlso LastPayment Is Nothing Then
								Return False
							Else
								Return True
							End If
					End Select
					Return False
				End Get
			End Property
			
			Public ReadOnly Property LastPayment_ToolTip As String
				Get
					Dim result As String = Me.UserDefinedToolTip("LastPayment")
					If result = "" Then result = "Enter LastPayment"	 
					Return result
				End Get
			End Property
			

			''' <summary>
			''' Same nullable-date pattern as LastPayment, including the checkbox that sets today's
			''' date or clears it.
			''' </summary>
			<VSEditor("", "LastInvoice")>
			Public Property LastInvoice As Date?
			    Get
			        If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")

			        If ItemModel Is Nothing Then
			            Return Nothing
					ElseIf ItemModel.LastInvoice.HasValue Then
						Return ItemModel.LastInvoice
					Else
						Return Nothing
					End If
			    End Get
			    Set(value As Date?)
			        Dim originalValue = ItemModel.LastInvoice
			        If ChangePropertyValue(ItemModel.LastInvoice, value, "LastInvoice") Then
			            RaisePropertyChanged("LastInvoice")
			            RaisePropertyChanged("LastInvoice_Formatted")
			        End If
			        ItemModel.MarkAsModified()
					If Attached Then ParentCollection.Modified = True
			        Modified = True
			        PropertyModified("LastInvoice", originalValue, True)
			    End Set
			End Property

			Public ReadOnly Property LastInvoice_Formatted As String
					Get
						Dim result As String = ""
						If Not UserGetFormattedValue("LastInvoice", result) Then
  					  If LastInvoice.HasValue Then result = String.Format(Thread.CurrentThread.CurrentUICulture,"{0:dd-MMM-yy}", LastInvoice)
  					End If
  					Return result
  				End Get
			End Property
			Public Property LastInvoice_IsChecked As Boolean
				Get
					Return LastInvoice.HasValue
				End Get
				Set(value As Boolean)
					Dim originalItemChecked = LastInvoice.HasValue
					If Not value Then
						LastInvoice = Nothing
					Else
						LastInvoice = Date.Now.Date
					End If
					RaisePropertyChanged("LastInvoice_IsChecked")
					RaisePropertyChanged("LastInvoice_Visible")
					PropertyModified("LastInvoice_IsChecked", originalItemChecked, True)
				End Set
			End Property

			Public ReadOnly Property LastInvoice_Label As String
				Get
				  Dim result As String = ""
				  If Not UserGetLabelDsc("LastInvoice", result) Then
						result = GetTextString("LastInvoice", "Last Invoice")
					End If
					Return result	 
				End Get
			End Property
			Public ReadOnly Property LastInvoice_Visible As Boolean
				Get
					Select Case UserCodeCheckVisibility("LastInvoice")
						Case CheckVisibilityEnum.HideVisibility
							Return False
						Case CheckVisibilityEnum.ShowVisibility
							Return True
						Case CheckVisibilityEnum.DefaultVisibility
							'default case
							If ViewMode = ViewModeEnum.FormView AndAlso LastInvoice Is Nothing Then
								Return False
							Else
								Return True
							End If
					End Select
					Return False
				End Get
			End Property
			
			Public ReadOnly Property LastInvoice_ToolTip As String
				Get
					Dim result As String = Me.UserDefinedToolTip("LastInvoice")
					If result = "" Then result = "Enter LastInvoice"	 
					Return result
				End Get
			End Property
			
	 ''' <summary>
	 ''' A positive width from user code is used as given. Otherwise the form defaults to 800 pixels
	 ''' wide, and the height below to 300. UserGetFormWidth is evaluated twice when positive.
	 ''' </summary>
	 Public Shadows ReadOnly Property FormWidth As Integer
	    Get
	        Return If(UserGetFormWidth > 0, UserGetFormWidth(), 800)
	    End Get
	 End Property
	 Public Shadows ReadOnly Property FormHeight As Integer
	    Get
	        Return If(UserGetFormHeight > 0, UserGetFormHeight(), 300)
	    End Get
	 End Property
			''' <summary>
			''' Shadows the base member and resolves through the parent collection. It yields
			''' Nothing for an item created without a collection, as in design mode.
			''' </summary>
			Public Shadows ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
				Get
					If ParentCollection Is Nothing Then
						Return Nothing
					Else
						Return ParentCollection.ParentRecordCardViewModel
					End If
				End Get
			End Property
			Public Shadows ReadOnly Property ParentContainerViewModel As IContainerViewModel
				Get
					If ParentCollection Is Nothing Then
						Return Nothing
					Else
						Return ParentCollection.ParentContainerViewModel
					End If
				End Get
			End Property
	    ''' <summary>
	    ''' Typed view over the base class's ItemModelBase storage, so both names refer to the same
	    ''' model object.
	    ''' </summary>
	    Public Property ItemModel As Debtor_SelectFinancialSummaryModel
			Get
				Return Me.ItemModelBase
			End Get
	    	Set(value As Debtor_SelectFinancialSummaryModel)
	    		Me.ItemModelBase = value
	    	End Set
	    End Property


	'   Valid values for the LastCardPaymentStatus property are :-
	'   E Card Expired
	'   F Failed
	'   P Pending
	'   Q Queried
	'   S Successful
	'   X Error In Process
	Public ReadOnly Property LastCardPaymentStatus_Formatted As String
	    Get
	        ' Decodes the stored one-letter status into display text. For example, "P" becomes
	        ' "Pending".
	        Dim sResult As String = ""
	        ' A user-formatted value is looked up under the key "Status" and, when supplied,
	        ' replaces the decoding below.
	        If Not UserGetFormattedValue("Status", sResult) Then
	            If LastCardPaymentStatus Is Nothing Then 
						sResult = ""
	        	Else
		    	    Select Case LastCardPaymentStatus
			    		Case "E"
			    			sResult = "Card Expired"
			    		Case "F"
			    			sResult = "Failed"
				  		Case "P"
				  			sResult = "Pending"
				  		Case "Q"
				  			sResult = "Queried"
				  		Case "S"
				  			sResult = "Successful"
				  		Case "X"
				  			sResult = "Error In Process"
	  					' Any code outside the listed set displays as an empty string rather than
	  					' the raw letter. For example, "Z" becomes "".
	  					Case Else
		  					sResult = ""
					End Select
				End If
			End If
			Return sResult
	    End Get
	  End Property

End Class
