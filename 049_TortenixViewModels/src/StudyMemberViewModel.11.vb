Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Threading.Tasks

Partial Public Class StudyMemberViewModel
  Inherits PupilActivityViewModel
  Implements ITaskPanelViewModel

  ''' <summary>
  ''' Gets the The Attribute: tblContact property value from the record card's LKAuditionApplicantViewModel object.
  ''' </summary>
  ''' <value>True if all communication with the Debtor is blocked per the LKAuditionApplicantViewModel; otherwise false.</value>
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property AuditionApplicant_BlockAllCommunication As Boolean
    Get
      ' When there is no applicant, ?. yields Nothing, which converts to False for this Boolean
      ' property. Design mode also gives False.
      Return If(IsDesignMode, False, AuditionApplicant_AuditionApplicantLK?.BlockAllCommunication)
    End Get
  End Property
  ''' <summary>
  ''' Returns the display label for BlockAllCommunication.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_BlockAllCommunication_Label() As String
    Get
      Dim strRV As String = ""
      ' A user label, when present, replaces the built-in text; only otherwise are the text key
      ' and its default used.
      If Not UserGetLabelDsc("AuditionApplicant_BlockAllCommunication", strRV) Then strRV = GetTextString("BlockAllCommunication", "Block All Communication")
      Return strRV
    End Get
  End Property

  ''' <summary>
  ''' Gets visibility for the BlockAllCommunication based on the current ViewMode.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_BlockAllCommunication_Visible() As Boolean
    Get
      ' Never hides and Always shows in every mode. SystemLogic shows this field in every mode:
      ' Snapshot returns True and other modes fall through to the final Return True. Any other
      ' setting hides it.
      Select Case UserCodeCheckVisibility("AuditionApplicant_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Snapshot Then
            Return True
          End If
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Gets the The Attribute:  property value from the record card's LKAuditionApplicantViewModel object.
  ''' </summary>
  ''' <value>From the data for this record card, gets the associated Statement Value from the record</value>
  <VSEditor("", "TransValue")>
  Public ReadOnly Property AuditionApplicant_TransValue As Decimal
    Get
      ' Design mode shows a fixed 1. At run time a missing applicant yields Nothing, which
      ' converts to 0, so the Snapshot rule hides it.
      Return If(IsDesignMode, 1D, AuditionApplicant_AuditionApplicantLK?.TransValue)
    End Get
  End Property
  ''' <summary>
  ''' Returns the Formatted display value for AuditionApplicant_TransValue.
  ''' </summary>
  ''' <value>The returned value will be formatted based on the User Defined format, or by the Attribute formatting rules.</value>
  Public ReadOnly Property AuditionApplicant_TransValue_Formatted() As String
    Get
      Dim strRV As String = ""
      ' Without a user format, {0:c} uses the current culture's currency pattern. For example,
      ' 1234.5 under en-US gives "$1,234.50".
      If Not UserGetFormattedValue("AuditionApplicant_TransValue", strRV) Then strRV = String.Format("{0:c}", AuditionApplicant_TransValue)
      Return strRV
    End Get
  End Property
  ''' <summary>
  ''' Returns the display label for AuditionApplicant_TransValue.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_TransValue_Label() As String
    Get
      Dim strRV As String = ""
      ' The text key "TransValue" is shared with InvoiceTransID_TransValue_Label. User labels
      ' stay apart because they are looked up by the full field name.
      If Not UserGetLabelDsc("AuditionApplicant_TransValue", strRV) Then strRV = GetTextString("TransValue", "Trans Value")
      Return strRV
    End Get
  End Property

  ''' <summary>
  ''' Gets visibility for the AuditionApplicant_TransValue based on the current ViewMode.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_TransValue_Visible() As Boolean
    Get
      ' Under SystemLogic, Snapshot hides a zero amount, including the 0 from a missing lookup.
      ' Other view modes fall out of the Select to the final Return True.
      Select Case UserCodeCheckVisibility("AuditionApplicant_TransValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Snapshot Then
            If AuditionApplicant_TransValue = 0 Then
              Return False
            Else
              Return True
            End If
          End If
        Case Else
          Return False
      End Select
      ' This is reached only for SystemLogic outside Snapshot; every other branch has already
      ' returned.
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Gets the The Attribute:  property value from the record card's LKAuditionApplicantViewModel object.
  ''' </summary>
  ''' <value>
  ''' From the data for this record card, gets the associated Statement Value from the record
  ''' </value>
  <VSEditor("", "PaidValue")>
  Public ReadOnly Property AuditionApplicant_PaidValue As Decimal
    Get
      Return If(IsDesignMode, 1D, AuditionApplicant_AuditionApplicantLK?.PaidValue)
    End Get
  End Property
  ''' <summary>
  ''' Returns the Formatted display value for AuditionApplicant_PaidValue.
  ''' </summary>
  ''' <value>The returned value will be formatted based on the User Defined format, or by the Attribute formatting rules.</value>
  Public ReadOnly Property AuditionApplicant_PaidValue_Formatted() As String
    Get
      Dim strRV As String = ""
      If Not UserGetFormattedValue("AuditionApplicant_PaidValue", strRV) Then strRV = String.Format("{0:c}", AuditionApplicant_PaidValue)
      Return strRV
    End Get
  End Property
  ''' <summary>
  ''' Returns the display label for AuditionApplicant_PaidValue.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_PaidValue_Label() As String
    Get
      Dim strRV As String = ""
      ' The text key "PaidValue" is shared with InvoiceTransID_PaidValue_Label. User labels stay
      ' apart because they are looked up by the full field name.
      If Not UserGetLabelDsc("AuditionApplicant_PaidValue", strRV) Then strRV = GetTextString("PaidValue", "Paid Value")
      Return strRV
    End Get
  End Property

  ''' <summary>
  ''' Gets visibility for the AuditionApplicant_PaidValue based on the current ViewMode.
  ''' </summary>
  Public ReadOnly Property AuditionApplicant_PaidValue_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuditionApplicant_PaidValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Snapshot Then
            If AuditionApplicant_PaidValue = 0 Then
              Return False
            Else
              Return True
            End If
          End If
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Returns the associated LKLeaveReasonViewModel object looked up by the LeaveReason Guid field from this Record Card's ParentCollection.LeaveReasonLK collection
  ''' </summary>
  Public Shadows Property LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
    Get
      ' Without a leave reason ID there is no lookup, and every LeaveReason_ property returns
      ' Nothing or its type's default.
      If LeaveReason Is Nothing Then
        Return Nothing
      Else
        ' Only an exact LeaveReasonViewModel parent qualifies, since GetType Is does not match
        ' subclasses. In that case the parent's own lookup object is returned without comparing
        ' its ID to LeaveReason and without touching the cache.
        If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(LeaveReasonViewModel) Then
          Return CType(ParentCollection.ParentRecordCardViewModel, LeaveReasonViewModel).LKLeaveReasonViewModel
        ElseIf Not ParentCollection Is Nothing AndAlso ParentCollection.LeaveReasonLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso LeaveReasonLK Is Nothing Then
          Return Nothing
        Else
          ' The cached object is reused while its ID still equals LeaveReason; otherwise the
          ' list is scanned again. Whenever a ParentCollection exists, its list is used instead
          ' of this card's LeaveReasonLK.
          If m_LeaveReason_LeaveReasonLK Is Nothing OrElse m_LeaveReason_LeaveReasonLK.ID <> LeaveReason Then
            m_LeaveReason_LeaveReasonLK = Nothing
            If Not ParentCollection Is Nothing Then
              For Each conItem As LKLeaveReasonViewModel In ParentCollection.LeaveReasonLK
                If conItem.ID = LeaveReason Then
                  m_LeaveReason_LeaveReasonLK = conItem
                  Exit For
                End If
              Next
            Else
              For Each conItem As LKLeaveReasonViewModel In LeaveReasonLK
                If conItem.ID = LeaveReason Then
                  m_LeaveReason_LeaveReasonLK = conItem
                  Exit For
                End If
              Next
            End If
          End If
          Return (m_LeaveReason_LeaveReasonLK)
        End If
      End If
    End Get
    Set(ByVal value As LKLeaveReasonViewModel)
      ' The object is stored before the comparison, so the cache is replaced even when the ID is
      ' unchanged. Assigning Nothing only clears the cache; LeaveReason keeps its ID and nothing
      ' is flagged modified.
      m_LeaveReason_LeaveReasonLK = value
      ' The Is Nothing test makes a first assignment count as a change. The modified flag is
      ' raised only when the ID actually differs.
      If Not m_LeaveReason_LeaveReasonLK Is Nothing AndAlso (LeaveReason Is Nothing OrElse LeaveReason <> m_LeaveReason_LeaveReasonLK.ID) Then 'Value IS HAS CHANGED
        LeaveReason = m_LeaveReason_LeaveReasonLK.ID
        ' An attached card reports the change through its ParentCollection; a detached card
        ' flags itself.
        If Me.Attached Then
          ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property 'Property LeaveReason_LeaveReasonLK

  Public ReadOnly Property LeaveReason_DisplayName() As String
    Get
      If IsDesignMode Then
        ' The fixed placeholder is returned in design mode without touching the lookup.
        Return "(DisplayName)"
      Else
        If LeaveReason_LeaveReasonLK Is Nothing Then
          Return Nothing
        Else
          Return LeaveReason_LeaveReasonLK.DisplayName
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' Gets the LeaveReason: LeaveReasonDsc (Attribute: tblLeaveReason) associated with the LKLeaveReasonViewModel object.
  ''' </summary>
  ''' <value>Returns data from the LeaveReasonDsc property of the record card's LKLeaveReasonViewModel.  May be system generated, arrive from a data connection, a lookup, or set by a User Code</value>
  <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
  Public ReadOnly Property LeaveReason_LeaveReasonDsc As String
    Get
      If IsDesignMode Then
        Return "(LeaveReasonDsc Value)"
      Else
        If LeaveReason_LeaveReasonLK Is Nothing Then
          Return Nothing
        Else
          Return LeaveReason_LeaveReasonLK.LeaveReasonDsc
        End If
      End If
    End Get
  End Property 'Property LeaveReason_LeaveReasonDsc
  ''' <summary>
  ''' Returns the display label for LeaveReasonDsc.
  ''' </summary>
  Public ReadOnly Property LeaveReason_LeaveReasonDsc_Label() As String
    Get
      Dim strRV As String = ""
      ' The text key "LeaveReasonDsc" supplies the default caption "Leave Reason" only when no
      ' user label exists.
      If Not UserGetLabelDsc("LeaveReason_LeaveReasonDsc", strRV) Then strRV = GetTextString("LeaveReasonDsc", "Leave Reason")
      Return strRV
    End Get
  End Property

  ''' <summary>
  ''' Gets visibility for the LeaveReason_LeaveReasonDsc based on the current ViewMode.
  ''' </summary>
  Public ReadOnly Property LeaveReason_LeaveReasonDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Snapshot Then
            ' Nothing = "" is True in VB, so a missing leave reason also hides the description.
            If LeaveReason_LeaveReasonDsc = "" Then
              Return False
            Else
              Return True
            End If
          End If
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Gets the Archive (Attribute: tblLeaveReason) associated with the LKLeaveReasonViewModel object.
  ''' </summary>
  ''' <value>Returns data from the Archive property of the record card's LKLeaveReasonViewModel.  May be system generated, arrive from a data connection, a lookup, or set by a User Code</value>
  <VSEditor("tblLeaveReason", "Archive")>
  Public ReadOnly Property LeaveReason_Archive As Boolean
    Get
      ' No leave reason gives False. The Archive visibility rule has no empty check, so a False
      ' value is still shown.
      Return If(IsDesignMode, False, LeaveReason_LeaveReasonLK?.Archive)
    End Get
  End Property 'Property LeaveReason_Archive
  ''' <summary>
  ''' Returns the display label for Archive.
  ''' </summary>
  Public ReadOnly Property LeaveReason_Archive_Label() As String
    Get
      Dim strRV As String = ""
      If Not UserGetLabelDsc("LeaveReason_Archive", strRV) Then strRV = GetTextString("Archive", "Archive")
      Return strRV
    End Get
  End Property

  ''' <summary>
  ''' Gets visibility for the LeaveReason_Archive based on the current ViewMode.
  ''' </summary>
  Public ReadOnly Property LeaveReason_Archive_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("LeaveReason_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Snapshot Then
            Return True
          End If
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Returns the associated LKDLInvoiceViewModel object for the InvoiceTransID Guid field, loading it in the background when it is not yet loaded.
  ''' </summary>
  Public Shadows Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
    Get
      ' With no InvoiceTransID, no background load is started.
      If InvoiceTransID Is Nothing Then
        Return Nothing
      Else
        If m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID Then
          ' The load is started but not awaited, so this read returns the cached object as it
          ' stands: Nothing, or an invoice for an earlier ID, until the cache is updated. A new
          ' load starts on every read while the cache is empty or its ID differs. Every
          ' InvoiceTransID_ property reads through here, so each one can start a load.
          Task.Run(AddressOf GetInvoiceTransID_DLInvoiceLKAsync)
        End If
        Return (m_InvoiceTransID_DLInvoiceLK)
      End If
    End Get
    Set(ByVal value As LKDLInvoiceViewModel)
      m_InvoiceTransID_DLInvoiceLK = value
      ' The same rule as for LeaveReason applies: a first assignment or a different ID copies
      ' the ID and raises the modified flag, and assigning Nothing only clears the cache.
      If Not m_InvoiceTransID_DLInvoiceLK Is Nothing AndAlso (InvoiceTransID Is Nothing OrElse InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID) Then 'Value IS HAS CHANGED
        InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
        If Me.Attached Then
          ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property 'Property InvoiceTransID_DLInvoiceLK

  ''' <summary>
  ''' Loads the invoice lookup row for InvoiceTransID into the cache and tells the bindings.
  ''' </summary>
  Private Async Function GetInvoiceTransID_DLInvoiceLKAsync() As Task
    Dim ID As Guid? = InvoiceTransID
    If ID Is Nothing Then Exit Function
    Dim reply As ServerLKModelReplyContext(Of LKDLInvoiceModel) = Await New Tortenix.DataProxy.DLInvoiceProxy().DLInvoiceLookupItemAsync(ID.Value, False)
    If reply.Success Then
      m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = reply.Model}
      RaisePropertyChanged("InvoiceTransID_DLInvoiceLK")
      RaisePropertyChanged("InvoiceTransID_DisplayName")
    Else
      DisplayErrorMessage("Lookup DLInvoice", reply.ErrorContext, Nothing)
    End If
  End Function
  Public ReadOnly Property InvoiceTransID_DisplayName() As String
    Get
      If IsDesignMode Then
        Return "(DisplayName)"
      Else
        ' Reading the lookup here can start the background load, so the display name may be
        ' Nothing on first read.
        If InvoiceTransID_DLInvoiceLK Is Nothing Then
          Return Nothing
        Else
          Return InvoiceTransID_DLInvoiceLK.DisplayName
        End If
      End If
    End Get
  End Property
  ''' <summary>
  ''' Gets the InvoiceTransID: TransNo (Attribute: tblDLInvoice) associated with the LKDLInvoiceViewModel object.
  ''' </summary>
  ''' <value>Returns data from the TransNo property of the record card's LKDLInvoiceViewModel.  May be system generated, arrive from a data connection, a lookup, or set by a User Code</value>
  <VSEditor("tblDLInvoice", "TransNo")>
  Public ReadOnly Property InvoiceTransID_TransNo As Integer
    Get
      If IsDesignMode Then
        Return 1
      Else
        If InvoiceTransID_DLInvoiceLK Is Nothing Then
          ' Nothing converts to 0 for an Integer, so a missing invoice hides the number in
          ' Snapshot.
          Return Nothing
        Else
          Return InvoiceTransID_DLInvoiceLK.TransNo
        End If
      End If
    End Get
  End Property 'Property InvoiceTransID_TransNo
  ''' <summary>
  ''' Returns the display label for TransNo.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_TransNo_Label() As String
    Get
      Dim strRV As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_TransNo", strRV) Then strRV = GetTextString("TransNo", "Trans No")
      Return strRV
    End Get
  End Property

  ''' <summary>
  ''' Gets visibility for the InvoiceTransID_TransNo based on the current ViewMode.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_TransNo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Snapshot Then
            If InvoiceTransID_TransNo = 0 Then
              Return False
            Else
              Return True
            End If
          End If
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Gets the InvoiceTransID: TransDate (Attribute: tblDLInvoice) associated with the LKDLInvoiceViewModel object.
  ''' </summary>
  ''' <value>Returns data from the TransDate property of the record card's LKDLInvoiceViewModel.  May be system generated, arrive from a data connection, a lookup, or set by a User Code</value>
  <VSEditor("tblDLInvoice", "TransDate")>
  Public ReadOnly Property InvoiceTransID_TransDate As Date
    Get
      If IsDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        If InvoiceTransID_DLInvoiceLK Is Nothing Then
          ' Nothing converts to the Date default, #1/1/0001#, which the visibility rule tests
          ' for.
          Return Nothing
        Else
          Return InvoiceTransID_DLInvoiceLK.TransDate
        End If
      End If
    End Get
  End Property 'Property InvoiceTransID_TransDate
  ''' <summary>
  ''' Returns the Formatted display value for InvoiceTransID_TransDate.
  ''' </summary>
  ''' <value>The returned value will be formatted based on the User Defined format, or by the Attribute formatting rules.</value>
  Public ReadOnly Property InvoiceTransID_TransDate_Formatted() As String
    Get
      Dim strRV As String = ""
      ' The date uses the UI culture, while the {0:c} amounts use the thread's current culture
      ' because no provider is passed. With an English UI culture, 1 January 2000 shows as
      ' "01-Jan-00".
      If Not UserGetFormattedValue("InvoiceTransID_TransDate", strRV) Then strRV = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
      Return strRV
    End Get
  End Property
  ''' <summary>
  ''' Returns the display label for TransDate.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_TransDate_Label() As String
    Get
      Dim strRV As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_TransDate", strRV) Then strRV = GetTextString("TransDate", "Trans Date")
      Return strRV
    End Get
  End Property

  ''' <summary>
  ''' Gets visibility for the InvoiceTransID_TransDate based on the current ViewMode.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_TransDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Snapshot Then
            ' A missing or not yet loaded invoice reads as #1/1/0001#, so this test hides the
            ' date in Snapshot.
            If InvoiceTransID_TransDate = #1/1/0001# Then
              Return False
            Else
              Return True
            End If
          End If
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Gets the InvoiceTransID: Debtor (Attribute: tblDLInvoice) associated with the LKDLInvoiceViewModel object.
  ''' </summary>
  ''' <value>Returns data from the Debtor property of the record card's LKDLInvoiceViewModel.  May be system generated, arrive from a data connection, a lookup, or set by a User Code</value>
  <VSEditor("tblDLInvoice", "Debtor")>
  Public ReadOnly Property InvoiceTransID_Debtor As System.Guid
    Get
      ' The Debtor type is not nullable, so a missing invoice gives the default Guid rather than
      ' Nothing. Its visibility rule has no empty check and shows it in Snapshot regardless.
      Return If(IsDesignMode, System.Guid.Parse("00000000-0000-0000-0000-000000000000"), InvoiceTransID_DLInvoiceLK?.Debtor)
    End Get
  End Property 'Property InvoiceTransID_Debtor
  ''' <summary>
  ''' Returns the display label for Debtor.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_Debtor_Label() As String
    Get
      Dim strRV As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_Debtor", strRV) Then strRV = GetTextString("Debtor", "Debtor")
      Return strRV
    End Get
  End Property

  ''' <summary>
  ''' Gets visibility for the InvoiceTransID_Debtor based on the current ViewMode.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_Debtor_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Snapshot Then
            Return True
          End If
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Gets the The Attribute:  property value from the record card's LKDLInvoiceViewModel object.
  ''' </summary>
  ''' <value>
  ''' From the data for this record card, gets the associated Statement Value from the record
  ''' </value>
  <VSEditor("tblDLInvoice", "TransValue")>
  Public ReadOnly Property InvoiceTransID_TransValue As Decimal
    Get
      Return If(IsDesignMode, 1D, InvoiceTransID_DLInvoiceLK?.TransValue)
    End Get
  End Property
  ''' <summary>
  ''' Returns the Formatted display value for InvoiceTransID_TransValue.
  ''' </summary>
  ''' <value>
  ''' The returned value will be formatted based on the User Defined format, or by the Attribute formatting rules.
  ''' </value>
  Public ReadOnly Property InvoiceTransID_TransValue_Formatted() As String
    Get
      Dim strRV As String = ""
      ' Under SystemLogic in Snapshot this amount is hidden when zero, so a not yet loaded
      ' invoice shows nothing.
      If Not UserGetFormattedValue("InvoiceTransID_TransValue", strRV) Then strRV = String.Format("{0:c}", InvoiceTransID_TransValue)
      Return strRV
    End Get
  End Property
  ''' <summary>
  ''' Returns the display label for InvoiceTransID_TransValue.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_TransValue_Label() As String
    Get
      Dim strRV As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_TransValue", strRV) Then strRV = GetTextString("TransValue", "Trans Value")
      Return strRV
    End Get
  End Property

  ''' <summary>
  ''' Gets visibility for the InvoiceTransID_TransValue based on the current ViewMode.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_TransValue_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Snapshot Then
            If InvoiceTransID_TransValue = 0 Then
              Return False
            Else
              Return True
            End If
          End If
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Gets the The Attribute:  property value from the record card's LKDLInvoiceViewModel object.
  ''' </summary>
  ''' <value>From the data for this record card, gets the associated Statement Value from the record</value>
  <VSEditor("tblDLInvoice", "PaidValue")>
  Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
    Get
      Return If(IsDesignMode, 1D, InvoiceTransID_DLInvoiceLK?.PaidValue)
    End Get
  End Property
  ''' <summary>
  ''' Returns the Formatted display value for InvoiceTransID_PaidValue.
  ''' </summary>
  ''' <value>
  ''' The returned value will be formatted based on the User Defined format, or by the Attribute formatting rules.
  ''' </value>
  Public ReadOnly Property InvoiceTransID_PaidValue_Formatted() As String
    Get
      Dim strRV As String = ""
      If Not UserGetFormattedValue("InvoiceTransID_PaidValue", strRV) Then strRV = String.Format("{0:c}", InvoiceTransID_PaidValue)
      Return strRV
    End Get
  End Property
  ''' <summary>
  ''' Returns the display label for InvoiceTransID_PaidValue.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_PaidValue_Label() As String
    Get
      Dim strRV As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_PaidValue", strRV) Then strRV = GetTextString("PaidValue", "Paid Value")
      Return strRV
    End Get
  End Property

  ''' <summary>
  ''' Gets visibility for the InvoiceTransID_PaidValue based on the current ViewMode.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_PaidValue_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Snapshot Then
            If InvoiceTransID_PaidValue = 0 Then
              Return False
            Else
              Return True
            End If
          End If
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Gets the InvoiceTransID: Status (Attribute: tblDLInvoice) associated with the LKDLInvoiceViewModel object.
  ''' </summary>
  ''' <value>Returns data from the Status property of the record card's LKDLInvoiceViewModel.  May be system generated, arrive from a data connection, a lookup, or set by a User Code</value>
  <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
  Public ReadOnly Property InvoiceTransID_Status As String
    Get
      ' The design-time code "D" formats as "Disputed".
      If IsDesignMode Then
        Return "D"
      Else
        If InvoiceTransID_DLInvoiceLK Is Nothing Then
          Return Nothing
        Else
          Return InvoiceTransID_DLInvoiceLK.Status
        End If
      End If
    End Get
  End Property 'Property InvoiceTransID_Status
  ''' <summary>
  ''' Returns the Formatted display value for InvoiceTransID_Status.
  ''' </summary>
  ''' <value>The returned value will be formatted based on the User Defined format, or by the Attribute formatting rules.</value>
  Public ReadOnly Property InvoiceTransID_Status_Formatted() As String
    Get
      Dim strRV As String = ""
      If Not UserGetFormattedValue("InvoiceTransID_Status", strRV) Then
        If InvoiceTransID_Status Is Nothing Then
          strRV = ""
        Else
          ' D, N and R map to fixed English words, and no text key is looked up for them. Any
          ' other code gives "".
          Select Case InvoiceTransID_Status
            Case "D" : strRV = "Disputed"
            Case "N" : strRV = "Normal"
            Case "R" : strRV = "Review"
            Case Else : strRV = ""
          End Select
        End If
      End If
      Return strRV
    End Get
  End Property
  ''' <summary>
  ''' Returns the display label for Status.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_Status_Label() As String
    Get
      Dim strRV As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_Status", strRV) Then strRV = GetTextString("Status", "Status")
      Return strRV
    End Get
  End Property

  ''' <summary>
  ''' Gets visibility for the InvoiceTransID_Status based on the current ViewMode.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_Status_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Snapshot Then
            ' In VB a Nothing string equals "", so a missing invoice or an empty code both hide
            ' the field. The test is on the raw code, so a code other than D, N or R is still
            ' shown, with empty formatted text.
            If InvoiceTransID_Status = "" Then
              Return False
            Else
              Return True
            End If
          End If
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Gets the InvoiceTransID: OrderNo (Attribute: tblDLInvoice) associated with the LKDLInvoiceViewModel object.
  ''' </summary>
  ''' <value>Returns data from the OrderNo property of the record card's LKDLInvoiceViewModel.  May be system generated, arrive from a data connection, a lookup, or set by a User Code</value>
  <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
  Public ReadOnly Property InvoiceTransID_OrderNo As String
    Get
      If IsDesignMode Then
        Return "(OrderNo Value)"
      Else
        If InvoiceTransID_DLInvoiceLK Is Nothing Then
          Return Nothing
        Else
          Return InvoiceTransID_DLInvoiceLK.OrderNo
        End If
      End If
    End Get
  End Property 'Property InvoiceTransID_OrderNo
  ''' <summary>
  ''' Returns the display label for OrderNo.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_OrderNo_Label() As String
    Get
      Dim strRV As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_OrderNo", strRV) Then strRV = GetTextString("OrderNo", "Order No")
      Return strRV
    End Get
  End Property

  ''' <summary>
  ''' Gets visibility for the InvoiceTransID_OrderNo based on the current ViewMode.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_OrderNo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Snapshot Then
            If InvoiceTransID_OrderNo = "" Then
              Return False
            Else
              Return True
            End If
          End If
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Gets the InvoiceTransID: InvoiceHeading (Attribute: tblDLInvoice) associated with the LKDLInvoiceViewModel object.
  ''' </summary>
  ''' <value>Returns data from the InvoiceHeading property of the record card's LKDLInvoiceViewModel.  May be system generated, arrive from a data connection, a lookup, or set by a User Code</value>
  <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
  Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
    Get
      If IsDesignMode Then
        Return "(InvoiceHeading Value)"
      Else
        If InvoiceTransID_DLInvoiceLK Is Nothing Then
          Return Nothing
        Else
          Return InvoiceTransID_DLInvoiceLK.InvoiceHeading
        End If
      End If
    End Get
  End Property 'Property InvoiceTransID_InvoiceHeading
  ''' <summary>
  ''' Returns the display label for InvoiceHeading.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label() As String
    Get
      Dim strRV As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_InvoiceHeading", strRV) Then strRV = GetTextString("InvoiceHeading", "Invoice Heading")
      Return strRV
    End Get
  End Property

  ''' <summary>
  ''' Gets visibility for the InvoiceTransID_InvoiceHeading based on the current ViewMode.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Snapshot Then
            If InvoiceTransID_InvoiceHeading = "" Then
              Return False
            Else
              Return True
            End If
          End If
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Gets the InvoiceTransID: AcademicYear (Attribute: tblDLInvoice) associated with the LKDLInvoiceViewModel object.
  ''' </summary>
  ''' <value>Returns data from the AcademicYear property of the record card's LKDLInvoiceViewModel.  May be system generated, arrive from a data connection, a lookup, or set by a User Code</value>
  <VSEditor("tblDLInvoice", "AcademicYear")>
  Public ReadOnly Property InvoiceTransID_AcademicYear As System.Nullable(Of System.Guid)
    Get
      ' AcademicYear is nullable, so a missing invoice gives Nothing, which the visibility rule
      ' hides in Snapshot. The design-time value is not Nothing, so it stays visible there.
      Return If(IsDesignMode, System.Guid.Parse("00000000-0000-0000-0000-000000000000"), InvoiceTransID_DLInvoiceLK?.AcademicYear)
    End Get
  End Property 'Property InvoiceTransID_AcademicYear
  ''' <summary>
  ''' Returns the display label for AcademicYear.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_AcademicYear_Label() As String
    Get
      Dim strRV As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_AcademicYear", strRV) Then strRV = GetTextString("AcademicYear", "Academic Year")
      Return strRV
    End Get
  End Property

  ''' <summary>
  ''' Gets visibility for the InvoiceTransID_AcademicYear based on the current ViewMode.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_AcademicYear_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
        Case TortenixCoreEnums.CheckVisibilityEnum.Never
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Always
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.SystemLogic
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Snapshot Then
            If InvoiceTransID_AcademicYear Is Nothing Then
              Return False
            Else
              Return True
            End If
          End If
        Case Else
          Return False
      End Select
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Gets the InvoiceTransID: InvoiceType (Attribute: tblDLInvoice) associated with the LKDLInvoiceViewModel object.
  ''' </summary>
  ''' <value>Returns data from the InvoiceType property of the record card's LKDLInvoiceViewModel.  May be system generated, arrive from a data connection, a lookup, or set by a User Code</value>
  <VSEditor("tblDLInvoice", "InvoiceType")>
  Public ReadOnly Property InvoiceTransID_InvoiceType As System.Nullable(Of Byte)
    Get
      ' This property is nullable, so a missing invoice gives Nothing rather than 0. It has no
      ' label, format or visibility companion.
      Return If(IsDesignMode, CByte(1), InvoiceTransID_DLInvoiceLK?.InvoiceType)
    End Get
  End Property 'Property InvoiceTransID_InvoiceType
End Class
