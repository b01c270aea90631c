' Exposes the fields of the invoice and the card transaction linked to a receipt row as read-only
' properties, so a view can bind to them. Each field comes as a value, a label and a visibility
' flag, and some fields also have a formatted text. Invoice values come from
' InvoiceTransID_DLInvoiceLK. Card values come from CardTransaction_CardTransactionLK, which
' fetches the card transaction by the CardTransaction key on demand and can also be assigned to
' change that key. Labels and formatted texts first ask the UserGetLabelDsc and
' UserGetFormattedValue hooks, then fall back to EnsembleViewModel.GetTextString or a built-in
' format. Visibility asks UserCodeCheckVisibility first; on its Default answer, empty values are
' hidden only in view mode.
Imports Tortenix.Core
Imports Tortenix.Core.Homolog
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.DataProxy.Interfaces
Imports Tortenix.DataProxy.Sql
Imports Tortenix.Models
Imports Tortenix.Models.ListModels
Imports Tortenix.Models.LookupListModels
Imports Zendevio.ViewModels

Partial Public Class DLReceiptViewModel
    Inherits ListModifyItemBaseViewModel

#Region "___Field Declaration"

#End Region

#Region "Invoice Trans ID_TransNo Field"
    ''' <summary>
    ''' UserGetLabelDsc returns True when it has supplied a label for this field key, and that label
    ''' is used as is. Only on False is the translated text for the shared key TransNo fetched, with
    ''' Trans No as its fallback. Every _Label property below follows this pattern, each with its
    ''' own field key and text key.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransNo", result) Then result = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A Hide or Show answer from UserCodeCheckVisibility overrides everything else. Only its
    ''' Default answer lets the view mode and the field's value decide.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewMode Then
                        ' In view mode a trans number of 0 counts as empty and hides the field. In
                        ' any other mode the field is always shown, so it can still be filled in
                        ' while editing.
                        If InvoiceTransID_TransNo = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            ' This line is reached only when UserCodeCheckVisibility returns a value outside the
            ' three handled members, and such a value hides the field.
            Return False
        End Get
    End Property
