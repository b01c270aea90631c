' Exposes read-only display properties for a card transaction, a card schedule and an invoice,
' each taken from a lookup view model hung off this application view model. The schedule and
' invoice lookups are lazy caches. Reading one starts a background proxy call keyed by
' CardSchedule or InvoiceTransID and returns whatever is cached at that moment. Setting one writes
' its ID back into that key and flags the change. Each field property returns a placeholder in
' design mode, a default when its lookup is absent, and otherwise the lookup's value. The _Label,
' _Formatted and _Visible companions first ask the user hooks, then fall back to text lookup,
' standard formatting or a test for a non-default value.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.DataProxy
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports System.ComponentModel
Imports System.Threading
Imports Zendevio.Core.ViewModels
Imports System.Data.SqlClient

Partial Public Class ApplicationViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Fields"

#End Region

#Region "Interface Properties"

#End Region

#Region "SQL Properties"


#Region "CardTransaction"


#Region "CardTransaction_TransType"

    ''' <summary>
    ''' Returns a fixed placeholder in design mode instead of reading the card-transaction lookup.
    ''' At run time it returns the lookup's TransType, or 0 when no lookup is loaded.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransType")>
    Public ReadOnly Property CardTransaction_TransType() As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' A missing lookup yields 0, which the AsDefined visibility test below reads as
                ' "no value", so the field stays hidden until the lookup is available.
                If CardTransaction_CardTransactionLK Is Nothing Then
                    Return 0
                Else
                    Return CardTransaction_CardTransactionLK.TransType
                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' The user hook gets first say. When it returns True, retval is returned as it stands after
    ''' the call. When it returns False, the text lookup is asked for key TransType with the English
    ''' default, so a hook answer always wins over the text table.
    ''' </summary>
    Public ReadOnly Property CardTransaction_TransType_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardTransaction_TransType", retval) Then
                retval = EnsembleViewModel.GetTextString("TransType", "Trans Type")
            End If
            Return retval
        End Get
    End Property


    ''' <summary>
    ''' DontDisplay and Display from the hook force the answer. AsDefined shows the field in Design
    ''' view mode and otherwise only when it holds a non-default value.
    ''' </summary>
    Public ReadOnly Property CardTransaction_TransType_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("CardTransaction_TransType")

                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then
                        ' Comparing an Integer with Nothing compares it with 0. So a TransType of
                        ' 0, or the 0 returned for a missing lookup, hides the field, while a
                        ' TransType of 3 shows it.
                        Return (Not (CardTransaction_TransType = Nothing))
                    Else
                        Return True
                    End If
                ' Any hook result other than the three handled values hides the field.
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region


