' Drives a dialog that lists debtors' direct debits, switches between new direct debits and
' monthly direct debit payments, and writes the filtered list to a fixed-width text file.
' LoadDDListAsync builds a fresh Debtor_SelectDDPaymentsViewModelCollection, fetches its items and
' sets MonthSubmitted. MonthSubmitted and DebitType together decide whether the Submit and Export
' toolbar buttons show. ProcessCommandAsync routes toolbar keys: Submit reloads the list with
' receipts posted, and Export asks for a path and calls WriteDDTextFile. The collection must be
' loaded before DebitType changes or a command runs, because those members read it directly.
Imports System.IO
Imports System.Text
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class BusManDirectDebitsListViewModel
  Inherits DialogViewModel

  ''' <summary>
  ''' Values are 0, 1 and 2. DebitType stores them as a plain Integer and compares against them, so
  ''' the numbers must stay in this order.
  ''' </summary>
  Public Enum DebitTypeEnum
    None
    NewDirectDebits
    DirectDebitPayments
  End Enum

  ''' <summary>
  ''' Starts at 2, which is DirectDebitPayments, so the payments view and its Submit rule apply
  ''' before the user picks a type.
  ''' </summary>
  Private m_DebitType As Integer = 2

  ''' <summary>
  ''' Replaced with a new instance on every load, so nothing should hold onto an old collection
  ''' across a reload.
  ''' </summary>
  Private _Debtor_SelectDDPaymentsViewModelCollection As Debtor_SelectDDPaymentsViewModelCollection

#Region "Language"

  Public ReadOnly Property DirectDebitType_Label As String
    Get
      Return XperiosLanguage.GetLanguageString(
          "DirectDebitType_Label", "Direct Debit Type")
    End Get
  End Property
  Public ReadOnly Property NewDD_Label As String
    Get
      Return XperiosLanguage.GetLanguageString(
          "NewDD_Label", "New Direct Debits")
    End Get
  End Property
  Public ReadOnly Property DDPayments_Label As String
    Get
      Return XperiosLanguage.GetLanguageString(
          "DDPayments_Label", "Direct Debit Payments")
    End Get
  End Property

#End Region

  Public Property DebitType As Integer
    Get
      Return m_DebitType
    End Get
    Set(value As Integer)
      ' Side effects run only when ChangePropertyValue reports a changed value, so setting the
      ' same type again does not refilter or refresh.
      If Me.ChangePropertyValue(Of Integer)(Me.m_DebitType, value) Then
        Me.RaisePropertyChanged("DebitType")
        ' Only NewDirectDebits (1) turns the filter on. None and DirectDebitPayments both turn it
        ' off.
        Me.Debtor_SelectDDPaymentsViewModelCollection.FilterNewAccounts = (value = DebitTypeEnum.NewDirectDebits)
        ' The Submit and Export visibility rules read DebitType, so the toolbar must be
        ' re-evaluated after it changes.
        Me.ToolbarCoordinator.RefreshToolbarOnce()
      End If
    End Set
  End Property

  Property Debtor_SelectDDPaymentsViewModelCollection As Debtor_SelectDDPaymentsViewModelCollection
    Set(value As Debtor_SelectDDPaymentsViewModelCollection)
      _Debtor_SelectDDPaymentsViewModelCollection = value
    End Set
    Get
      Return _Debtor_SelectDDPaymentsViewModelCollection
    End Get
  End Property