#End Region
#Region "Invoice Trans ID_TransDate Field"
    ''' <summary>
    ''' The attribute tags the property with its source table and column. The value is read from the
    ''' linked invoice lookup, and the ?. operator gives Nothing instead of failing when no invoice
    ''' lookup is present.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate As Date
        Get
            ' In design mode a fixed sample date is returned, so a designer can render the field
            ' without reading any lookup.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Return InvoiceTransID_DLInvoiceLK?.TransDate
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
        Get
            Dim result As String = ""
            ' Unless UserGetFormattedValue supplies the text, the date is formatted with the
            ' current UI culture's month abbreviations. For example, 1 January 2000 shows as
            ' 01-Jan-00 under an English culture.
            If Not UserGetFormattedValue("InvoiceTransID_TransDate", result) Then result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransDate", result) Then result = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewMode Then
                        ' Comparing a Date with Nothing tests for the default Date value, so a
                        ' date that was never set hides the field in view mode.
                        If InvoiceTransID_TransDate = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Invoice Trans ID_Debtor Field"
    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor As Guid
        Get
            ' In design mode a fixed placeholder key is returned instead of reading the lookup.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return InvoiceTransID_DLInvoiceLK?.Debtor
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Debtor_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Debtor", result) Then result = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    ' Unlike most invoice fields, the debtor's Default branch shows it in both
                    ' modes, whatever value it holds.
                    If ViewMode = ViewModeEnum.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Invoice Trans ID_TransValue Field"
    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue As Decimal
        Get
            ' The design-mode sample amount of 1 is non-zero, so it also passes the emptiness test
            ' in the matching _Visible property.
            If Bootstrapper.isDesignMode Then Return 1D
            Return InvoiceTransID_DLInvoiceLK?.TransValue
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
        Get
            Dim result As String = ""
            ' The c format uses the current culture's currency symbol and decimal places. For
            ' example, 12.5 shows as £12.50 under en-GB.
            If Not UserGetFormattedValue("InvoiceTransID_TransValue", result) Then result = $"{InvoiceTransID_TransValue:c}"
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransValue", result) Then result = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewMode Then
                        ' For a Decimal, = Nothing means = 0, so an amount of exactly 0.00 is
                        ' hidden in view mode.
                        If InvoiceTransID_TransValue = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Invoice Trans ID_PaidValue Field"
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1D
            Return InvoiceTransID_DLInvoiceLK?.PaidValue
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
        Get
            Dim result As String = ""
            ' This uses the same currency formatting as the trans value, under its own override
            ' key.
            If Not UserGetFormattedValue("InvoiceTransID_PaidValue", result) Then result = $"{InvoiceTransID_PaidValue:c}"
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_PaidValue", result) Then result = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewMode Then
                        ' A paid value of exactly 0 hides the field in view mode, while any
                        ' non-zero amount such as 0.01 shows it.
                        If InvoiceTransID_PaidValue = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Invoice Trans ID_Status Field"
    ''' <summary>
    ''' Status is a single-character code, which MaxLength 1 enforces in the editor.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status As String
        Get
            ' The design-mode code D formats as Disputed through the _Formatted property.
            If Bootstrapper.isDesignMode Then Return "D"
            Return InvoiceTransID_DLInvoiceLK?.Status
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_Status", result) Then
                ' A missing status, or a missing invoice lookup, gives an empty text before any
                ' code is matched.
                If InvoiceTransID_Status Is Nothing Then
                    result = ""
                Else
                    ' Only the codes D, N and R have display names. Any other code, including an
                    ' empty string, gives an empty text rather than the raw code.
                    Select Case InvoiceTransID_Status
                        Case "D" : result = "Disputed"
                        Case "N" : result = "Normal"
                        Case "R" : result = "Review"
                        Case Else : result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Status", result) Then result = EnsembleViewModel.GetTextString("Status", "Status")
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewMode Then
                        ' In VB, = "" is true for both Nothing and an empty string, so either a
                        ' missing status or a missing invoice lookup hides the field in view mode.
                        If InvoiceTransID_Status = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Invoice Trans ID_OrderNo Field"
    ''' <summary>
    ''' The order number is free text of up to 50 characters.
    ''' </summary>
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo As String
        Get
            If Bootstrapper.isDesignMode Then Return "(OrderNo Value)"
            Return InvoiceTransID_DLInvoiceLK?.OrderNo
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_OrderNo", result) Then result = EnsembleViewModel.GetTextString("OrderNo", "Order No")
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewMode Then
                        ' As with status, a blank order number and an unlinked invoice both hide
                        ' this field in view mode.
                        If InvoiceTransID_OrderNo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Invoice Trans ID_InvoiceHeading Field"
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
        Get
            ' The design-mode placeholder text names the column, so it can be spotted in a
            ' designer.
            If Bootstrapper.isDesignMode Then Return "(InvoiceHeading Value)"
            Return InvoiceTransID_DLInvoiceLK?.InvoiceHeading
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceHeading", result) Then result = EnsembleViewModel.GetTextString("InvoiceHeading", "Invoice Heading")
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewMode Then
                        ' A heading that is Nothing or empty hides the field in view mode, and it
                        ' is shown in every other mode.
                        If InvoiceTransID_InvoiceHeading = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Invoice Trans ID_AcademicYear Field"
    ''' <summary>
    ''' The property is nullable, so an invoice without an academic year, or no invoice lookup at
    ''' all, gives Nothing here.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return InvoiceTransID_DLInvoiceLK?.AcademicYear
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_AcademicYear", result) Then result = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewMode Then
                        ' Because the value is a nullable Guid, the Is Nothing test covers both
                        ' the unset case and the missing-lookup case.
                        If InvoiceTransID_AcademicYear Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Invoice Trans ID_InvoiceType Field"
    ''' <summary>
    ''' The invoice type is a nullable byte, compared against InvoiceTypeEnum members in the
    ''' _Formatted property.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType As Byte?
        Get
            If Bootstrapper.isDesignMode Then Return CByte(1)
            Return InvoiceTransID_DLInvoiceLK?.InvoiceType
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_InvoiceType", result) Then
                ' A nullable byte compared with an enum member gives Nothing when the type is
                ' missing, and that counts as no match, so it falls to Case Else. The display
                ' texts differ from some member names: Charge shows as Pupil Charge and Sessions
                ' as Exams Sessions.
                Select Case InvoiceTransID_InvoiceType
                    Case InvoiceTypeEnum.Charge : result = "Pupil Charge"
                    Case InvoiceTypeEnum.Audition : result = "Audition"
                    Case InvoiceTypeEnum.Event : result = "Event"
                    Case InvoiceTypeEnum.Study : result = "Study"
                    Case InvoiceTypeEnum.Sessions : result = "Exams Sessions"
                    Case InvoiceTypeEnum.Group : result = "Group Membership"
                    Case InvoiceTypeEnum.Hire : result = "Hire Charge"
                    Case Else : result = ""
                End Select
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceType", result) Then result = EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
            Return result
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    ' The invoice type is shown in both modes on Default, even when it has no
                    ' value.
                    If ViewMode = ViewModeEnum.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "CardTransaction Field"

    ''' <summary>
    ''' This is the read and write entry point for the linked card transaction. Every
    ''' CardTransaction_ value property below reads through it, so each of those reads may trigger a
    ''' lookup fetch after the key has changed.
    ''' </summary>
    Public Property CardTransaction_CardTransactionLK As LKCardTransactionViewModel
        Get
            ' When the CardTransaction key has no value, no fetch is made.
            If CardTransaction IsNot Nothing Then
                ' The lookup is fetched here, before returning, whenever the cached ID differs
                ' from the key, so this read returns the item for the current key.
                If m_CardTransaction_CardTransactionLK Is Nothing OrElse m_CardTransaction_CardTransactionLK.ID <> CardTransaction Then _
                    m_CardTransaction_CardTransactionLK = GetComboLookup(Of LKCardTransactionViewModel)(CardTransaction)
            End If
            ' With no key value, the cached object is returned unchanged, so an object assigned
            ' through the setter stays readable until a key is set.
            Return m_CardTransaction_CardTransactionLK
        End Get
        Set(ByVal value As LKCardTransactionViewModel)
            ' The cache is replaced first. Assigning Nothing therefore clears the cached lookup
            ' but leaves the CardTransaction key as it was, and the next read fetches again if the
            ' key has a value.
            m_CardTransaction_CardTransactionLK = value
            ' When the key is Nothing, the <> comparison gives Nothing, which counts as False, so
            ' the HasValue test is what lets a first assignment set the key. Assigning an item
            ' whose ID already equals the key changes nothing and sets no modified flag.
            If m_CardTransaction_CardTransactionLK IsNot Nothing AndAlso (CardTransaction <> m_CardTransaction_CardTransactionLK.ID OrElse Not CardTransaction.HasValue) Then
                CardTransaction = m_CardTransaction_CardTransactionLK.ID
                ' An attached row marks its parent collection as modified, while a detached row
                ' marks itself. Each key change sets exactly one of the two flags.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property CardTransaction_DisplayName As String
        Get
            ' In design mode a placeholder display name is returned without touching the lookup.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' This goes through the lookup getter, so it can start a fetch.
            Return CardTransaction_CardTransactionLK?.DisplayName
        End Get
    End Property