#Region "CardTransaction_TransNo"

    ''' <summary>
    ''' Follows the TransType pattern: 1 in design mode, 0 without a lookup, otherwise the lookup's
    ''' TransNo.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransNo")>
    Public ReadOnly Property CardTransaction_TransNo() As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If CardTransaction_CardTransactionLK Is Nothing Then
                    Return 0
                Else
                    Return CardTransaction_CardTransactionLK.TransNo
                End If
            End If
        End Get
    End Property


    Public ReadOnly Property CardTransaction_TransNo_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardTransaction_TransNo", retval) Then
                retval = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            End If
            Return retval
        End Get
    End Property


    Public ReadOnly Property CardTransaction_TransNo_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("CardTransaction_TransNo")

                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then
                        ' A transaction number of 0 counts as absent and hides the field; number 1
                        ' or higher shows it.
                        Return (Not (CardTransaction_TransNo = Nothing))
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region


#Region "CardTransaction_ParentCardTransaction"

    ''' <summary>
    ''' Nullable, so a transaction with no parent can be told apart from one that has a parent. A
    ''' missing lookup returns Nothing rather than a default Guid.
    ''' </summary>
    <VSEditor("tblCardTransaction", "ParentCardTransaction")>
    Public ReadOnly Property CardTransaction_ParentCardTransaction() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If CardTransaction_CardTransactionLK Is Nothing Then
                    Return Nothing
                Else
                    Return CardTransaction_CardTransactionLK.ParentCardTransaction
                End If
            End If
        End Get
    End Property


    Public ReadOnly Property CardTransaction_ParentCardTransaction_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardTransaction_ParentCardTransaction", retval) Then
                retval = EnsembleViewModel.GetTextString("ParentCardTransaction", "Parent Card Transaction")
            End If
            Return retval
        End Get
    End Property


    Public ReadOnly Property CardTransaction_ParentCardTransaction_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("CardTransaction_ParentCardTransaction")

                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then
                        ' Uses Is Nothing because = Nothing on a Guid? yields Nothing, which never
                        ' makes Not(...) True. Here the field hides only when there is no parent
                        ' reference or no lookup.
                        Return (Not (CardTransaction_ParentCardTransaction Is Nothing))
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region


#Region "CardTransaction_RefundedValue"

    ''' <summary>
    ''' Decimal amount from the lookup: 1.0 in design mode, 0.0 when the lookup is absent.
    ''' </summary>
    <VSEditor("tblCardTransaction", "RefundedValue")>
    Public ReadOnly Property CardTransaction_RefundedValue() As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1.0
            Else
                If CardTransaction_CardTransactionLK Is Nothing Then
                    Return 0.0
                Else
                    Return CardTransaction_CardTransactionLK.RefundedValue
                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' The formatting hook is asked first. Otherwise the {0:c} currency format of the current
    ''' culture applies, so 12.5 shows as $12.50 under an en-US culture and a missing lookup shows
    ''' that culture's zero amount.
    ''' </summary>
    Public ReadOnly Property CardTransaction_RefundedValue_Formatted As String
        Get
            Dim retval As String = ""
            If Not UserGetFormattedValue("CardTransaction_RefundedValue", retval) Then
                retval = String.Format("{0:c}", CardTransaction_RefundedValue)
            End If

            Return retval
        End Get
    End Property

    Public ReadOnly Property CardTransaction_RefundedValue_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardTransaction_RefundedValue", retval) Then
                retval = EnsembleViewModel.GetTextString("RefundedValue", "Refunded Value")
            End If
            Return retval
        End Get
    End Property


    Public ReadOnly Property CardTransaction_RefundedValue_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("CardTransaction_RefundedValue")

                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then
                        ' Comparing a Decimal with Nothing compares it with 0. So a transaction
                        ' with nothing refunded hides the field even when its lookup is loaded,
                        ' while 4.75 shows it.
                        Return (Not (CardTransaction_RefundedValue = Nothing))
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region


#End Region


#Region "CardSchedule_CardScheduleLK"

    ''' <summary>
    ''' Lazy cache for the schedule lookup, keyed by CardSchedule. The getter never waits for the
    ''' fetch. It returns the cache as it is now, which may be Nothing or a lookup for an earlier
    ''' key until the background reply arrives.
    ''' </summary>
    Public Property CardSchedule_CardScheduleLK() As LKCardScheduleViewModel
        Get

            ' A fetch starts only when a key is set and the cache is empty or holds another ID.
            ' CardSchedule is known to be non-null here, so the ID comparison gives a definite
            ' result. Every read made while the cache does not match repeats this check and starts
            ' another request.
            If CardSchedule IsNot Nothing AndAlso (m_CardSchedule_CardScheduleLK Is Nothing OrElse m_CardSchedule_CardScheduleLK.ID <> CardSchedule) Then
                ' The schedule is fetched in the background and fills the cache when it arrives.
                Task.Run(Async Function()
                             ' CardSchedule is read inside the task when it runs, not when the
                             ' getter was called. A key changed in between is the one fetched.
                             Dim reply = Await New Tortenix.DataProxy.CardScheduleProxy().CardScheduleLookupItemAsync(CardSchedule.Value, False)
                             ' Only a successful reply replaces the cache. A failed reply leaves
                             ' it untouched, so the next read that still sees a mismatch issues
                             ' the request again.
                             If reply.Success Then m_CardSchedule_CardScheduleLK = New LKCardScheduleViewModel With {.LKCardScheduleModel = reply.Model}
                         End Function)
            End If

            ' Callers such as CardSchedule_DisplayName and the CardSchedule_* fields get Nothing
            ' on the first read for a new key and the loaded lookup on a later read.
            Return m_CardSchedule_CardScheduleLK
        End Get

        Set(ByVal value As LKCardScheduleViewModel)

            ' Setting stores the given lookup directly and starts no fetch. Assigning Nothing
            ' empties the cache but leaves CardSchedule unchanged, so the next read fetches again
            ' for that key.
            m_CardSchedule_CardScheduleLK = value

            ' The HasValue test is needed because comparing a Nothing CardSchedule with an ID
            ' yields Nothing, which If treats as False. Without it, choosing a schedule for a
            ' record that had none would not copy the ID back.
            If m_CardSchedule_CardScheduleLK IsNot Nothing AndAlso (CardSchedule <> m_CardSchedule_CardScheduleLK.ID OrElse Not CardSchedule.HasValue) Then
                CardSchedule = m_CardSchedule_CardScheduleLK.ID
                ' The change is flagged on the parent collection when this item is attached to
                ' one, otherwise on the item itself. Assigning a lookup whose ID already equals
                ' CardSchedule flags nothing.
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If

        End Set
    End Property


    ''' <summary>
    ''' Reads through the lookup property, so asking for the name can start the background fetch.
    ''' The name stays Nothing until the lookup has arrived.
    ''' </summary>
    Public ReadOnly Property CardSchedule_DisplayName() As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If

            If CardSchedule_CardScheduleLK Is Nothing Then
                Return Nothing
            Else
                Return CardSchedule_CardScheduleLK.DisplayName
            End If

        End Get
    End Property

