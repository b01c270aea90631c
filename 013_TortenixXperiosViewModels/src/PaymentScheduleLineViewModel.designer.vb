Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PaymentScheduleLineViewModel
    Inherits ListModifyItemBaseViewModel
    
    ' VM Declarations
    ' VM Declarations_Unadorned
    ' VM Declarations_PrivateProperty
    Public Overloads ReadOnly Property ParentCollection As PaymentScheduleLineViewModelCollection
        Get
            Return CType(ParentListCollection, PaymentScheduleLineViewModelCollection)
        End Get
    End Property
    
    Public Overloads Property ItemModel As Models.PaymentScheduleLineModel
        Get
            Return CType(ItemModelBase, Models.PaymentScheduleLineModel)
        End Get 
        Set (value As Models.PaymentScheduleLineModel)
            ItemModelBase = value
        End Set 
    End Property

    ' Properties
    ReadOnly Property Amount_Formatted As String
        Get
            Dim Result As String = ""
            
            If Not UserGetFormattedValue("Amount", Result) Then            
                Result = String.Format("{0:c}", Amount)
            End If
            Return Result
        End Get
    End Property
    
    ' Amount
    <Core.VSEditor("tblPaymentScheduleLine", "Amount")>
    Public Overloads Property Amount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Amount
            ElseIf LKPaymentScheduleLineViewModel IsNot Nothing Then
                Return LKPaymentScheduleLineViewModel.GetValue(Of Decimal)("Amount")
            Else
                Return Nothing
            End If
        End Get
        Set (value As Decimal)
            If ItemModel IsNot Nothing Then
            Dim OldValue As Decimal = ItemModel.Amount
            If ChangePropertyValue(ItemModel.Amount, value, "Amount") Then
                RaisePropertyChanged("Amount")
                RaisePropertyChanged("Amount_Formatted")
                
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Decimal)("Amount", OldValue)
            End If
        End Set
    End Property
     
    ReadOnly Property Amount_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Amount", Result) Then Result = XperiosLanguage.GetLanguageString("Amount", "Amount")
            Return Result
        End Get
    End Property
    
    ReadOnly Property Amount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Amount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        If Amount = Nothing Then
                            Return False
                        Else
                            Return True
                        End If 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property
    
    ReadOnly Property Amount_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Amount")
                If Result = "" Then Result = XperiosLanguage.GetLanguageString("Amount_ToolTip", "Enter Amount")
                Return Result
        End Get
    End Property
    
    ' Attempts
    <Core.VSEditor("tblPaymentScheduleLine", "Attempts")>
    Public Overloads Property Attempts As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Attempts
            ElseIf LKPaymentScheduleLineViewModel IsNot Nothing Then
                Return LKPaymentScheduleLineViewModel.GetValue(Of Byte)("Attempts")
            Else
                Return Nothing
            End If
        End Get
        Set (value As Byte)
            If ItemModel IsNot Nothing Then
            Dim OldValue As Byte = ItemModel.Attempts
            If ChangePropertyValue(ItemModel.Attempts, value, "Attempts") Then
                RaisePropertyChanged("Attempts")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Byte)("Attempts", OldValue)
            End If
        End Set
    End Property
     
    ReadOnly Property Attempts_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Attempts", Result) Then Result = XperiosLanguage.GetLanguageString("Attempts", "Attempts")
            Return Result
        End Get
    End Property
    
    ReadOnly Property Attempts_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Attempts")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Visibility Code
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        Return True 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property
    
    ReadOnly Property Attempts_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Attempts")
                If Result = "" Then Result = XperiosLanguage.GetLanguageString("Attempts_ToolTip", "Enter Attempts")
                Return Result
        End Get
    End Property
    
    ReadOnly Property DueDate_Formatted As String
        Get
            Dim Result As String = ""
            
            If Not UserGetFormattedValue("DueDate", Result) Then            
                Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DueDate)
            End If
            Return Result
        End Get
    End Property
    
    ' DueDate
    <Core.VSEditor("tblPaymentScheduleLine", "DueDate")>
    Public Overloads Property DueDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DueDate
            ElseIf LKPaymentScheduleLineViewModel IsNot Nothing Then
                Return LKPaymentScheduleLineViewModel.GetValue(Of Date)("DueDate")
            Else
                Return Nothing
            End If
        End Get
        Set (value As Date)
            If ItemModel IsNot Nothing Then
            Dim OldValue As Date = ItemModel.DueDate
            If ChangePropertyValue(ItemModel.DueDate, value, "DueDate") Then
                RaisePropertyChanged("DueDate")
                RaisePropertyChanged("DueDate_Formatted")
                
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Date)("DueDate", OldValue)
            End If
        End Set
    End Property
     
    ReadOnly Property DueDate_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("DueDate", Result) Then Result = XperiosLanguage.GetLanguageString("DueDate", "Due Date")
            Return Result
        End Get
    End Property
    
    ReadOnly Property DueDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DueDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        If DueDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property
    
    ReadOnly Property DueDate_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("DueDate")
                If Result = "" Then Result = XperiosLanguage.GetLanguageString("DueDate_ToolTip", "Enter Due Date")
                Return Result
        End Get
    End Property
    
    ' Notes
    <Core.VSEditor("tblPaymentScheduleLine", "Notes", MaxLength:=255)>
    Public Overloads Property Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Notes
            ElseIf LKPaymentScheduleLineViewModel IsNot Nothing Then
                Return LKPaymentScheduleLineViewModel.GetValue(Of String)("Notes")
            Else
                Return Nothing
            End If
        End Get
        Set (value As String)
            If Not value Is Nothing Then
            If ItemModel IsNot Nothing Then
            Dim OldValue As String = ItemModel.Notes
            If ChangePropertyValue(ItemModel.Notes, value, "Notes") Then
                RaisePropertyChanged("Notes")
                
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)("Notes", OldValue)
            End If
            End If
        End Set
    End Property
     
    ReadOnly Property Notes_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Notes", Result) Then Result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            Return Result
        End Get
    End Property
    
    ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        If Notes = Nothing Then
                            Return False
                        Else
                            Return True
                        End If 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property
    
    ReadOnly Property Notes_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Notes")
                If Result = "" Then Result = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
                Return Result
        End Get
    End Property
    
    ReadOnly Property NotificationEmailSent_Formatted As String
        Get
            Dim Result As String = ""
            
            If Not UserGetFormattedValue("NotificationEmailSent", Result) Then            
                If NotificationEmailSent.HasValue Then Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", NotificationEmailSent)
            End If
            Return Result
        End Get
    End Property
    
    ' NotificationEmailSent
    <Core.VSEditor("tblPaymentScheduleLine", "NotificationEmailSent")>
    Public Overloads Property NotificationEmailSent As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.NotificationEmailSent.HasValue Then
                    Return ItemModel.NotificationEmailSent
                Else
                    Return Nothing
                End If 
            ElseIf LKPaymentScheduleLineViewModel IsNot Nothing Then
                Return LKPaymentScheduleLineViewModel.GetValue(Of Date?)("NotificationEmailSent")
            Else
                Return Nothing
            End If
        End Get
        Set (value As Date?)
            If ItemModel IsNot Nothing Then
            Dim OldValue As Date? = ItemModel.NotificationEmailSent
            If ChangePropertyValue(ItemModel.NotificationEmailSent, value, "NotificationEmailSent") Then
                RaisePropertyChanged("NotificationEmailSent")
                RaisePropertyChanged("NotificationEmailSent_Formatted")
                RaisePropertyChanged("NotificationEmailSent_Visible")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Date?)("NotificationEmailSent", OldValue)
            End If
        End Set
    End Property
     
    ReadOnly Property NotificationEmailSent_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("NotificationEmailSent", Result) Then Result = XperiosLanguage.GetLanguageString("NotificationEmailSent", "Notification Email Sent")
            Return Result
        End Get
    End Property
    
    Property NotificationEmailSent_IsChecked As Boolean
        Get
            Return NotificationEmailSent.HasValue
        End Get
        Set (value As Boolean)
            Dim OldValue As Boolean = NotificationEmailSent.HasValue
            NotificationEmailSent = If(value, New Date?(Date.Now.Date), Nothing)
            RaisePropertyChanged("NotificationEmailSent_IsChecked")
            RaisePropertyChanged("NotificationEmailSent_Visible")
            PropertyModified(Of Boolean)("NotificationEmailSent_IsChecked", OldValue)
        End Set
    End Property
    
    ReadOnly Property NotificationEmailSent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NotificationEmailSent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        If NotificationEmailSent.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property
    
    ReadOnly Property NotificationEmailSent_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("NotificationEmailSent")
                If Result = "" Then Result = XperiosLanguage.GetLanguageString("NotificationEmailSent_ToolTip", "Enter Notification Email Sent")
                Return Result
        End Get
    End Property
    
    ' PaymentSchedule
    <Core.VSEditor("tblPaymentScheduleLine", "PaymentSchedule")>
    Public Overloads Property PaymentSchedule As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaymentSchedule
            ElseIf LKPaymentScheduleLineViewModel IsNot Nothing Then
                Return LKPaymentScheduleLineViewModel.GetValue(Of Guid)("PaymentSchedule")
            Else
                Return Nothing
            End If
        End Get
        Set (value As Guid)
            If ItemModel IsNot Nothing Then
            Dim OldValue As Guid = ItemModel.PaymentSchedule
            If ChangePropertyValue(ItemModel.PaymentSchedule, value, "PaymentSchedule") Then
                RaisePropertyChanged("PaymentSchedule")
                RaisePropertyChanged("PaymentSchedule_PaymentScheduleLK")
                
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)("PaymentSchedule", OldValue)
            End If
        End Set
    End Property
     
    ReadOnly Property PaymentSchedule_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule", Result) Then Result = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
            Return Result
        End Get
    End Property
    
    ReadOnly Property PaymentSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Visibility Code
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        Return True 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property
    
    ReadOnly Property PaymentSchedule_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("PaymentSchedule")
                If Result = "" Then Result = XperiosLanguage.GetLanguageString("PaymentSchedule_ToolTip", "Enter Payment Schedule")
                Return Result
        End Get
    End Property
    
    ' PaymentScheduleLine
    <Core.VSEditor("tblPaymentScheduleLine", "PaymentScheduleLine")>
    Public Overloads Property PaymentScheduleLine As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaymentScheduleLine
            ElseIf LKPaymentScheduleLineViewModel IsNot Nothing Then
                Return LKPaymentScheduleLineViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set (value As Guid)
            If ItemModel IsNot Nothing Then
            Dim OldValue As Guid = ItemModel.PaymentScheduleLine
            If ChangePropertyValue(ItemModel.PaymentScheduleLine, value, "PaymentScheduleLine") Then
                RaisePropertyChanged("PaymentScheduleLine")
                
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)("PaymentScheduleLine", OldValue)
            End If
        End Set
    End Property
     
    ReadOnly Property PaymentScheduleLine_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PaymentScheduleLine", Result) Then Result = XperiosLanguage.GetLanguageString("PaymentScheduleLine", "Payment Schedule Line")
            Return Result
        End Get
    End Property
    
    ReadOnly Property PaymentScheduleLine_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentScheduleLine")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Visibility Code
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        Return True 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property
    
    ReadOnly Property PaymentScheduleLine_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("PaymentScheduleLine")
                If Result = "" Then Result = XperiosLanguage.GetLanguageString("PaymentScheduleLine_ToolTip", "Enter Payment Schedule Line")
                Return Result
        End Get
    End Property
    
    ReadOnly Property ProcessDate_Formatted As String
        Get
            Dim Result As String = ""
            
            If Not UserGetFormattedValue("ProcessDate", Result) Then            
                If ProcessDate.HasValue Then Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProcessDate)
            End If
            Return Result
        End Get
    End Property
    
    ' ProcessDate
    <Core.VSEditor("tblPaymentScheduleLine", "ProcessDate")>
    Public Overloads Property ProcessDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ProcessDate.HasValue Then
                    Return ItemModel.ProcessDate
                Else
                    Return Nothing
                End If 
            ElseIf LKPaymentScheduleLineViewModel IsNot Nothing Then
                Return LKPaymentScheduleLineViewModel.GetValue(Of Date?)("ProcessDate")
            Else
                Return Nothing
            End If
        End Get
        Set (value As Date?)
            If ItemModel IsNot Nothing Then
            Dim OldValue As Date? = ItemModel.ProcessDate
            If ChangePropertyValue(ItemModel.ProcessDate, value, "ProcessDate") Then
                RaisePropertyChanged("ProcessDate")
                RaisePropertyChanged("ProcessDate_Formatted")
                RaisePropertyChanged("ProcessDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Date?)("ProcessDate", OldValue)
            End If
        End Set
    End Property
     
    ReadOnly Property ProcessDate_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ProcessDate", Result) Then Result = XperiosLanguage.GetLanguageString("ProcessDate", "Process Date")
            Return Result
        End Get
    End Property
    
    Property ProcessDate_IsChecked As Boolean
        Get
            Return ProcessDate.HasValue
        End Get
        Set (value As Boolean)
            Dim OldValue As Boolean = ProcessDate.HasValue
            ProcessDate = If(value, New Date?(Date.Now.Date), Nothing)
            RaisePropertyChanged("ProcessDate_IsChecked")
            RaisePropertyChanged("ProcessDate_Visible")
            PropertyModified(Of Boolean)("ProcessDate_IsChecked", OldValue)
        End Set
    End Property
    
    ReadOnly Property ProcessDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProcessDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        If ProcessDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property
    
    ReadOnly Property ProcessDate_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ProcessDate")
                If Result = "" Then Result = XperiosLanguage.GetLanguageString("ProcessDate_ToolTip", "Enter Process Date")
                Return Result
        End Get
    End Property
    
    ReadOnly Property ScheduleDate_Formatted As String
        Get
            Dim Result As String = ""
            
            If Not UserGetFormattedValue("ScheduleDate", Result) Then            
                Result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ScheduleDate)
            End If
            Return Result
        End Get
    End Property
    
    ' ScheduleDate
    <Core.VSEditor("tblPaymentScheduleLine", "ScheduleDate")>
    Public Overloads Property ScheduleDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ScheduleDate
            ElseIf LKPaymentScheduleLineViewModel IsNot Nothing Then
                Return LKPaymentScheduleLineViewModel.GetValue(Of Date)("ScheduleDate")
            Else
                Return Nothing
            End If
        End Get
        Set (value As Date)
            If ItemModel IsNot Nothing Then
            Dim OldValue As Date = ItemModel.ScheduleDate
            If ChangePropertyValue(ItemModel.ScheduleDate, value, "ScheduleDate") Then
                RaisePropertyChanged("ScheduleDate")
                RaisePropertyChanged("ScheduleDate_Formatted")
                
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Date)("ScheduleDate", OldValue)
            End If
        End Set
    End Property
     
    ReadOnly Property ScheduleDate_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ScheduleDate", Result) Then Result = XperiosLanguage.GetLanguageString("ScheduleDate", "Schedule Date")
            Return Result
        End Get
    End Property
    
    ReadOnly Property ScheduleDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ScheduleDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        If ScheduleDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property
    
    ReadOnly Property ScheduleDate_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ScheduleDate")
                If Result = "" Then Result = XperiosLanguage.GetLanguageString("ScheduleDate_ToolTip", "Enter Schedule Date")
                Return Result
        End Get
    End Property
    
    ReadOnly Property Status_Formatted As String
        Get
            Dim Result As String = ""
            
            If Not UserGetFormattedValue("Status", Result) Then            
                If Status Is Nothing Then Result = ""
                Select Case Status
                    Case  "E" ' Card Expired
                        Result = "Card Expired" 
                    Case  "F" ' Failed
                        Result = "Failed" 
                    Case  "P" ' Pending
                        Result = "Pending" 
                    Case  "Q" ' Queried
                        Result = "Queried" 
                    Case  "S" ' Successful
                        Result = "Successful" 
                    Case  "X" ' Error In Process
                        Result = "Error In Process" 
                    Case Else
                        Result = ""
                End Select 
            End If
            Return Result
        End Get
    End Property
    
    ' Status
    <Core.VSEditor("tblPaymentScheduleLine", "Status", MaxLength:=1)>
    Public Overloads Property Status As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "E"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Status
            ElseIf LKPaymentScheduleLineViewModel IsNot Nothing Then
                Return LKPaymentScheduleLineViewModel.GetValue(Of String)("Status")
            Else
                Return Nothing
            End If
        End Get
        Set (value As String)
            If Not value Is Nothing Then
            If ItemModel IsNot Nothing Then
            Dim OldValue As String = ItemModel.Status
            If ChangePropertyValue(ItemModel.Status, value, "Status") Then
                RaisePropertyChanged("Status")
                RaisePropertyChanged("Status_Formatted")
                
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)("Status", OldValue)
            End If
            End If
        End Set
    End Property
     
    ReadOnly Property Status_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Status", Result) Then Result = XperiosLanguage.GetLanguageString("Status", "Status")
            Return Result
        End Get
    End Property
    
    ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        If Status = Nothing Then
                            Return False
                        Else
                            Return True
                        End If 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property
    
    ReadOnly Property Status_CardExpired_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("Status_CardExpired")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' Show/Hide Code for Selected Status 
                        Return True
                    Case Else 
                        Return False
                End Select     
        End Get
    End Property
    
    ReadOnly Property Status_Failed_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("Status_Failed")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' Show/Hide Code for Selected Status 
                        Return True
                    Case Else 
                        Return False
                End Select     
        End Get
    End Property
    
    ReadOnly Property Status_Pending_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("Status_Pending")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' Show/Hide Code for Selected Status 
                        Return True
                    Case Else 
                        Return False
                End Select     
        End Get
    End Property
    
    ReadOnly Property Status_Queried_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("Status_Queried")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' Show/Hide Code for Selected Status 
                        Return True
                    Case Else 
                        Return False
                End Select     
        End Get
    End Property
    
    ReadOnly Property Status_Successful_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("Status_Successful")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' Show/Hide Code for Selected Status 
                        Return True
                    Case Else 
                        Return False
                End Select     
        End Get
    End Property
    
    ReadOnly Property Status_ErrorInProcess_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("Status_ErrorInProcess")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' Show/Hide Code for Selected Status 
                        Return True
                    Case Else 
                        Return False
                End Select     
        End Get
    End Property
    
    ReadOnly Property Status_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Status")
                If Result = "" Then Result = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
                Return Result
        End Get
    End Property
    
    ' VM References


    Public ReadOnly Property LKPaymentScheduleLineViewModel As LKPaymentScheduleLineViewModel
        Get
            Return CType(LKViewModel, LKPaymentScheduleLineViewModel)
        End Get
    End Property


    ' Dependant Model Views
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

    ' Sub New()
    Public Sub New(ParentCollection As PaymentScheduleLineViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        MyBase.New()
        ParentListCollection = ParentCollection
        ParentViewModel = ParentCollection?.ParentViewModel
        ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel

        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
            

        ItemTypeDsc = "PaymentScheduleLines"
        
        InitialiseViewModel()
    End Sub


    ' VMBaseClassInstanceCode_PartialDecl
    Protected Overrides Sub InitLookupViewModel()
        Dim NewLookupViewModel As New LKPaymentScheduleLineViewModel With
        {
            .LKPaymentScheduleLineModel = New Models.LKPaymentScheduleLineModel
        }
        LKViewModel = NewLookupViewModel
    End Sub

    ' PaymentSchedule_Debtor
    <Core.VSEditor("tblPaymentSchedule", "Debtor")>
    Public ReadOnly Property PaymentSchedule_Debtor As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LKItem As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If LKItem Is Nothing Then
                    Return Nothing
                Else
                    Return LKItem.Debtor
                End If
            End If
        End Get
    End Property

    ReadOnly Property PaymentSchedule_Debtor_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_Debtor", Result) Then Result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Return Result
        End Get
    End Property

    ReadOnly Property PaymentSchedule_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Visibility Code
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        Return True 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property

    ' PaymentSchedule_InvoiceType
    <Core.VSEditor("tblPaymentSchedule", "InvoiceType")>
    Public ReadOnly Property PaymentSchedule_InvoiceType As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim LKItem As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If LKItem Is Nothing Then
                    Return Nothing
                Else
                    Return LKItem.InvoiceType
                End If
            End If
        End Get
    End Property

    ReadOnly Property PaymentSchedule_InvoiceType_Formatted As String
        Get
            Dim Result As String = ""

            If Not UserGetFormattedValue("PaymentSchedule_InvoiceType", Result) Then
                Select Case PaymentSchedule_InvoiceType
                    Case 1 ' Yearly Invoice
                        Result = "Yearly Invoice"
                    Case 11 ' Audition
                        Result = "Audition"
                    Case 12 ' Event
                        Result = "Event"
                    Case 13 ' Study
                        Result = "Study"
                    Case 15 ' Exams Sessions
                        Result = "Exams Sessions"
                    Case 2 ' Termly Invoice
                        Result = "Termly Invoice"
                    Case 4 ' School Invoice
                        Result = "School Invoice"
                    Case Else
                        Result = ""
                End Select
            End If
            Return Result
        End Get
    End Property

    ReadOnly Property PaymentSchedule_InvoiceType_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_InvoiceType", Result) Then Result = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            Return Result
        End Get
    End Property

    ReadOnly Property PaymentSchedule_InvoiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Visibility Code
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        Return True 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property

    ReadOnly Property PaymentSchedule_InvoiceType_YearlyInvoice_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_YearlyInvoice")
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

    ReadOnly Property PaymentSchedule_InvoiceType_AuditionInvoice_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_AuditionInvoice")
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

    ReadOnly Property PaymentSchedule_InvoiceType_EventInvoice_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_EventInvoice")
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

    ReadOnly Property PaymentSchedule_InvoiceType_StudyInvoice_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_StudyInvoice")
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

    ReadOnly Property PaymentSchedule_InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_ExamSessionInvoice")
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

    ReadOnly Property PaymentSchedule_InvoiceType_TermlyInvoice_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_TermlyInvoice")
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

    ReadOnly Property PaymentSchedule_InvoiceType_SchoolInvoice_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_SchoolInvoice")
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

    ' PaymentSchedule_InstallmentOption
    <Core.VSEditor("tblPaymentSchedule", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property PaymentSchedule_InstallmentOption As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "M"
            Else
                Dim LKItem As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If LKItem Is Nothing Then
                    Return Nothing
                Else
                    Return LKItem.InstallmentOption
                End If
            End If
        End Get
    End Property

    ReadOnly Property PaymentSchedule_InstallmentOption_Formatted As String
        Get
            Dim Result As String = ""

            If Not UserGetFormattedValue("PaymentSchedule_InstallmentOption", Result) Then
                If PaymentSchedule_InstallmentOption Is Nothing Then
                    Result = ""
                Else
                    Select Case PaymentSchedule_InstallmentOption
                        Case "M" ' Monthly
                            Result = "Payment per Month"
                        Case "T" ' Termly
                            Result = "Payment per Term"
                        Case Else
                            Result = ""
                    End Select
                End If
            End If
            Return Result
        End Get
    End Property

    ReadOnly Property PaymentSchedule_InstallmentOption_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_InstallmentOption", Result) Then Result = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            Return Result
        End Get
    End Property

    ReadOnly Property PaymentSchedule_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        If PaymentSchedule_InstallmentOption = Nothing Then
                            Return False
                        Else
                            Return True
                        End If 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property

    ReadOnly Property PaymentSchedule_InstallmentOption_Monthly_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("PaymentSchedule_InstallmentOption_Monthly")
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

    ReadOnly Property PaymentSchedule_InstallmentOption_Termly_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("PaymentSchedule_InstallmentOption_Termly")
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

    ' PaymentSchedule_Status
    <Core.VSEditor("tblPaymentSchedule", "Status", MaxLength:=1)>
    Public ReadOnly Property PaymentSchedule_Status As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "A"
            Else
                Dim LKItem As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If LKItem Is Nothing Then
                    Return Nothing
                Else
                    Return LKItem.Status
                End If
            End If
        End Get
    End Property

    ReadOnly Property PaymentSchedule_Status_Formatted As String
        Get
            Dim Result As String = ""

            If Not UserGetFormattedValue("PaymentSchedule_Status", Result) Then
                If PaymentSchedule_Status Is Nothing Then
                    Result = ""
                Else
                    Select Case PaymentSchedule_Status
                        Case "A" ' Active
                            Result = "Active"
                        Case "C" ' Cancelled
                            Result = "Cancelled"
                        Case "E" ' End of Schedule
                            Result = "End of Schedule"
                        Case "H" ' Hold
                            Result = "Hold"
                        Case "M" ' Modified Schedule
                            Result = "Modified Schedule"
                        Case "N" ' New Schedule
                            Result = "New Schedule"
                        Case "P" ' Processing
                            Result = "Processing"
                        Case Else
                            Result = ""
                    End Select
                End If
            End If
            Return Result
        End Get
    End Property

    ReadOnly Property PaymentSchedule_Status_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_Status", Result) Then Result = XperiosLanguage.GetLanguageString("Status", "Status")
            Return Result
        End Get
    End Property

    ReadOnly Property PaymentSchedule_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        If PaymentSchedule_Status = Nothing Then
                            Return False
                        Else
                            Return True
                        End If 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property

    ReadOnly Property PaymentSchedule_Status_Active_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("PaymentSchedule_Status_Active")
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

    ReadOnly Property PaymentSchedule_Status_Cancelled_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("PaymentSchedule_Status_Cancelled")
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

    ReadOnly Property PaymentSchedule_Status_EndOfSchedule_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("PaymentSchedule_Status_EndOfSchedule")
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

    ReadOnly Property PaymentSchedule_Status_Hold_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("PaymentSchedule_Status_Hold")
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

    ReadOnly Property PaymentSchedule_Status_ModifiedSchedule_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("PaymentSchedule_Status_ModifiedSchedule")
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

    ReadOnly Property PaymentSchedule_Status_NewSchedule_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("PaymentSchedule_Status_NewSchedule")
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

    ReadOnly Property PaymentSchedule_Status_Processing_Visible As Boolean
        Get
                Select Case UserCodeCheckVisibility("PaymentSchedule_Status_Processing")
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

    ' PaymentSchedule_AcademicYear
    <Core.VSEditor("tblPaymentSchedule", "AcademicYear")>
    Public ReadOnly Property PaymentSchedule_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LKItem As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If LKItem Is Nothing Then
                    Return Nothing
                Else
                    Return LKItem.AcademicYear
                End If
            End If
        End Get
    End Property

    ReadOnly Property PaymentSchedule_AcademicYear_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_AcademicYear", Result) Then Result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Return Result
        End Get
    End Property

    ReadOnly Property PaymentSchedule_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Visibility Code
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        Return True 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property

    ' PaymentSchedule_AcademicYearTerm
    <Core.VSEditor("tblPaymentSchedule", "AcademicYearTerm")>
    Public ReadOnly Property PaymentSchedule_AcademicYearTerm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LKItem As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If LKItem Is Nothing Then
                    Return Nothing
                Else
                    Return LKItem.AcademicYearTerm
                End If
            End If
        End Get
    End Property

    ReadOnly Property PaymentSchedule_AcademicYearTerm_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_AcademicYearTerm", Result) Then Result = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            Return Result
        End Get
    End Property

    ReadOnly Property PaymentSchedule_AcademicYearTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        If PaymentSchedule_AcademicYearTerm.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property

    ' PaymentSchedule_CardAttached
    <Core.VSEditor("tblPaymentSchedule", "CardAttached")>
    Public ReadOnly Property PaymentSchedule_CardAttached As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim LKItem As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If LKItem Is Nothing Then
                    Return False
                Else
                    Return LKItem.CardAttached
                End If
            End If
        End Get
    End Property

    ReadOnly Property PaymentSchedule_CardAttached_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_CardAttached", Result) Then Result = XperiosLanguage.GetLanguageString("CardAttached", "Card Attached")
            Return Result
        End Get
    End Property

    ReadOnly Property PaymentSchedule_CardAttached_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_CardAttached")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Default Visibility Code
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        Return True 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property

    ' PaymentSchedule_CustomerRef
    <Core.VSEditor("tblPaymentSchedule", "CustomerRef", MaxLength:=50)>
    Public ReadOnly Property PaymentSchedule_CustomerRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CustomerRef Value)"
            Else
                Dim LKItem As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If LKItem Is Nothing Then
                    Return Nothing
                Else
                    Return LKItem.CustomerRef
                End If
            End If
        End Get
    End Property

    ReadOnly Property PaymentSchedule_CustomerRef_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_CustomerRef", Result) Then Result = XperiosLanguage.GetLanguageString("CustomerRef", "Customer Ref")
            Return Result
        End Get
    End Property

    ReadOnly Property PaymentSchedule_CustomerRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_CustomerRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        If PaymentSchedule_CustomerRef = Nothing Then
                            Return False
                        Else
                            Return True
                        End If 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property

    ' PaymentSchedule_CardTransRef
    <Core.VSEditor("tblPaymentSchedule", "CardTransRef", MaxLength:=100)>
    Public ReadOnly Property PaymentSchedule_CardTransRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CardTransRef Value)"
            Else
                Dim LKItem As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If LKItem Is Nothing Then
                    Return Nothing
                Else
                    Return LKItem.CardTransRef
                End If
            End If
        End Get
    End Property

    ReadOnly Property PaymentSchedule_CardTransRef_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_CardTransRef", Result) Then Result = XperiosLanguage.GetLanguageString("CardTransRef", "Card Trans Ref")
            Return Result
        End Get
    End Property

    ReadOnly Property PaymentSchedule_CardTransRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_CardTransRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        If PaymentSchedule_CardTransRef = Nothing Then
                            Return False
                        Else
                            Return True
                        End If 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property

    ' PaymentSchedule_Last4Digits
    <Core.VSEditor("tblPaymentSchedule", "Last4Digits", MaxLength:=4)>
    Public ReadOnly Property PaymentSchedule_Last4Digits As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Last4Digits Value)"
            Else
                Dim LKItem As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If LKItem Is Nothing Then
                    Return Nothing
                Else
                    Return LKItem.Last4Digits
                End If
            End If
        End Get
    End Property

    ReadOnly Property PaymentSchedule_Last4Digits_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_Last4Digits", Result) Then Result = XperiosLanguage.GetLanguageString("Last4Digits", "Last 4 Digits")
            Return Result
        End Get
    End Property

    ReadOnly Property PaymentSchedule_Last4Digits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Last4Digits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        If PaymentSchedule_Last4Digits = Nothing Then
                            Return False
                        Else
                            Return True
                        End If 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property

    ' PaymentSchedule_CardType
    <Core.VSEditor("tblPaymentSchedule", "CardType", MaxLength:=50)>
    Public ReadOnly Property PaymentSchedule_CardType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CardType Value)"
            Else
                Dim LKItem As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If LKItem Is Nothing Then
                    Return Nothing
                Else
                    Return LKItem.CardType
                End If
            End If
        End Get
    End Property

    ReadOnly Property PaymentSchedule_CardType_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_CardType", Result) Then Result = XperiosLanguage.GetLanguageString("CardType", "Card Type")
            Return Result
        End Get
    End Property

    ReadOnly Property PaymentSchedule_CardType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_CardType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        If PaymentSchedule_CardType = Nothing Then
                            Return False
                        Else
                            Return True
                        End If 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property

    ' PaymentSchedule_Expires
    <Core.VSEditor("tblPaymentSchedule", "Expires", MaxLength:=5)>
    Public ReadOnly Property PaymentSchedule_Expires As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Expires Value)"
            Else
                Dim LKItem As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If LKItem Is Nothing Then
                    Return Nothing
                Else
                    Return LKItem.Expires
                End If
            End If
        End Get
    End Property

    ReadOnly Property PaymentSchedule_Expires_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_Expires", Result) Then Result = XperiosLanguage.GetLanguageString("Expires", "Expires")
            Return Result
        End Get
    End Property

    ReadOnly Property PaymentSchedule_Expires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentSchedule_Expires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModes.Edit Then
                        If PaymentSchedule_Expires = Nothing Then
                            Return False
                        Else
                            Return True
                        End If 
                    Else
                        Return True
                    End If 
                Case Else
                    Return False
            End Select     
        End Get
    End Property
End Class