#End Region
#Region "Card Transaction_Debtor Field"
    ''' <summary>
    ''' The card transaction's debtor key is read through the lookup getter. Nothing comes back from
    ''' ?. when no card transaction is linked.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Debtor")>
    Public ReadOnly Property CardTransaction_Debtor As Guid
        Get
            ' In design mode a fixed placeholder key is returned, as for the invoice debtor.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return CardTransaction_CardTransactionLK?.Debtor
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Debtor_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardTransaction_Debtor", result) Then result = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Debtor")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    ' The card debtor is shown in both modes on Default, matching the invoice
                    ' debtor.
                    If ViewMode = ViewModeEnum.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Card Transaction_TransDate Field"
    <VSEditor("tblCardTransaction", "TransDate")>
    Public ReadOnly Property CardTransaction_TransDate As Date
        Get
            ' In design mode this returns the same fixed sample date as the invoice date field.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Return CardTransaction_CardTransactionLK?.TransDate
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransDate_Formatted As String
        Get
            Dim result As String = ""
            ' This uses the same current-UI-culture dd-MMM-yy pattern as the invoice date, so both
            ' dates read alike, for example 01-Jan-00.
            If Not UserGetFormattedValue("CardTransaction_TransDate", result) Then result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardTransaction_TransDate)
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardTransaction_TransDate", result) Then result = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_TransDate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewMode Then
                        ' An unset card date, equal to the default Date value, hides the field in
                        ' view mode.
                        If CardTransaction_TransDate = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Card Transaction_TransValue Field"
    <VSEditor("tblCardTransaction", "TransValue")>
    Public ReadOnly Property CardTransaction_TransValue As Decimal
        Get
            ' The design-mode amount of 1 keeps the value non-zero, so the _Visible check shows
            ' it.
            If Bootstrapper.isDesignMode Then Return 1D
            Return CardTransaction_CardTransactionLK?.TransValue
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransValue_Formatted As String
        Get
            Dim result As String = ""
            ' The c format depends on the current culture, not the UI culture used by the date
            ' fields.
            If Not UserGetFormattedValue("CardTransaction_TransValue", result) Then result = $"{CardTransaction_TransValue:c}"
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardTransaction_TransValue", result) Then result = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_TransValue")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewMode Then
                        ' A card amount of exactly 0 hides the field in view mode.
                        If CardTransaction_TransValue = Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Card Transaction_InvoiceTransID Field"
    ''' <summary>
    ''' This is the invoice key stored on the card transaction itself, read through the card lookup
    ''' rather than through the invoice lookup.
    ''' </summary>
    <VSEditor("tblCardTransaction", "InvoiceTransID")>
    Public ReadOnly Property CardTransaction_InvoiceTransID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return CardTransaction_CardTransactionLK?.InvoiceTransID
        End Get
    End Property

    Public ReadOnly Property CardTransaction_InvoiceTransID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("CardTransaction_InvoiceTransID", result) Then result = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            Return result
        End Get
    End Property

    Public ReadOnly Property CardTransaction_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_InvoiceTransID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    ' The stored invoice key is shown in both modes on Default.
                    If ViewMode = ViewModeEnum.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
#End Region
#Region "Card Transaction_CardTransRef Field"
    ''' <summary>
    ''' The card reference is text of up to 100 characters, read through the card transaction
    ''' lookup.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardTransRef", MaxLength:=100)>
    Public ReadOnly Property CardTransaction_CardTransRef As String
        Get
            ' In design mode the placeholder text names the column.
            If Bootstrapper.isDesignMode Then Return "(CardTransRef Value)"
            Return CardTransaction_CardTransactionLK?.CardTransRef
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CardTransRef_Label As String
        Get
            Dim result As String = ""
            ' The label follows the same override-then-translate pattern, using the text key
            ' CardTransRef with Card Trans Ref as its fallback.
            If Not UserGetLabelDsc("CardTransaction_CardTransRef", result) Then result = EnsembleViewModel.GetTextString("CardTransRef", "Card Trans Ref")
            Return result
        End Get
    End Property
#End Region
End Class