#Region "CardSchedule_InvoiceTransID"

    ''' <summary>
    ''' Every CardSchedule_* field reads through CardSchedule_CardScheduleLK rather than its backing
    ''' field, so any of these reads can trigger the fetch. Because the return type is a
    ''' non-nullable Guid, Return Nothing gives the Guid default value, not a null.
    ''' </summary>
    <VSEditor("tblCardSchedule", "InvoiceTransID")>
    Public ReadOnly Property CardSchedule_InvoiceTransID() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If CardSchedule_CardScheduleLK Is Nothing Then
                    Return Nothing
                Else
                    Return CardSchedule_CardScheduleLK.InvoiceTransID
                End If
            End If
        End Get
    End Property


    Public ReadOnly Property CardSchedule_InvoiceTransID_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardSchedule_InvoiceTransID", retval) Then
                retval = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return retval
        End Get
    End Property


    Public ReadOnly Property CardSchedule_InvoiceTransID_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("CardSchedule_InvoiceTransID")

                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then
                        ' Compares with that same Guid default. So a missing lookup, and a
                        ' schedule whose InvoiceTransID is the default, both hide the field.
                        Return Not CardSchedule_InvoiceTransID = Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region


#Region "CardSchedule_TotalDue"

    ''' <summary>
    ''' Returns 1.0 in design mode, the lookup's TotalDue once loaded, and 0.0 before that.
    ''' </summary>
    <VSEditor("tblCardSchedule", "TotalDue")>
    Public ReadOnly Property CardSchedule_TotalDue() As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1.0
            Else
                If CardSchedule_CardScheduleLK Is Nothing Then
                    Return 0.0
                Else
                    Return CardSchedule_CardScheduleLK.TotalDue
                End If
            End If
        End Get
    End Property


    Public ReadOnly Property CardSchedule_TotalDue_Formatted As String
        Get
            Dim retval As String = ""
            If Not UserGetFormattedValue("CardSchedule_TotalDue", retval) Then
                ' Uses the same currency fallback as RefundedValue. While the schedule lookup is
                ' still loading, the total shows as the culture's zero amount rather than blank
                ' text.
                retval = String.Format("{0:c}", CardSchedule_TotalDue)
            End If

            Return retval
        End Get
    End Property

    Public ReadOnly Property CardSchedule_TotalDue_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardSchedule_TotalDue", retval) Then
                retval = EnsembleViewModel.GetTextString("TotalDue", "Total Due")
            End If
            Return retval
        End Get
    End Property


    Public ReadOnly Property CardSchedule_TotalDue_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("CardSchedule_TotalDue")

                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then
                        ' A total due of 0 is treated as no value and hides the field, exactly as
                        ' a missing lookup does.
                        Return (Not (CardSchedule_TotalDue = Nothing))
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region


