Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models


Partial Public Class DLReceiptViewModel
    Inherits ContactLedgerViewModel

    ' The ledger code of a receipt, the one the invoice screen sorts its related transactions by.
    Public Const DLTransType As Integer = XperiosEnums.TransTypeEnum.DebtorLedgerReceipt

    Public Overloads ReadOnly Property ReceiptType_Formatted() As String
        Get
            If UserGetFormattedValue("ReceiptType", ReceiptType_Formatted) = False Then
               If ReceiptType = 0 Then
                   Return "Cash"
               ElseIf ReceiptType = 1 Then
                   Return "Cheque"
               ElseIf ReceiptType = 2 Then
                   Return "DirectDebit"
               ElseIf ReceiptType = 3 Then
                   Return "Card"
               ElseIf ReceiptType = 4 Then
                   Return "Online"
               ElseIf ReceiptType = 5 Then
                   Return "Other"
               ElseIf ReceiptType = 6 Then
                   Return "Transfer"
               ElseIf ReceiptType = 8 Then
                   Return "Returned"
               ElseIf ReceiptType = 9 Then
                   Return "None"
               Else
                   Return ""
               End If
            End If
        End Get
    End Property
    <VSEditor("tblDLReceipt", "ReceiptType")> Public Overloads Property ReceiptType() As Byte?
        Get 'return value from associated xperioCore model
            If IsDesignMode Then Return 0
            If ItemModel IsNot Nothing Then
                'Return cached value
                Return ItemModel.ReceiptType
            ElseIf LKDLReceiptViewModel IsNot Nothing
                Return LKDLReceiptViewModel.GetValue(Of Byte?)("ReceiptType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte?)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing
                 Dim OldValue As Byte? = ItemModel.ReceiptType
                 If ChangePropertyValue(ItemModel.ReceiptType, value.Value, "ReceiptType") Then
                    'Raise event to indicate that property value has changed
                    RaisePropertyChanged("ReceiptType")
                    RaisePropertyChanged("ReceiptType_Formatted")
                 End If
                  'Mark model as modified
                  ItemModel.MarkAsModified()
                  If Attached Then ParentCollection.Modified = True

                  'Set view model to modified in datacache
                  Modified = True
                  PropertyModified("ReceiptType", OldValue)
            End If
        End Set
    End Property

    Public Overloads ReadOnly Property ReceiptType_Label As String
        Get
            If Not UserGetLabelDsc("ReceiptType", ReceiptType_Label)
                Return XperiosLanguage.GetLanguageString("ReceiptType", "Receipt Type")
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property ReceiptType_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("ReceiptType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode  
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReceiptType_Cash_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("ReceiptType_Cash")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                            Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReceiptType_Cheque_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("ReceiptType_Cheque")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                            Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReceiptType_DirectDebit_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("ReceiptType_DirectDebit")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                            Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReceiptType_Card_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("ReceiptType_Card")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                            Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReceiptType_Online_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("ReceiptType_Online")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                            Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReceiptType_Other_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("ReceiptType_Other")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                            Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReceiptType_Transfer_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("ReceiptType_Transfer")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                            Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReceiptType_Returned_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("ReceiptType_Returned")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                            Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReceiptType_None_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("ReceiptType_None")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                            Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overloads ReadOnly Property ReceiptType_ToolTip As String
        Get
            ReceiptType_ToolTip = UserDefinedToolTip("ReceiptType")
            If ReceiptType_ToolTip = "" Then
                ReceiptType_ToolTip = XperiosLanguage.GetLanguageString("ReceiptType_ToolTip", "Enter Receipt Type")
            End If
        End Get
    End Property

    Public Overrides Property [Status] As String
        Get 'return value from associated xperioCore model
           If IsDesignMode Then Return "A"
           If ItemModel IsNot Nothing Then
               'Return cached value
               Return ItemModel.Status
           ElseIf LKDLReceiptViewModel IsNot Nothing
               Return LKDLReceiptViewModel.GetValue(Of String)("Status")
         Else
               Return Nothing
         End If
        End Get
        Set(value As String)
          If Not value Is Nothing AndAlso ItemModel IsNot Nothing
               Dim OldValue As String = ItemModel.Status
               If ChangePropertyValue(ItemModel.Status, value, "Status") Then
                  'Raise event to indicate that property value has changed
                  RaisePropertyChanged("Status")
                  RaisePropertyChanged("Status_Formatted")
               End If
               ItemModel.MarkAsModified
               If Attached Then ParentCollection.Modified = True

               'Set view model to modified in datacache
               Modified = True
               PropertyModified("Status", OldValue)
         End If
       End Set
    End Property

    Public Overrides ReadOnly Property Status_Label As String
        Get
            If Not UserGetLabelDsc("Status", Status_Label)
                Return XperiosLanguage.getLanguageString("Status", "Status")
            End If
        End Get
     End Property

    Public ReadOnly Property Status_Authorised_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("Status_Authorised")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                            Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Status_Disputed_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("Status_Disputed")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                            Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Status_Failed_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("Status_Failed")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                            Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Status_Normal_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("Status_Normal")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                            Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Status_Pending_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("Status_Pending")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                            Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Status_Rejected_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("Status_Rejected")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified

                            Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property Status_ToolTip As String
        Get
            Status_ToolTip = UserDefinedToolTip("Status")
            If Status_ToolTip = "" Then
                Status_ToolTip = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
            End If
        End Get
    End Property


    Public Overrides Property TransDate As Date
        Get 'return value from associated xperioCore model
           If IsDesignMode Then Return "01-Jan-2000"
           If ItemModel IsNot Nothing Then
               'Return cached value
               Return ItemModel.TransDate
           'get the original value instead of the value that could have changed (cf.SaveValue)
           ElseIf LKDLReceiptViewModel IsNot Nothing
               Return LKDLReceiptViewModel.GetValue(Of Date)("TransDate")
            Else
               Return Nothing
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing
                Dim OldValue As Date = ItemModel.TransDate
                If ChangePropertyValue(ItemModel.TransDate, value, "TransDate") Then
                    'Raise event to indicate that property value has changed
                    RaisePropertyChanged("TransDate")
                RaisePropertyChanged("TransDate_Formatted")
               End If
               ItemModel.MarkAsModified
                  If Attached Then ParentCollection.Modified = True

                'Set view model to modified in datacache
                Modified = True
               PropertyModified("TransDate", OldValue)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property TransDate_Label As String
        Get
             If Not UserGetLabelDsc("TransDate", TransDate_Label) Then
                 Return XperiosLanguage.getLanguageString("TransDate", "Trans Date")
             End If
        End Get
     End Property

     Public Overrides ReadOnly Property TransDate_ToolTip As String
        Get
             TransDate_ToolTip = UserDefinedToolTip("TransDate")
             If TransDate_ToolTip = "" Then
                 TransDate_ToolTip = XperiosLanguage.GetLanguageString("TransDate_ToolTip", "Enter Trans Date")
             End If
        End Get
     End Property


    Public Overrides Property TransID As Guid
        Get 'return value from associated xperioCore model
           If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
           If ItemModel IsNot Nothing Then
               'Return cached value
               Return ItemModel.TransID
           'get the original value instead of the value that could have changed (cf.SaveValue)
           ElseIf LKDLReceiptViewModel IsNot Nothing
               Return LKDLReceiptViewModel.GetValue(Of Guid)("ID")
            Else
               Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing
                Dim OldValue As Guid = ItemModel.TransID
                If ChangePropertyValue(ItemModel.TransID, value, "TransID") Then
                    'Raise event to indicate that property value has changed
                    RaisePropertyChanged("TransID")
               End If
               ItemModel.MarkAsModified
                  If Attached Then ParentCollection.Modified = True

                'Set view model to modified in datacache
                Modified = True
               PropertyModified("TransID", OldValue)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property TransID_Label As String
        Get
            If Not UserGetLabelDsc("TransID", TransID_Label) Then
                 Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")
             End If
        End Get
     End Property

    Public Overrides ReadOnly Property TransID_Visible() As Boolean
      Get
         Select UserCodeCheckVisibility("TransID")
            Case CheckVisibilityEnum.Hide
               Return False
            Case CheckVisibilityEnum.Show
               Return True
            Case CheckVisibilityEnum.Notspecified
               Select Case ViewMode  
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property
     Public Overrides ReadOnly Property TransID_ToolTip As String
        Get
             TransID_ToolTip = UserDefinedToolTip("TransID")
             If TransID_ToolTip = "" Then
                 TransID_ToolTip = XperiosLanguage.GetLanguageString("TransID_ToolTip", "Enter Trans ID")
             End If
        End Get
     End Property


    Public Overrides Property TransNo As Integer
        Get 'return value from associated xperioCore model
           If IsDesignMode Then Return 1
           If ItemModel IsNot Nothing Then
               'Return cached value
               Return ItemModel.TransNo
           'get the original value instead of the value that could have changed (cf.SaveValue)
           ElseIf LKDLReceiptViewModel IsNot Nothing
               Return LKDLReceiptViewModel.GetValue(Of Integer)("TransNo")
            Else
               Return Nothing
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing
                Dim OldValue As Integer = ItemModel.TransNo
                If ChangePropertyValue(ItemModel.TransNo, value, "TransNo") Then
                    'Raise event to indicate that property value has changed
                    RaisePropertyChanged("TransNo")
               End If
               ItemModel.MarkAsModified
                  If Attached Then ParentCollection.Modified = True

                'Set view model to modified in datacache
                Modified = True
               PropertyModified("TransNo", OldValue)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property TransNo_Label As String
        Get
            If Not UserGetLabelDsc("TransNo", TransNo_Label) Then
                 Return XperiosLanguage.GetLanguageString("TransNo", "Trans No")
             End If
        End Get
     End Property

     Public Overrides ReadOnly Property TransNo_ToolTip As String
        Get
             TransNo_ToolTip = UserDefinedToolTip("TransNo")
             If TransNo_ToolTip = "" Then
                 TransNo_ToolTip = XperiosLanguage.GetLanguageString("TransNo_ToolTip", "Enter Trans No")
             End If
        End Get
     End Property


    Public Overrides Property TransValue As Decimal
        Get 'return value from associated xperioCore model
           If IsDesignMode Then Return 1
           If ItemModel IsNot Nothing Then
               'Return cached value
               Return ItemModel.TransValue
           'get the original value instead of the value that could have changed (cf.SaveValue)
           ElseIf LKDLReceiptViewModel IsNot Nothing
               Return LKDLReceiptViewModel.GetValue(Of Decimal)("TransValue")
            Else
               Return Nothing
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing
                Dim OldValue As Decimal = ItemModel.TransValue
                If ChangePropertyValue(ItemModel.TransValue, value, "TransValue") Then
                    'Raise event to indicate that property value has changed
                    RaisePropertyChanged("TransValue")
                RaisePropertyChanged("TransValue_Formatted")
               End If
               ItemModel.MarkAsModified
                  If Attached Then ParentCollection.Modified = True

                'Set view model to modified in datacache
                Modified = True
               PropertyModified("TransValue", OldValue)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property TransValue_Label As String
        Get
             If Not UserGetLabelDsc("TransValue", TransValue_Label) Then
                 Return XperiosLanguage.getLanguageString("TransValue", "Trans Value")
             End If
        End Get
     End Property

     Public Overrides ReadOnly Property TransValue_ToolTip As String
        Get
             TransValue_ToolTip = UserDefinedToolTip("TransValue")
             If TransValue_ToolTip = "" Then
                 TransValue_ToolTip = XperiosLanguage.GetLanguageString("TransValue_ToolTip", "Enter Trans Value")
             End If
        End Get
     End Property


    Public ReadOnly Property LKDLReceiptViewModel() As LKDLReceiptViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    'should only be called by list collection addviewmodel method
    Public Sub New(ParentCollection As ContactLedgerViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        'Default instance configuration (can be overwritten in InitialiseViewModel after instantiation)
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

      'Test attach flag - since an entry can appear in several lists, we need a way of being able to instantiate the record without attaching it to the
      'lists collection.  An example of this would be an OO/HB record attached to its empcon.  The EmpCon record owns the OO/HB, and is therefore linked to that
      'record.  A control on the empcon interficies with the OO/HB record as a convenient way of viewing/editing the HB/OO properties.  The control needs to be
      'able to request that the OO/HB record is loaded (EnsureLoadedAsync) without attaching it to the oohb list - which holds records being edited BECAUSE they
      'are available for edit in their own right (selected from a lookup), or should not be available for edit because they are attached to an empcon record.
      'An attached flag could be passed in from the NewViewModel extensions, but if direction is false then the assumption for checking the flag must also be made
      'to allow the instantiating code to get / unget a record and attach / return it to the list in a seperate step
      If Attach Then Me.ParentCollection.VmList.Add(Me)

        'Default instance configuration (can be overwritten in InitialiseViewModel after instantiation)
        Me.ItemTypeDsc = "DLReceipts"

        MyBase.InitialiseViewModel()

    End Sub


End Class
