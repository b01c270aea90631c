' View model for a dialog where the user buys SMS bundles and browses sent-message history.
' Dataload fills three child collections: price options, the purchase log and, on demand, the
' message log. It also fetches purchased and used counters from the server. The remaining-texts
' figure comes from the loaded purchase log and the used counter, so it has to be refreshed by
' hand after either changes. Toolbar and UI actions arrive as string keys in ProcessCommandAsync:
' "BuyNow" records a purchase, "SaveRecord" commits pending edits and "Load" fetches history for
' the chosen date range.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class SMSManagerViewModel
    Inherits DialogViewModel

#Region "Lists"

    ''' <summary>
    ''' Its rows' NoOfMsgs values are summed by RemainingTexts, so the count is only meaningful
    ''' after this list has been loaded.
    ''' </summary>
    Public Property SMSPurchaseLogViewModelCollection As SMSPurchaseLogViewModelCollection

    ''' <summary>
    ''' The current item of this list supplies the bundle size that BuyNow records.
    ''' </summary>
    Public Property SMSPriceViewModelCollection As SMSPriceViewModelCollection

    ''' <summary>
    ''' Filled only by the "Load" command, for the FromDate to ToDate range.
    ''' </summary>
    Public Property ContactActivity_SMSLogViewModelCollection As ContactActivity_SMSLogViewModelCollection

#End Region

#Region "Labels"
    Public ReadOnly Property TabPurchaseLog_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabPurchaseLog_Label", "Purchase Log")
        End Get
    End Property

    Public ReadOnly Property TabMessageLog_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabMessageLog_Label", "Message Log")
        End Get
    End Property

    Public ReadOnly Property NoOfTexts_Label As String
        Get
            ' Rebuilt from RemainingTexts on each read, for example "Number of Texts Remaining:
            ' 120"; callers must raise a change for this name themselves, because no setter
            ' signals it.
            Return XperiosLanguage.GetLanguageString("NoOfTexts_Label", "Number of Texts Remaining") & ": " & RemainingTexts.ToString
        End Get
    End Property

    Public ReadOnly Property PurchaseMessages_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("PurchaseMessages_Header", "Purchase Messages")
        End Get
    End Property

    Public ReadOnly Property BuyNow_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("BuyNow_Label", "Buy Now")
        End Get
    End Property

    Public ReadOnly Property PurchaseNo_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PurchaseNo_Label", "Purchase Order No.")
        End Get
    End Property

    Public ReadOnly Property FromDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("FromDate", "From Date")
        End Get
    End Property

    Public ReadOnly Property ToDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ToDate", "To Date")
        End Get
    End Property

    Public ReadOnly Property SelectedOption_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SelectedOption_Label", "Selected Bundle")
        End Get
    End Property

    ''' <summary>
    ''' Always true, so the buy options are shown unconditionally.
    ''' </summary>
    Public ReadOnly Property BuyOptionsVisible As Boolean
        Get
            Return True
        End Get
    End Property
#End Region

#Region "Properties"

    Public Enum TabIndexEnum
        tabPurchaseLog
        tabMessageLog
    End Enum

    Private m_SMSPurchased As Integer
    Public Property SMSPurchased As Integer
        Get
            Return m_SMSPurchased
        End Get
        Set(ByVal value As Integer)
            ' A change notification is raised only when ChangePropertyValue reports a change, so
            ' assigning an equal value stays silent.
            If ChangePropertyValue(m_SMSPurchased, value, "") Then
                RaisePropertyChanged("SMSPurchased")
            End If
        End Set
    End Property

    Private m_SMSUsed As Integer
    Public Property SMSUsed As Integer
        Get
            Return m_SMSUsed
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_SMSUsed, value, "") Then
                RaisePropertyChanged("SMSUsed")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not derived from SMSPurchased: it sums NoOfMsgs over the loaded log rows and subtracts
    ''' SMSUsed, so rows of 100 and 50 with 30 used give 120. Returns 0 before the collection exists
    ''' and goes negative if used exceeds the sum.
    ''' </summary>
    Public ReadOnly Property RemainingTexts As Integer
        Get
            If SMSPurchaseLogViewModelCollection Is Nothing Then Return 0
            Return SMSPurchaseLogViewModelCollection.VmList.Sum(Function(x) x.NoOfMsgs) - SMSUsed
        End Get
    End Property

    ''' <summary>
    ''' Starts as "" so BuyNow never copies Nothing into the purchase order number.
    ''' </summary>
    Private m_SMSPurchaseNo As String = ""
    Public Property SMSPurchaseNo As String
        Get
            Return m_SMSPurchaseNo
        End Get
        Set(ByVal value As String)
            If ChangePropertyValue(m_SMSPurchaseNo, value, "") Then
                RaisePropertyChanged("SMSPurchaseNo")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds DateTime.MinValue until dataload sets both dates to today.
    ''' </summary>
    Private m_FromDate As DateTime

    Public Property FromDate() As DateTime
        Get
            Return m_FromDate
        End Get
        Set(ByVal Value As DateTime)
            If ChangePropertyValue(m_FromDate, Value, "") Then
                RaisePropertyChanged("FromDate")
            End If
        End Set
    End Property

    Private m_ToDate As DateTime
    Public Property ToDate() As DateTime
        Get
            Return m_ToDate
        End Get
        Set(ByVal Value As DateTime)
            If ChangePropertyValue(m_ToDate, Value, "") Then
                RaisePropertyChanged("ToDate")
            End If
        End Set
    End Property