#Region "CardSchedule_DueBy"

    ''' <summary>
    ''' Because the return type is Date, Return Nothing for a missing lookup gives Date's default,
    ''' the minimum date, which the visibility test then treats as absent.
    ''' </summary>
    <VSEditor("tblCardSchedule", "DueBy")>
    Public ReadOnly Property CardSchedule_DueBy() As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If CardSchedule_CardScheduleLK Is Nothing Then
                    Return Nothing
                Else
                    Return CardSchedule_CardScheduleLK.DueBy
                End If
            End If
        End Get
    End Property


    Public ReadOnly Property CardSchedule_DueBy_Formatted As String
        Get
            Dim retval As String = ""
            If Not UserGetFormattedValue("CardSchedule_DueBy", retval) Then
                ' Formats with the current UI culture rather than the thread's formatting culture:
                ' a two-digit day, the abbreviated month name and a two-digit year. The month name
                ' therefore follows the UI language, and a missing lookup prints the minimum date
                ' in this pattern.
                retval = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardSchedule_DueBy)
            End If

            Return retval
        End Get
    End Property

    Public ReadOnly Property CardSchedule_DueBy_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardSchedule_DueBy", retval) Then
                retval = EnsembleViewModel.GetTextString("DueBy", "Due By")
            End If
            Return retval
        End Get
    End Property


    Public ReadOnly Property CardSchedule_DueBy_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("CardSchedule_DueBy")

                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then
                        ' Comparing a Date with Nothing compares it with the default date, so the
                        ' due date shows only once the lookup supplies a non-default value.
                        Return (Not (CardSchedule_DueBy = Nothing))
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region