#Region "Default Overrides"

  ''' <summary>
  ''' Items are added after the base items in display order: select toggle, Excel export, a
  ''' separator, Submit, then Export. The communication tools come last.
  ''' </summary>
  Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
    MyBase.DefineMenuToolBar()

    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SelectCheckBox", .ToolBarToolTip = XperiosLanguage.GetLanguageString("SelectCheckBox", "Toggle Select Items"),
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("SelectCheckBox"),
                                           .ToolBarItemToolTipAction = Function() SetToolBarToolTip("SelectCheckBox")})
    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ExportToExcel", .ToolBarToolTip = XperiosLanguage.GetLanguageString("Open Grid in Excel", "Open Grid in Excel"),
                                           .ButtonPath = "ExportToExcel",
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("ExportToExcel"),
                                           .ToolBarItemToolTipAction = Function() SetToolBarToolTip("ExportToExcel")})

    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep1", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Submit", .ToolBarToolTip = XperiosLanguage.GetLanguageString("DDSubmit_ToolTip", "Submit the Direct Debit list.  This will post the assumed receipts to each debtors account"),
                                           .ButtonPath = "Publish",
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("Submit")})
    ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Export", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ExportDDFile_ToolTip", "Export the current Submitted DD information to a Text file"),
                                           .ButtonPath = "ExportText",
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("Export")})

    DefineCommunicationTools()

    Return ToolBarItems
  End Function

  Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
    ' A value from the base class always wins. The cases below only decide keys that the base
    ' leaves undecided.
    Dim _VisibleState As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)
    If _VisibleState.HasValue Then
      Return _VisibleState
    Else
      Select Case ToolBarItemKey
        Case "SaveDetails"
          Return Modified
        Case "SelectCheckBox"
          Return Not Me.Debtor_SelectDDPaymentsViewModelCollection Is Nothing
        Case "ExportToExcel"
          Return True
        Case "Select"
          Return True
        Case "Submit"
          ' Submit shows only for payments that have not yet been submitted this month, so one
          ' month's receipts are not posted twice from this screen.
          Return Not Me.Debtor_SelectDDPaymentsViewModelCollection Is Nothing AndAlso Not Me.Debtor_SelectDDPaymentsViewModelCollection.MonthSubmitted AndAlso Me.DebitType = DebitTypeEnum.DirectDebitPayments
        Case "Export"
          ' Export shows once the month is submitted, or at any time in the new-debits view, where
          ' no submission is needed.
          Return Not Me.Debtor_SelectDDPaymentsViewModelCollection Is Nothing AndAlso (Me.Debtor_SelectDDPaymentsViewModelCollection.MonthSubmitted OrElse Me.DebitType = DebitTypeEnum.NewDirectDebits)
        ' Keys not listed here fall out of the Select, and the function returns Nothing.
        Case Else
      End Select
    End If
  End Function

#End Region