#End Region

#Region "Initialise/Save/Delete"

    ''' <summary>
    ''' The collections must be created here, before dataload runs, because dataload and the
    ''' commands dereference them without null checks.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()
        DialogName = "SMS Manager"

        'Lists
        Me.SMSPurchaseLogViewModelCollection = New SMSPurchaseLogViewModelCollection(Me, Me, False) With {.ComplexViewModel = False}

        Me.ContactActivity_SMSLogViewModelCollection = New ContactActivity_SMSLogViewModelCollection(Me, Me) With {.ComplexViewModel = False}

        Me.SMSPriceViewModelCollection = New SMSPriceViewModelCollection(Me, Me, False) With {.ComplexViewModel = False}

        MyBase.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Hides the exit tool and shows Save only while Modified is set; every other key defers to the
    ''' base class.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case "ExitWindow"
                Return False

            Case "SaveRecord"
                Return Modified

            Case Else
                Return MyBase.ShowToolBarTool(ToolBarItemKey)
        End Select
    End Function

#End Region

#Region "Dataload"
    ''' <summary>
    ''' Order matters: prices load first so a bundle can be selected, and the counters and purchase
    ''' log load before the label refresh because RemainingTexts depends on both. Both dates are
    ''' reset to today on each dataload, and an empty reply is returned whatever the individual
    ''' calls returned.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        SMSPriceViewModelCollection.UseMaster = True
        Await SMSPriceViewModelCollection.GetListAsync(0, 10000)

        Await GetRemainingTextsAsync()

        Await SMSPurchaseLogViewModelCollection.GetListAsync(0, 10000)

        ' Selects the first bundle so BuyNow has a current price item.
        Await SMSPriceViewModelCollection.SetCurrentListItemAsync(DataEnums.SetCurrentRecordEnum.First)

        RaisePropertyChanged("NoOfTexts_Label")

        Me.FromDate = Date.Now.Date
        Me.ToDate = Date.Now.Date

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Unrecognised keys fall through to ProcessCommunicationCommandAsync.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Select Case CStr(Param)
            Case "BuyNow"
                ' The new purchase combines the current user, the selected bundle's NoOfTexts, the
                ' current time and the typed purchase order number.
                Dim uSMSPurchaseLogModel As New SMSPurchaseLogModel() With {
                    .UserID = CurrentUserModel.UserID,
                    .NoOfMsgs = SMSPriceViewModelCollection.CurrentListViewModel.NoOfTexts,
                    .PurchaseDateTime = DateTime.Now,
                    .PurchaseOrderNo = Me.SMSPurchaseNo
                }
                Dim uSMSPurchaseLogViewModel As New SMSPurchaseLogViewModel(
                        SMSPurchaseLogViewModelCollection,
                        True,
                        uSMSPurchaseLogModel, Nothing, False)

                ' Saves every pending change in the purchase log collection, not only the new row.
                Dim uServerReply = Await SMSPurchaseLogViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.All)

                ' On failure the new row is taken out of VmList so an unsaved purchase does not
                ' inflate RemainingTexts.
                If Not uServerReply.Success Then
                    DisplayErrorMessage("Buy SMS", uServerReply.ErrorContext, True, Nothing)
                    SMSPurchaseLogViewModelCollection.VmList.Remove(uSMSPurchaseLogViewModel)

                Else
                    ' On success the list and label are refreshed and the order number is cleared;
                    ' the dialog closes only when it is hosted under a different root view model.
                    SMSPurchaseLogViewModelCollection.RefreshCollectionList(uSMSPurchaseLogViewModel)
                    RaisePropertyChanged("NoOfTexts_Label")
                    ToolbarCoordinator.RefreshToolbarOnce()
                    SMSPurchaseNo = ""
                    If Not TypeOf RootViewModel Is SMSManagerViewModel Then
                        Me.CloseAction?.Invoke()
                    End If
                End If

                ' Cleared on both success and failure, so Save is hidden afterwards either way.
                Modified = False

                Return New CommandReplyContext(True)

            Case "SaveRecord"
                Dim uServerReply = Await SMSPurchaseLogViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.All)

                If Not uServerReply.Success Then
                    DisplayErrorMessage("Save Purchase Details", uServerReply.ErrorContext, True, Nothing)
                End If

                ' Reset even after a failed save, once the error has been shown.
                Modified = False

                ToolbarCoordinator.RefreshToolbarOnce()

                Return New CommandReplyContext(True)

            Case "Load"
                ' Clearing first makes the new range replace earlier results instead of adding to
                ' them; the dates are truncated to whole days.
                ContactActivity_SMSLogViewModelCollection.ClearCollection(True)
                Dim uServerReply = Await ContactActivity_SMSLogViewModelCollection.GetItemsAsync(FromDate.Date, ToDate.Date)
                If Not uServerReply.Success Then
                    DisplayErrorMessage("Load History", uServerReply.ErrorContext, True, Nothing)
                End If
                ' Runs even after a failed load, leaving the emptied list refreshed.
                ContactActivity_SMSLogViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.FirstRecord)

                Return New CommandReplyContext(True)

            Case Else

                Return Await ProcessCommunicationCommandAsync(CStr(Param))

        End Select
    End Function

    ''' <summary>
    ''' Reads the counters through a freshly created activity collection and uses only the first
    ''' returned model. An empty reply zeroes both counters. A failed reply leaves the previous
    ''' values unchanged and raises no notifications.
    ''' </summary>
    Private Async Function GetRemainingTextsAsync() As Task(Of ServerReplyContext)

        Dim uServerReply = Await (New ContactActivity_SMSActivityViewModelCollection(RootViewModel, Me)).GetItemsAsync

        If uServerReply.Success Then
            If uServerReply.ModelList.Count > 0 Then
                SMSPurchased = uServerReply.ModelList(0).SMSPurchased
                SMSUsed = uServerReply.ModelList(0).SMSCreditsUsed
            Else
                SMSPurchased = 0
                SMSUsed = 0
            End If
            ' SMSUsed's setter does not notify RemainingTexts or its label, so both are raised
            ' here.
            RaisePropertyChanged("RemainingTexts")
            RaisePropertyChanged("NoOfTexts_Label")
        End If

        Return uServerReply

    End Function
#End Region

End Class