#Region "CardSchedule_Notes"

    ''' <summary>
    ''' MaxLength on the attribute is editor metadata. This read-only getter passes the lookup's
    ''' Notes through unchanged.
    ''' </summary>
    <VSEditor("tblCardSchedule", "Notes", MaxLength:=255)>
    Public ReadOnly Property CardSchedule_Notes() As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "(Notes Value)"
            End If

            If CardSchedule_CardScheduleLK Is Nothing Then
                Return Nothing
            Else
                Return CardSchedule_CardScheduleLK.Notes
            End If

        End Get
    End Property


    Public ReadOnly Property CardSchedule_Notes_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardSchedule_Notes", retval) Then
                retval = EnsembleViewModel.GetTextString("Notes", "Notes")
            End If
            Return retval
        End Get
    End Property


    Public ReadOnly Property CardSchedule_Notes_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("CardSchedule_Notes")

                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then
                        ' VB string <> treats Nothing like an empty string, so a missing lookup
                        ' and blank notes both hide the field without a separate null check.
                        Return (CardSchedule_Notes <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region


#Region "CardSchedule_Debtor"

    ''' <summary>
    ''' Returns the lookup's Debtor, or the Guid default for Nothing when no lookup is loaded.
    ''' </summary>
    <VSEditor("tblCardSchedule", "Debtor")>
    Public ReadOnly Property CardSchedule_Debtor() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If CardSchedule_CardScheduleLK Is Nothing Then
                    Return Nothing
                Else
                    Return CardSchedule_CardScheduleLK.Debtor
                End If
            End If
        End Get
    End Property


    Public ReadOnly Property CardSchedule_Debtor_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardSchedule_Debtor", retval) Then
                retval = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return retval
        End Get
    End Property


    Public ReadOnly Property CardSchedule_Debtor_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("CardSchedule_Debtor")

                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then
                        ' Uses the same Guid-default test as InvoiceTransID, so the default
                        ' returned for a missing lookup hides the debtor.
                        Return Not CardSchedule_Debtor = Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region


#Region "CardSchedule_Status"

    ''' <summary>
    ''' The status is a one-character code, with the placeholder A in design mode.
    ''' </summary>
    <VSEditor("tblCardSchedule", "Status", MaxLength:=1)>
    Public ReadOnly Property CardSchedule_Status() As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "A"
            End If

            If CardSchedule_CardScheduleLK Is Nothing Then
                Return Nothing
            Else
                Return CardSchedule_CardScheduleLK.Status
            End If

        End Get
    End Property


    Public ReadOnly Property CardSchedule_Status_Formatted As String
        Get
            Dim retval As String = ""
            If Not UserGetFormattedValue("CardSchedule_Status", retval) Then
                ' A Nothing status, including the one returned for a missing lookup, formats as
                ' empty text before the code mapping is tried.
                If CardSchedule_Status Is Nothing Then
                    retval = ""
                Else
                    ' When no formatting hook answers, the code is mapped to words: for example, H
                    ' becomes Hold and P becomes Processing. Any code outside A, C, E, H and P
                    ' gives empty text.
                    Select Case CardSchedule_Status
                        Case "A"
                            retval = "Active"

                        Case "C"
                            retval = "Cancelled"

                        Case "E"
                            retval = "End of SChedule"

                        Case "H"
                            retval = "Hold"

                        Case "P"
                            retval = "Processing"

                        Case Else
                            retval = ""
                    End Select
                End If
            End If
            Return retval
        End Get
    End Property

    Public ReadOnly Property CardSchedule_Status_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardSchedule_Status", retval) Then
                retval = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return retval
        End Get
    End Property


    Public ReadOnly Property CardSchedule_Status_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("CardSchedule_Status")

                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then
                        ' Visibility tests the raw code, not the formatted text. An unlisted code
                        ' such as X therefore keeps the field visible even though its formatted
                        ' text is empty.
                        Return (CardSchedule_Status <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region


#Region "CardSchedule_CustomerRef"

    ''' <summary>
    ''' Passes through the lookup's CustomerRef; the MaxLength of 50 is only declared on the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblCardSchedule", "CustomerRef", MaxLength:=50)>
    Public ReadOnly Property CardSchedule_CustomerRef() As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "(CustomerRef Value)"
            End If

            If CardSchedule_CardScheduleLK Is Nothing Then
                Return Nothing
            Else
                Return CardSchedule_CardScheduleLK.CustomerRef
            End If

        End Get
    End Property


    Public ReadOnly Property CardSchedule_CustomerRef_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardSchedule_CustomerRef", retval) Then
                retval = EnsembleViewModel.GetTextString("CustomerRef", "Customer Ref")
            End If
            Return retval
        End Get
    End Property


    Public ReadOnly Property CardSchedule_CustomerRef_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("CardSchedule_CustomerRef")

                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then
                        ' Hidden for both a missing lookup and an empty reference, by the same
                        ' Nothing-equals-empty string rule.
                        Return (CardSchedule_CustomerRef <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region


#Region "CardSchedule_CardTransRef"

    ''' <summary>
    ''' Returns the lookup's CardTransRef, or Nothing while the schedule lookup is absent.
    ''' </summary>
    <VSEditor("tblCardSchedule", "CardTransRef", MaxLength:=100)>
    Public ReadOnly Property CardSchedule_CardTransRef() As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "(CardTransRef Value)"
            End If

            If CardSchedule_CardScheduleLK Is Nothing Then
                Return Nothing
            Else
                Return CardSchedule_CardScheduleLK.CardTransRef
            End If

        End Get
    End Property


    Public ReadOnly Property CardSchedule_CardTransRef_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardSchedule_CardTransRef", retval) Then
                retval = EnsembleViewModel.GetTextString("CardTransRef", "Card Trans Ref")
            End If
            Return retval
        End Get
    End Property


    Public ReadOnly Property CardSchedule_CardTransRef_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("CardSchedule_CardTransRef")

                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then
                        Return (CardSchedule_CardTransRef <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region


#Region "CardSchedule_Last4Digits"

    ''' <summary>
    ''' Returns the lookup's Last4Digits text as stored, with no masking or padding applied here.
    ''' </summary>
    <VSEditor("tblCardSchedule", "Last4Digits", MaxLength:=4)>
    Public ReadOnly Property CardSchedule_Last4Digits() As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "(Last4Digits Value)"
            End If

            If CardSchedule_CardScheduleLK Is Nothing Then
                Return Nothing
            Else
                Return CardSchedule_CardScheduleLK.Last4Digits
            End If

        End Get
    End Property


    Public ReadOnly Property CardSchedule_Last4Digits_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardSchedule_Last4Digits", retval) Then
                retval = EnsembleViewModel.GetTextString("Last4Digits", "Last 4Digits")
            End If
            Return retval
        End Get
    End Property


    Public ReadOnly Property CardSchedule_Last4Digits_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("CardSchedule_Last4Digits")

                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then
                        ' A missing lookup or empty digit text hides the field; any non-empty
                        ' text, whatever its length, shows it.
                        Return (CardSchedule_Last4Digits <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region


#Region "CardSchedule_CardType"

    ''' <summary>
    ''' Returns the lookup's CardType text as stored, or Nothing while the lookup is absent.
    ''' </summary>
    <VSEditor("tblCardSchedule", "CardType", MaxLength:=50)>
    Public ReadOnly Property CardSchedule_CardType() As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "(CardType Value)"
            End If

            If CardSchedule_CardScheduleLK Is Nothing Then
                Return Nothing
            Else
                Return CardSchedule_CardScheduleLK.CardType
            End If

        End Get
    End Property


    Public ReadOnly Property CardSchedule_CardType_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardSchedule_CardType", retval) Then
                retval = EnsembleViewModel.GetTextString("CardType", "Card Type")
            End If
            Return retval
        End Get
    End Property


    Public ReadOnly Property CardSchedule_CardType_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("CardSchedule_CardType")

                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then
                        Return (CardSchedule_CardType <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region


#Region "CardSchedule_Expires"

    ''' <summary>
    ''' Expires is kept as text of at most 5 declared characters and returned as is, with no date
    ''' parsing or formatting, unlike DueBy.
    ''' </summary>
    <VSEditor("tblCardSchedule", "Expires", MaxLength:=5)>
    Public ReadOnly Property CardSchedule_Expires() As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "(Expires Value)"
            End If

            If CardSchedule_CardScheduleLK Is Nothing Then
                Return Nothing
            Else
                Return CardSchedule_CardScheduleLK.Expires
            End If

        End Get
    End Property


    Public ReadOnly Property CardSchedule_Expires_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("CardSchedule_Expires", retval) Then
                retval = EnsembleViewModel.GetTextString("Expires", "Expires")
            End If
            Return retval
        End Get
    End Property


    Public ReadOnly Property CardSchedule_Expires_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("CardSchedule_Expires")

                Case TortenixCoreEnums.CheckVisibilityEnum.DontDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Display
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AsDefined
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Design Then
                        ' Visibility depends only on the text being non-empty, not on whether it
                        ' forms a valid expiry.
                        Return (CardSchedule_Expires <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property


#End Region


#End Region


#Region "InvoiceTransID_DLInvoiceLK"

    ''' <summary>
    ''' Works like CardSchedule_CardScheduleLK, but is keyed by InvoiceTransID and fetched through
    ''' DLInvoiceProxy. A successful reply wraps the model in a new LKDLInvoiceViewModel, which
    ''' becomes the cache; a failed reply leaves the cache as it was.
    ''' </summary>
    Public Property InvoiceTransID_DLInvoiceLK() As LKDLInvoiceViewModel
        Get

            ' InvoiceTransID is confirmed non-null before its ID is compared, so the test is
            ' definite. Each read during a mismatch starts another request.
            If InvoiceTransID IsNot Nothing AndAlso (m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID) Then
                Task.Run(Async Function()
                             Dim reply = Await New Tortenix.DataProxy.DLInvoiceProxy().DLInvoiceLookupItemAsync(InvoiceTransID.Value, False)
                             If reply.Success Then m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = reply.Model}
                         End Function)
            End If

            Return m_InvoiceTransID_DLInvoiceLK
        End Get

        Set(ByVal value As LKDLInvoiceViewModel)

            ' Assigning Nothing clears the cached invoice but leaves InvoiceTransID alone, so a
            ' later read fetches the invoice again.
            m_InvoiceTransID_DLInvoiceLK = value

            ' The HasValue test is needed for the same reason as in the schedule setter: a Nothing
            ' key compared with an ID yields Nothing, which If treats as False.
            If m_InvoiceTransID_DLInvoiceLK IsNot Nothing AndAlso (InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID OrElse Not InvoiceTransID.HasValue) Then
                InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
                ' The modification flag goes to the parent collection when attached, else to this
                ' item, matching the schedule setter.
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If

        End Set
    End Property


    ''' <summary>
    ''' Reads through the invoice lookup property, so it can start the invoice fetch and returns
    ''' Nothing until the reply arrives.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_DisplayName() As String
        Get

            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If

            If InvoiceTransID_DLInvoiceLK Is Nothing Then
                Return Nothing
            Else
                Return InvoiceTransID_DLInvoiceLK.DisplayName
            End If

        End Get
    End Property


#Region "InvoiceTransID_TransNo"

    ''' <summary>
    ''' Reads the invoice's TransNo through the lookup property, so it can trigger the invoice
    ''' fetch, and returns 0 while the lookup is absent. Unlike the transaction fields, it has a
    ''' label companion only.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo() As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If InvoiceTransID_DLInvoiceLK Is Nothing Then
                    Return 0
                Else
                    Return InvoiceTransID_DLInvoiceLK.TransNo
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fallback key TransNo is the same one CardTransaction_TransNo_Label uses. Both show the
    ''' same default text unless the user hook, asked under each property's own name, supplies a
    ''' label.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransNo", retval) Then
                retval = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            End If
            Return retval
        End Get
    End Property


#End Region


#End Region


#End Region


#Region "User Defined Properties"

#End Region

End Class
