' Extends the event delegate's pupil-activity view model with read-only views of three related
' records. A bursary and a VAT code are matched in in-memory look-up lists, and a deposit invoice
' is loaded in the background by its ID. Each look-up property keeps the matched row in a private
' field and reuses it while its ID still equals the foreign key. Assigning a row writes its ID
' back into the key and flags the record or its parent collection as modified. The flattened
' fields read through these look-up properties, return placeholders in design mode and language
' defaults when nothing is resolved. Each field has companion Label and Visible properties that
' ask user hooks first and otherwise fall back to text look-ups and to hiding empty values outside
' Edit mode.
Imports System
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Linq.Expressions
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel


#Region " Properties "

#End Region

#Region "Look-Up Lists"

    ' Attached Look-ups


    '== LK BursaryViewModel Look-up - ParentCollection.BursaryLK

    Public Property Bursary2_BursaryLK As LKBursaryViewModel
        Get
            ' Bursary2 is checked for a value first, so a null key skips every other branch and
            ' returns Nothing without touching the cache or either look-up list.
            If Bursary2.HasValue Then
                ' When the owning collection belongs to a bursary record card, that card's own
                ' look-up view model is returned directly, bypassing the cache and the ID match;
                ' the type test is exact, so a subclass of BursaryViewModel does not take this
                ' branch.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing _
                        AndAlso ParentCollection.ParentRecordCardViewModel.GetType = GetType(BursaryViewModel) Then
                    ' Use the Local Parent Lookup
                    Return CType(ParentCollection.ParentRecordCardViewModel, BursaryViewModel).LKBursaryViewModel

                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                    ' When Collection is attached look-up ViewModel is not loaded
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
                    ' When Collection is attached look-up ViewModel is not loaded
                    Return Nothing
                Else
                    ' The cached row is reused only while its ID still equals Bursary2: with
                    ' Bursary2 = 7 and a cached row of ID 5, the cache is cleared, the list is
                    ' scanned and the row with ID 7 is stored, and later reads return it without
                    ' scanning until Bursary2 changes again.
                    If m_Bursary2_BursaryLK Is Nothing OrElse m_Bursary2_BursaryLK.ID <> Bursary2 Then
                        ' Clearing before the search makes an ID that is absent from the list
                        ' yield Nothing rather than the previously matched row.
                        m_Bursary2_BursaryLK = Nothing

                        ' Check if Parent Collection is Attached
                        If ParentCollection IsNot Nothing Then
                            ' Lookup Record from ParentCollection
                            For Each LKRow In ParentCollection.BursaryLK
                                ' Linear scan of the parent collection's shared list; the first
                                ' row with a matching ID wins, so duplicate IDs resolve to the
                                ' earliest one.
                                If LKRow.ID = Bursary2 Then
                                    m_Bursary2_BursaryLK = LKRow
                                    Exit For
                                End If
                            Next
                        Else
                            ' Lookup record from Local Collection
                            For Each LKRow In BursaryLK
                                ' Same first-match scan, over this record's own list, used only
                                ' when the record has no parent collection.
                                If LKRow.ID = Bursary2 Then
                                    m_Bursary2_BursaryLK = LKRow
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    ' Holds either the matched row or Nothing when no row carries this ID.
                    Return m_Bursary2_BursaryLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKBursaryViewModel)
            ' The cache is overwritten before any check, so assigning Nothing clears it but leaves
            ' Bursary2 and Modified untouched, and the next read searches the list again.
            m_Bursary2_BursaryLK = value
            ' The key is copied only from a non-null row whose ID differs from Bursary2 or when
            ' Bursary2 is still empty, so assigning the row that is already selected does not
            ' raise Modified.
            If m_Bursary2_BursaryLK IsNot Nothing AndAlso
                (Bursary2 <> m_Bursary2_BursaryLK.ID OrElse Bursary2 Is Nothing) Then
                Bursary2 = m_Bursary2_BursaryLK.ID
                ' An attached record reports its change through ParentCollection.Modified; a
                ' standalone record sets its own flag instead.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    ' Set Modified on Parent 
                    Modified = True
                End If
            Else
                ' Do not change Modified
            End If
        End Set
    End Property
    ''' <summary>
    ''' Re-resolves Bursary2_BursaryLK on each read, so the text follows the current key; design
    ''' mode gets a fixed placeholder, so the designer needs no loaded lists.
    ''' </summary>
    Public ReadOnly Property Bursary2_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            If Bursary2_BursaryLK Is Nothing Then
                Return Nothing
            Else
                Return Bursary2_BursaryLK.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            ' Nothing is returned both for an empty key and for a key that matches no row in the
            ' list.
            If Bootstrapper.isDesignMode Then Return "(BursaryDsc Value)"
            If Bursary2_BursaryLK Is Nothing Then
                Return Nothing
            Else
                Return Bursary2_BursaryLK.BursaryDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' UserGetLabelDsc is consulted first with the qualified field name and may fill LabelOut; only
    ''' when it returns False is the caption taken from EnsembleViewModel.GetTextString, called with
    ''' the column key and a readable caption. Every _Label property below follows this pattern.
    ''' </summary>
    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim LabelOut As String = ""
            If Not UserGetLabelDsc("Bursary2_BursaryDsc", LabelOut) Then
                LabelOut = EnsembleViewModel.GetTextString("BursaryDsc", "Bursary")
            End If
            Return LabelOut
        End Get
    End Property
    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            ' The user hook can force hide or show. With CheckMetaData, every field is shown in
            ' Edit mode; outside it, a field shows only when it has a value. In VB a Nothing
            ' string equals "", so an unresolved bursary also hides its description in view mode.
            Select Case UserCodeCheckVisibility("Bursary2_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideElement
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowElement
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMetaData
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.Bursary2_BursaryDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only for a hook result outside the three handled values, which hides the
            ' element.
            Return False
        End Get
    End Property
    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary2_Archive As Boolean
        Get
            ' Design mode and an unresolved look-up both read as not archived.
            If Bootstrapper.isDesignMode Then Return False
            If Bursary2_BursaryLK Is Nothing Then
                Return False
            Else
                Return Bursary2_BursaryLK.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim LabelOut As String = ""
            If Not UserGetLabelDsc("Bursary2_Archive", LabelOut) Then
                LabelOut = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return LabelOut
        End Get
    End Property
    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideElement
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowElement
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMetaData
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    '== LK VATCodeViewModel Look-up - ParentCollection.VATCodeLK

    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            ' Resolution starts directly at the parent-record-card test, with no HasValue guard on
            ' VATCode. The type test is an exact match against VATCodeViewModel, and on a match
            ' that card's own look-up is returned.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing _
                    AndAlso ParentCollection.ParentRecordCardViewModel.GetType = GetType(VATCodeViewModel) Then
                ' Use the Local Parent Lookup
                Return CType(ParentCollection.ParentRecordCardViewModel, VATCodeViewModel).LKVATCodeViewModel

            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.VATCodeLK Is Nothing Then
                ' When Collection is attached look-up ViewModel is not loaded
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso VATCodeLK Is Nothing Then
                ' When Collection is attached look-up ViewModel is not loaded
                Return Nothing
            Else
                ' The cached row is reused while its ID equals VATCode. Otherwise the cache is
                ' cleared and the parent collection's VATCodeLK is scanned, or the local VATCodeLK
                ' when standalone, keeping the first row whose ID matches.
                If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                    m_VATCode_VATCodeLK = Nothing

                    ' Check if Parent Collection is Attached
                    If ParentCollection IsNot Nothing Then
                        ' Lookup Record from ParentCollection
                        For Each LKRow In ParentCollection.VATCodeLK
                            If LKRow.ID = VATCode Then
                                m_VATCode_VATCodeLK = LKRow
                                Exit For
                            End If
                        Next
                    Else
                        ' Lookup record from Local Collection
                        For Each LKRow In VATCodeLK
                            If LKRow.ID = VATCode Then
                                m_VATCode_VATCodeLK = LKRow
                                Exit For
                            End If
                        Next
                    End If
                End If

                Return m_VATCode_VATCodeLK
            End If
        End Get
        Set(value As LKVATCodeViewModel)
            ' The row is stored before any check. VATCode is overwritten and a change flagged, on
            ' the parent collection when attached, only when the row is non-null and its ID
            ' differs from the current key.
            m_VATCode_VATCodeLK = value
            If m_VATCode_VATCodeLK IsNot Nothing AndAlso
                VATCode <> m_VATCode_VATCodeLK.ID Then
                VATCode = m_VATCode_VATCodeLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    ' Set Modified on Parent 
                    Modified = True
                End If
            Else
                ' Do not change Modified
            End If
        End Set
    End Property
    Public ReadOnly Property VATCode_DisplayName As String
        Get
            ' Each read goes back through VATCode_VATCodeLK, so a changed VATCode is reflected on
            ' the next read.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            If VATCode_VATCodeLK Is Nothing Then
                Return Nothing
            Else
                Return VATCode_VATCodeLK.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(VATCodeDsc Value)"
            ' Nothing for a missing list, a missing parent look-up or an unmatched code.
            If VATCode_VATCodeLK Is Nothing Then
                Return Nothing
            Else
                Return VATCode_VATCodeLK.VATCodeDsc
            End If
        End Get
    End Property
    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim LabelOut As String = ""
            If Not UserGetLabelDsc("VATCode_VATCodeDsc", LabelOut) Then
                LabelOut = EnsembleViewModel.GetTextString("VATCodeDsc", "VATCode")
            End If
            Return LabelOut
        End Get
    End Property
    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            ' Same hook-then-metadata rule as the bursary description: outside Edit mode, an empty
            ' or unresolved description is hidden.
            Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideElement
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowElement
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMetaData
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Me.VATCode_VATCodeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Single
        Get
            ' VATRate is a Single, so design mode shows 1 and the Nothing returned for an
            ' unresolved code becomes 0.
            If Bootstrapper.isDesignMode Then Return 1
            If VATCode_VATCodeLK Is Nothing Then
                Return Nothing
            Else
                Return VATCode_VATCodeLK.VATRate
            End If
        End Get
    End Property
    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim LabelOut As String = ""
            If Not UserGetLabelDsc("VATCode_VATRate", LabelOut) Then
                LabelOut = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            End If
            Return LabelOut
        End Get
    End Property
    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideElement
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowElement
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMetaData
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Comparing a Single with Nothing compares it with 0, so outside Edit mode
                        ' a zero rate is hidden exactly like an unresolved code, while a rate of
                        ' 0.2 is shown.
                        If Me.VATCode_VATRate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblVATCode", "Archive")>
    Public ReadOnly Property VATCode_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' An unresolved VAT code reads as not archived.
            If VATCode_VATCodeLK Is Nothing Then
                Return False
            Else
                Return VATCode_VATCodeLK.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim LabelOut As String = ""
            If Not UserGetLabelDsc("VATCode_Archive", LabelOut) Then
                LabelOut = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return LabelOut
        End Get
    End Property
    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideElement
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowElement
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMetaData
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    '== LK DLInvoiceViewModel Look-up - API Request

    Public Property DepositInvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
        Get
            ' Check if request is required by Property or if request can be supressed, by Attached list notation
            If DepositInvoiceTransID IsNot Nothing AndAlso
                (m_DepositInvoiceTransID_DLInvoiceLK Is Nothing OrElse
                m_DepositInvoiceTransID_DLInvoiceLK.ID <> DepositInvoiceTransID) Then
                'Then request 
                Task.Run(
                    Async Function()
                        ' The getter never waits. When DepositInvoiceTransID is set and the cache
                        ' is empty or holds another invoice, this load starts on a thread-pool
                        ' task and the current cache is returned at once. So the first read after
                        ' the key changes can return Nothing or the previous invoice, and every
                        ' read while the cache stays mismatched starts another task.
                        Await EnsureDepositInvoiceTransID_DLInvoiceLKLoaded()
                    End Function
                )
            Else
                'Do nothing - not required
            End If
            ' Returns the cache as it stands; with a null key no load is started and whatever was
            ' cached last is returned.
            Return m_DepositInvoiceTransID_DLInvoiceLK
        End Get
        Set(value As LKDLInvoiceViewModel)
            ' Same write-back rule as the bursary look-up: the ID is copied when it differs or
            ' DepositInvoiceTransID is still empty, and Modified is raised on the parent
            ' collection or on this record; assigning Nothing only clears the cache.
            m_DepositInvoiceTransID_DLInvoiceLK = value
            If m_DepositInvoiceTransID_DLInvoiceLK IsNot Nothing AndAlso
                (DepositInvoiceTransID <> m_DepositInvoiceTransID_DLInvoiceLK.ID OrElse DepositInvoiceTransID Is Nothing) Then
                DepositInvoiceTransID = m_DepositInvoiceTransID_DLInvoiceLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    ' Set Modified on Parent 
                    Modified = True
                End If
            Else
                ' Do not change Modified
            End If
        End Set
    End Property
    Public ReadOnly Property DepositInvoiceTransID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' The invoice look-up is read twice here, once for the null test and once for the
            ' value, so while the cache is mismatched one call can start two load tasks; all
            ' derived invoice fields below do the same.
            If DepositInvoiceTransID_DLInvoiceLK Is Nothing Then
                Return Nothing
            Else
                Return DepositInvoiceTransID_DLInvoiceLK.DisplayName
            End If
        End Get
    End Property
    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property DepositInvoiceTransID_TransNo As Integer
        Get
            ' TransNo is an Integer, so the Nothing returned for a missing invoice becomes 0, and
            ' design mode shows 1.
            If Bootstrapper.isDesignMode Then Return 1
            If DepositInvoiceTransID_DLInvoiceLK Is Nothing Then
                Return Nothing
            Else
                Return DepositInvoiceTransID_DLInvoiceLK.TransNo
            End If
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_TransNo_Label As String
        Get
            Dim LabelOut As String = ""
            If Not UserGetLabelDsc("DepositInvoiceTransID_TransNo", LabelOut) Then
                LabelOut = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            End If
            Return LabelOut
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_TransNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideElement
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowElement
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMetaData
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Nothing compared with an Integer means 0, so outside Edit mode
                        ' transaction number 0 is hidden just as a missing invoice is.
                        If Me.DepositInvoiceTransID_TransNo = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property DepositInvoiceTransID_TransDate As Date
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If DepositInvoiceTransID_DLInvoiceLK Is Nothing Then
                ' For a Date, Nothing yields the type's default value rather than a null.
                Return Nothing
            Else
                Return DepositInvoiceTransID_DLInvoiceLK.TransDate
            End If
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_TransDate_Formatted As String
        Get
            Dim LabelOut As String = ""
            If Not UserGetFormattedValue("DepositInvoiceTransID_TransDate", LabelOut) Then
                ' Without a user-formatted value, the date is written as two-digit day,
                ' abbreviated month name from the UI culture and two-digit year; when no invoice
                ' is cached, the default Date value is what gets formatted.
                LabelOut = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DepositInvoiceTransID_TransDate)
            End If
            Return LabelOut
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_TransDate_Label As String
        Get
            Dim LabelOut As String = ""
            If Not UserGetLabelDsc("DepositInvoiceTransID_TransDate", LabelOut) Then
                LabelOut = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            End If
            Return LabelOut
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideElement
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowElement
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMetaData
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' The comparison is against the default Date, so outside Edit mode a
                        ' missing invoice hides its date.
                        If Me.DepositInvoiceTransID_TransDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property DepositInvoiceTransID_Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If DepositInvoiceTransID_DLInvoiceLK Is Nothing Then
                ' For a Guid, Nothing yields the default Guid.
                Return Nothing
            Else
                Return DepositInvoiceTransID_DLInvoiceLK.Debtor
            End If
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_Debtor_Label As String
        Get
            Dim LabelOut As String = ""
            If Not UserGetLabelDsc("DepositInvoiceTransID_Debtor", LabelOut) Then
                LabelOut = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return LabelOut
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideElement
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowElement
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMetaData
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property DepositInvoiceTransID_TransValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return Decimal.One
            If DepositInvoiceTransID_DLInvoiceLK Is Nothing Then
                ' A missing invoice gives a Decimal zero, and design mode shows one.
                Return Nothing
            Else
                Return DepositInvoiceTransID_DLInvoiceLK.TransValue
            End If
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_TransValue_Formatted As String
        Get
            Dim LabelOut As String = ""
            If Not UserGetFormattedValue("DepositInvoiceTransID_TransValue", LabelOut) Then
                ' "{0:c}" with no format provider uses the current thread's culture, not the UI
                ' culture used for the date; under en-US, 1234.5 becomes "$1,234.50", and a
                ' missing invoice formats as zero currency.
                LabelOut = String.Format("{0:c}", DepositInvoiceTransID_TransValue)
            End If
            Return LabelOut
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_TransValue_Label As String
        Get
            Dim LabelOut As String = ""
            If Not UserGetLabelDsc("DepositInvoiceTransID_TransValue", LabelOut) Then
                LabelOut = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If
            Return LabelOut
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideElement
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowElement
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMetaData
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Outside Edit mode, a zero transaction value is hidden just as a missing
                        ' invoice is.
                        If Me.DepositInvoiceTransID_TransValue = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property DepositInvoiceTransID_PaidValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return Decimal.One
            If DepositInvoiceTransID_DLInvoiceLK Is Nothing Then
                Return Nothing
            Else
                ' Zero both for an unpaid invoice and for one not yet loaded.
                Return DepositInvoiceTransID_DLInvoiceLK.PaidValue
            End If
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_PaidValue_Formatted As String
        Get
            Dim LabelOut As String = ""
            If Not UserGetFormattedValue("DepositInvoiceTransID_PaidValue", LabelOut) Then
                ' Same current-culture currency formatting as TransValue_Formatted.
                LabelOut = String.Format("{0:c}", DepositInvoiceTransID_PaidValue)
            End If
            Return LabelOut
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_PaidValue_Label As String
        Get
            Dim LabelOut As String = ""
            If Not UserGetLabelDsc("DepositInvoiceTransID_PaidValue", LabelOut) Then
                LabelOut = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            End If
            Return LabelOut
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideElement
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowElement
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMetaData
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Outside Edit mode, an invoice with nothing paid (PaidValue 0) is hidden
                        ' just as a missing one is.
                        If Me.DepositInvoiceTransID_PaidValue = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property DepositInvoiceTransID_Status As String
        Get
            ' Status is a one-character code; design mode shows "D" so the formatted text below
            ' has something to map.
            If Bootstrapper.isDesignMode Then Return "D"
            If DepositInvoiceTransID_DLInvoiceLK Is Nothing Then
                Return Nothing
            Else
                Return DepositInvoiceTransID_DLInvoiceLK.Status
            End If
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_Status_Formatted As String
        Get
            Dim LabelOut As String = ""
            If Not UserGetFormattedValue("DepositInvoiceTransID_Status", LabelOut) Then
                ' With no user-formatted value, the code is mapped to a word: D gives Disputed, N
                ' gives Normal and R gives Review. A null status gives "", and so does any other
                ' code, for example "X".
                If DepositInvoiceTransID_Status Is Nothing Then
                    LabelOut = ""
                Else
                    Select Case DepositInvoiceTransID_Status
                        Case "D"
                            LabelOut = "Disputed"
                        Case "N"
                            LabelOut = "Normal"
                        Case "R"
                            LabelOut = "Review"
                        Case Else
                            LabelOut = ""
                    End Select
                End If
            End If
            Return LabelOut
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_Status_Label As String
        Get
            Dim LabelOut As String = ""
            If Not UserGetLabelDsc("DepositInvoiceTransID_Status", LabelOut) Then
                LabelOut = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return LabelOut
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideElement
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowElement
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMetaData
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Checks the raw code, not its formatted word, so an unresolved invoice or
                        ' empty code hides the field outside Edit mode while an unknown code is
                        ' still shown.
                        If Me.DepositInvoiceTransID_Status = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property DepositInvoiceTransID_OrderNo As String
        Get
            If Bootstrapper.isDesignMode Then Return "(OrderNo Value)"
            ' Nothing when the invoice is unresolved, which the Visible check below treats as
            ' empty.
            If DepositInvoiceTransID_DLInvoiceLK Is Nothing Then
                Return Nothing
            Else
                Return DepositInvoiceTransID_DLInvoiceLK.OrderNo
            End If
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_OrderNo_Label As String
        Get
            Dim LabelOut As String = ""
            If Not UserGetLabelDsc("DepositInvoiceTransID_OrderNo", LabelOut) Then
                LabelOut = EnsembleViewModel.GetTextString("OrderNo", "Order No")
            End If
            Return LabelOut
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_OrderNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_OrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideElement
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowElement
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMetaData
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Outside Edit mode, an empty or missing order number is hidden.
                        If Me.DepositInvoiceTransID_OrderNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property DepositInvoiceTransID_InvoiceHeading As String
        Get
            If Bootstrapper.isDesignMode Then Return "(InvoiceHeading Value)"
            ' Nothing when the invoice is unresolved, so an empty heading and a missing invoice
            ' look the same.
            If DepositInvoiceTransID_DLInvoiceLK Is Nothing Then
                Return Nothing
            Else
                Return DepositInvoiceTransID_DLInvoiceLK.InvoiceHeading
            End If
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_InvoiceHeading_Label As String
        Get
            Dim LabelOut As String = ""
            If Not UserGetLabelDsc("DepositInvoiceTransID_InvoiceHeading", LabelOut) Then
                LabelOut = EnsembleViewModel.GetTextString("InvoiceHeading", "Invoice Heading")
            End If
            Return LabelOut
        End Get
    End Property
    Public ReadOnly Property DepositInvoiceTransID_InvoiceHeading_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositInvoiceTransID_InvoiceHeading")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideElement
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowElement
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckMetaData
                    If Not Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Outside Edit mode, an empty or missing heading is hidden.
                        If Me.DepositInvoiceTransID_InvoiceHeading = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property DepositInvoiceTransID_AcademicYear As Guid?
        Get
            ' AcademicYear is a Guid?, so an unresolved invoice yields a null here, whereas
            ' Debtor, a plain Guid, yields the default Guid.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If DepositInvoiceTransID_DLInvoiceLK Is Nothing Then
                Return Nothing
            Else
                Return DepositInvoiceTransID_DLInvoiceLK.AcademicYear
            End If
        End Get
    End Property

#End Region

End Class