#Region "Methods"

  ''' <summary>
  ''' Writes fixed-width records in this order: four header records, one detail line per filtered
  ''' debtor, a contra line that carries the total, then three trailer records. Totals are gathered
  ''' during the detail loop, so the trailer records depend on it running first.
  ''' </summary>
  Private Sub WriteDDTextFile(FileName As String)

    ' False overwrites any existing file. ASCII encoding means non-ASCII characters in names are
    ' not written as typed.
    Using writer As New StreamWriter(FileName, False, Encoding.ASCII)

      writer.AutoFlush = True

      Dim _Line As New StringBuilder

      _Line.Append("VOL1")
      _Line.Append("000001")
      _Line.Append(New String(" ", 1))
      _Line.Append(New String(" ", 26))
      _Line.Append(New String(" ", 4))
      _Line.Append(New String(" ", 6))
      _Line.Append(New String(" ", 4))
      _Line.Append(New String(" ", 28))
      _Line.Append("1")
      writer.WriteLine(_Line.ToString)

      _Line = New StringBuilder
      _Line.Append("HDR1")
      _Line.Append("A")
      _Line.Append("444271")
      _Line.Append("S")
      _Line.Append(New String(" ", 9))
      _Line.Append("000001")
      _Line.Append("0001")
      _Line.Append("0001")
      _Line.Append(New String(" ", 6))
      _Line.Append(New String(" ", 1))
      ' Dates use a two-digit year followed by the three-digit day of year; for example, day 36
      ' gives "036".
      _Line.Append(String.Format("{0:yy}", DateTime.Today))
      _Line.Append(String.Format("{0:000}", DateTime.Today.DayOfYear))
      _Line.Append(New String(" ", 1))
      ' The second date is always 21 days after today, and it is computed the same way again in
      ' EOF1.
      _Line.Append(String.Format("{0:yy}", DateTime.Today.AddDays(21)))
      _Line.Append(String.Format("{0:000}", DateTime.Today.AddDays(21).DayOfYear))
      _Line.Append(New String(" ", 1))
      _Line.Append("000000")
      _Line.Append(New String(" ", 20))
      writer.WriteLine(_Line.ToString)

      _Line = New StringBuilder

      _Line.Append("HDR2")
      _Line.Append("F")
      _Line.Append("00000")
      _Line.Append("00100")
      _Line.Append(New String(" ", 35))
      _Line.Append("00")
      _Line.Append(New String(" ", 28))

      writer.WriteLine(_Line.ToString)

      _Line = New StringBuilder

      _Line.Append("UHL1")
      _Line.Append(New String(" ", 1))
      _Line.Append(String.Format("{0:yy}", DateTime.Today))
      _Line.Append(String.Format("{0:000}", DateTime.Today.DayOfYear))
      _Line.Append("999999")
      _Line.Append(New String(" ", 4))
      _Line.Append("00")
      _Line.Append("000000")
      _Line.Append("1")
      _Line.Append(New String(" ", 1))
      _Line.Append("DAILY")
      _Line.Append(New String(" ", 2))
      _Line.Append("000")
      _Line.Append(New String(" ", 7))
      _Line.Append(New String(" ", 7))
      _Line.Append(New String(" ", 26))

      writer.WriteLine(_Line.ToString)

      Dim _TotalPayment As Decimal = 0
      Dim _TotalRecords As Integer = 0
      ' Only rows that pass the collection's current filter are written. OrderBy on Not HasValue
      ' puts debtors with a LastReceiptTransID first, because False sorts before True; each group
      ' is then ordered by ContactName and FirstName.
      For Each _Debtor As Debtor_SelectDDPaymentsViewModel In Debtor_SelectDDPaymentsViewModelCollection.GetFilteredDataAction.Invoke.OrderBy(Function(x As Debtor_SelectDDPaymentsViewModel) Not x.LastReceiptTransID.HasValue).ThenBy(Function(x) x.ContactName).ThenBy(Function(x) x.FirstName)

        _TotalRecords += 1

        _Line = New StringBuilder
        ' Dashes are removed, then the value is padded and cut to exactly 6 characters, so
        ' "12-34-56" becomes "123456". The same pad-and-cut keeps the account number at 8
        ' characters and the account name at 18, which keeps every column aligned.
        _Line.Append((_Debtor.DDSortCode.Replace("-", "") & New String(" ", 6)).Substring(0, 6))
        _Line.Append((_Debtor.DDAccountNo & New String(" ", 8)).Substring(0, 8))

        _Line.Append(" ")

        _Line.Append("17")
        _Line.Append("201089")
        _Line.Append("93723631")

        _Line.Append(New String(" ", 4))
        ' The amount comes from DDSubmittedAmount for payments and from DDAmount otherwise. Each
        ' amount is in pence with 11 digits, so 12.34 is written as "00000001234".
        If DebitType = DebitTypeEnum.DirectDebitPayments Then
          _Line.Append(String.Format("{0:00000000000}", _Debtor.DDSubmittedAmount * 100))
          _TotalPayment += _Debtor.DDSubmittedAmount
        Else
          _Line.Append(String.Format("{0:00000000000}", _Debtor.DDAmount * 100))
          _TotalPayment += _Debtor.DDAmount
        End If

        _Line.Append("BMBC" & New String(" ", 14))

        'DD Reference has to be last 5 characters.... see the slightly complicated way of producing it...
        'Basically it has to be the right 5 characters with leading spaces to replace any missing characters.
        Dim _DDRef As String = _Debtor.DDRef
        Dim _TempRef As String = ""

        ' A short reference is left-padded to five characters, so "AB12" becomes " AB12". A longer
        ' one keeps only its last five characters, so "XYZ12345" becomes "12345".
        If _DDRef.Length < 5 Then
          _TempRef = _DDRef
          While (_TempRef.Length < 5)
            _TempRef = " " & _TempRef
          End While
        Else
          _TempRef = _DDRef.Substring(_DDRef.Length - 5, 5)
        End If

        _Line.Append("MUSIC LESSONS" & _TempRef)

        _Line.Append((_Debtor.DDAccountName & New String(" ", 18)).Substring(0, 18))

        writer.WriteLine(_Line.ToString)

      Next

      ' The contra line writes the sum of all detail amounts using the same 11-digit pence format,
      ' so the file balances against the detail lines.
      _Line = New StringBuilder
      _Line.Append("201071")
      _Line.Append("93723631")

      _Line.Append("0")
      _Line.Append("99")
      _Line.Append("201071")
      _Line.Append("93723631")
      _Line.Append(New String(" ", 4))
      _Line.Append(String.Format("{0:00000000000}", _TotalPayment * 100))
      _Line.Append(New String(" ", 18))
      _Line.Append("CONTRA" & New String(" ", 12))
      _Line.Append(New String(" ", 18))
      writer.WriteLine(_Line.ToString)

      _Line = New StringBuilder
      _Line.Append("EOF1")
      _Line.Append("A")
      _Line.Append("444271")
      _Line.Append("S")
      _Line.Append(New String(" ", 9))
      _Line.Append("000001")
      _Line.Append("0001")
      _Line.Append("0001")
      _Line.Append(New String(" ", 6))
      _Line.Append(New String(" ", 1))
      _Line.Append(String.Format("{0:yy}", DateTime.Today))
      _Line.Append(String.Format("{0:000}", DateTime.Today.DayOfYear))
      _Line.Append(New String(" ", 1))
      _Line.Append(String.Format("{0:yy}", DateTime.Today.AddDays(21)))
      _Line.Append(String.Format("{0:000}", DateTime.Today.AddDays(21).DayOfYear))
      _Line.Append(New String(" ", 1))
      _Line.Append("000000")
      _Line.Append(New String(" ", 20))
      writer.WriteLine(_Line.ToString)

      _Line = New StringBuilder

      _Line.Append("EOF2")
      _Line.Append("F")
      _Line.Append("00000")
      _Line.Append("00100")
      _Line.Append(New String(" ", 35))
      _Line.Append("00")
      _Line.Append(New String(" ", 28))

      writer.WriteLine(_Line.ToString)

      _Line = New StringBuilder

      _Line.Append("UTL1")
      ' The total is written twice, followed by the record count as seven digits; for example, 3
      ' debtors gives "0000003".
      _Line.Append(String.Format("{0:00000000000}", _TotalPayment * 100))
      _Line.Append(String.Format("{0:00000000000}", _TotalPayment * 100))
      _Line.Append(String.Format("{0:0000000}", _TotalRecords))
      _Line.Append("0000000")
      _Line.Append(New String(" ", 36))

      writer.WriteLine(_Line.ToString)

      ' The Using block also disposes the writer, so these calls only make the flush and close
      ' explicit.
      writer.Flush()
      writer.Close()

    End Using

  End Sub

#End Region

#Region "Process Commands"

  Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
    Await LoadDDListAsync(False, "Loading")
    Return Await MyBase.InitialiseDataloadAsync()
  End Function

  Public Async Function LoadDDListAsync(PostReceipts As Boolean, Message As String) As Task

    ' Every load starts from a new, empty collection, so rows from the previous load are dropped
    ' even if the fetch fails.
    Using New UnitOfScreenUpdate(Me, Message, 1, 2)
      Me.Debtor_SelectDDPaymentsViewModelCollection = New Debtor_SelectDDPaymentsViewModelCollection(Me, Nothing)

      ' PostReceipts is passed through to the fetch. Submit passes True so that the same load also
      ' posts the month's receipts.
      Dim _RetVal As ServerModelListReplyContext(Of Debtor_SelectDDPaymentsModel) = Await Me.Debtor_SelectDDPaymentsViewModelCollection.GetItemsAsync(PostReceipts, False)
      If Not _RetVal.Success Then
        DisplayErrorMessage("Read DD List", _RetVal.ErrorContext, True, Nothing)
      Else
        ' A month counts as submitted when any row has a DDSubmittedDate on or after the first day
        ' of the current month, or when this load posted receipts. For example, any row submitted
        ' on the 3rd of this month hides Submit.
        If Me.Debtor_SelectDDPaymentsViewModelCollection.VmList.Any(Function(x) x.DDSubmittedDate >= New Date(DateTime.Now.Year, DateTime.Now.Month, 1)) OrElse PostReceipts Then
          Me.Debtor_SelectDDPaymentsViewModelCollection.MonthSubmitted = True
        Else
          Me.Debtor_SelectDDPaymentsViewModelCollection.MonthSubmitted = False
        End If
        ' The collection object itself was replaced, so bindings must be told to pick up the new
        ' instance.
        Me.RaisePropertyChanged("Debtor_SelectDDPaymentsViewModelCollection")
        ToolbarCoordinator.RefreshToolbarOnce()
      End If
    End Using

  End Function

  Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
    Dim _RetVal As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)
    If _RetVal.CommandProcessed Then
      Return _RetVal
    Else
      Select Case CStr(Param)
        Case "SelectCheckBox"
          Me.Debtor_SelectDDPaymentsViewModelCollection.ShowSelectCheckBox = Not Me.Debtor_SelectDDPaymentsViewModelCollection.ShowSelectCheckBox
          Return New CommandReplyContext(True)

        Case "ExportToExcel"
          BaseViewModel.ExportGridToExcel(Me.Debtor_SelectDDPaymentsViewModelCollection)
          Return New CommandReplyContext(True)

        Case "Submit"
          ' Declining the question skips posting, but the toolbar is still refreshed and the
          ' command is reported as handled.
          If BaseViewModel.Question("Submit DD Transactions", "This action will post this months receipts for DD Payments - Do you really want to process these now?") Then
            Await Me.LoadDDListAsync(True, "Submitting - Please wait ......")
          End If
          Me.ToolbarCoordinator.RefreshToolbarOnce()
          Return New CommandReplyContext(True)

        Case "Export"
          ' An empty result is treated as a cancelled dialog, and no file is written.
          Dim _Ret As String = DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).SaveFileDialog(
              "Txt files (*.txt)|*.txt", "", "")
          If _Ret <> "" Then
            WriteDDTextFile(_Ret)
          End If
          Return New CommandReplyContext(True)

        Case Else
          ' Any key not handled here goes on to the communication commands, and their reply is
          ' returned unchanged.
          Return Await Me.ProcessCommunicationCommandAsync(Param)

      End Select
    End If

  End Function

#End Region

End Class
