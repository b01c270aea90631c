' Exposes the debtor's contact fields and the linked invoice's fields as read-only values on a
' card transaction row, for display. Most values come with a label, a visibility flag and
' sometimes a formatted string. Debtor values are read through the Debtor_DebtorLK lookup. Invoice
' values are read through InvoiceTransID_DLInvoiceLK, which starts a background load whenever its
' cached lookup is missing or points at another invoice. Labels, formats and visibility first ask
' per-user overrides (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and fall
' back to built-in rules. In design mode every value getter returns a fixed sample, so the lookups
' are never touched.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ModelBase
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class CardTransactionViewModel

    Inherits ListModifyItemBaseViewModel


    ''' <summary>
    ''' Visibility follows a four-way rule keyed by the string "Debtor_Email": Hide gives False,
    ''' Show gives True, and Automatic hides the field only when the view is in ListModify mode and
    ''' the email is empty. Any other enum value also hides it. For example, Automatic in ListModify
    ''' with no email gives False, and the same data in another view mode gives True.
    ''' </summary>
    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

                    ' The empty-value check applies only in ListModify mode; every other view mode
                    ' shows the field under Automatic even when it holds nothing.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListModify Then
                        ' In Visual Basic a Nothing string compares equal to "", so a missing
                        ' debtor lookup also counts as empty here and hides the field.
                        If Debtor_Email = "" Then
                            Return False

                        Else
                            Return True

                        End If
                    Else

                        Return True

                    End If
                ' Reached for any CheckVisibilityEnum value other than the three handled above,
                ' which keeps unknown results hidden.
                Case Else

                    Return False
            End Select
        End Get

    End Property


    ''' <summary>
    ''' Mobile number of the debtor, taken from the tblContact-backed lookup; the attribute records
    ''' the column and its 20-character limit.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String

        Get
            ' In the designer no lookup exists, so a placeholder string is returned for layout.
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            Else
                ' The null-conditional read returns Nothing when Debtor_DebtorLK has not been set,
                ' instead of throwing.
                Return Debtor_DebtorLK?.Mobile1
            End If
        End Get

    End Property

    ''' <summary>
    ''' A user-defined label for the key "Debtor_Mobile1" wins; otherwise the shared text lookup is
    ''' asked for "Mobile1", passing "Mobile 1" as the readable default.
    ''' </summary>
    Public ReadOnly Property Debtor_Mobile1_Label() As String
        Get
            Dim desc As String = ""
            ' UserGetLabelDsc fills desc by reference and returns whether an override exists, so
            ' desc is replaced only when it returns False.
            If Not UserGetLabelDsc("Debtor_Mobile1", desc) Then
                desc = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return desc
        End Get
    End Property
    ''' <summary>
    ''' Same Hide/Show/Automatic rule as the email flag, keyed by "Debtor_Mobile1".
    ''' </summary>
    Public ReadOnly Property Debtor_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListModify Then
                        ' An absent lookup yields Nothing, which equals "" here, so the mobile
                        ' field is hidden in ListModify until a number is present.
                        If Debtor_Mobile1 = "" Then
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


    ''' <summary>
    ''' Landline number of the debtor from the same contact lookup, with a 20-character column limit
    ''' recorded on the attribute.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String

        Get
            If Bootstrapper.isDesignMode Then
                Return "(LandLine1 Value)"
            Else
                ' Returns Nothing when there is no debtor lookup.
                Return Debtor_DebtorLK?.LandLine1
            End If
        End Get

    End Property

    Public ReadOnly Property Debtor_LandLine1_Label() As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Debtor_LandLine1", desc) Then
                desc = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
            End If
            Return desc
        End Get
    End Property
    ''' <summary>
    ''' Visibility keyed by "Debtor_LandLine1", using the shared four-way rule.
    ''' </summary>
    Public ReadOnly Property Debtor_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListModify Then
                        ' An empty or missing landline hides the field only in ListModify mode.
                        If Debtor_LandLine1 = "" Then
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


    ''' <summary>
    ''' Nullable Guid read from the contact lookup; in design mode the getter returns a parsed
    ''' constant instead.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Guid?

        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Passes the lookup's nullable value through, so a missing lookup and a missing ID
                ' both arrive as a Guid? with no value.
                Return Debtor_DebtorLK?.ZendevioContactID
            End If
        End Get

    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label() As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Debtor_ZendevioContactID", desc) Then
                desc = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return desc
        End Get
    End Property
    ''' <summary>
    ''' Visibility keyed by "Debtor_ZendevioContactID".
    ''' </summary>
    Public ReadOnly Property Debtor_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListModify Then
                        ' Emptiness for a nullable Guid is tested with HasValue rather than a
                        ' string comparison. No value hides the field in ListModify; any value,
                        ' the all-zero one included, shows it.
                        If Not Debtor_ZendevioContactID.HasValue Then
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


    ''' <summary>
    ''' Flag from the contact lookup; design mode returns False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean

        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' The null-conditional produces a nullable Boolean, which is then converted to the
                ' Boolean return type.
                Return Debtor_DebtorLK?.BlockAllCommunication
            End If
        End Get

    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label() As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Debtor_BlockAllCommunication", desc) Then
                desc = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return desc
        End Get
    End Property
    ''' <summary>
    ''' Both Automatic branches return True, so a Boolean flag is never auto-hidden; only Hide or an
    ''' unrecognised enum value removes it.
    ''' </summary>
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListModify Then

                        Return True

                    Else

                        Return True

                    End If

                Case Else

                    Return False
            End Select
        End Get

    End Property


    ''' <summary>
    ''' Archive flag taken from the debtor lookup, which also carries the contact columns above; the
    ''' attribute names tblDebtor rather than tblContact.
    ''' </summary>
    <VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive As Boolean

        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return Debtor_DebtorLK?.Archive
            End If
        End Get

    End Property

    Public ReadOnly Property Debtor_Archive_Label() As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Debtor_Archive", desc) Then
                desc = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return desc
        End Get
    End Property
    ''' <summary>
    ''' As with BlockAllCommunication, Automatic always shows this flag, whatever its value or view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListModify Then

                        Return True

                    Else

                        Return True

                    End If

                Case Else

                    Return False
            End Select
        End Get

    End Property


    ''' <summary>
    ''' Cached invoice lookup for InvoiceTransID, and the source for every InvoiceTransID_* value
    ''' below. Reading it never blocks: the caller gets whatever the field holds right now, which
    ''' may be Nothing or the previous invoice's lookup. Each read made while the cache is missing
    ''' or mismatched starts another background load.
    ''' </summary>
    Public Property InvoiceTransID_DLInvoiceLK() As LKDLInvoiceViewModel

        Get
            ' No load is attempted while InvoiceTransID equals its type's default value. In that
            ' case the getter just returns the current field.
            If InvoiceTransID <> Nothing Then

                ' Fetch the lookup when it is missing or belongs to another invoice
                If m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID Then
                    ' Run a new Task
                    Task.Run(Async Function()
                                 Debug.Print("Getting LKDLInvoice for " & InvoiceTransID.ToString)

                                 ' This assignment runs on a thread-pool thread, so it can
                                 ' land at any point between reads on the calling thread, and
                                 ' every read made before it lands sees the old value. If the
                                 ' load fails, the field keeps its previous value.
                                 Await EnsureInvoiceTransID_DLInvoiceLKLoaded()

                                 ' InvoiceTransID is read again after the await, so if it changed
                                 ' during the load this message shows the newer ID.
                                 Debug.Print("Got LKDLInvoice for " & InvoiceTransID.ToString)
                             End Function)
                End If

            End If

            ' Return existing value if we are getting a new one
            Return m_InvoiceTransID_DLInvoiceLK

        End Get
        Set(value As LKDLInvoiceViewModel)
            ' The field is stored first, so the ID comparison below runs against the new lookup.
            m_InvoiceTransID_DLInvoiceLK = value

            ' Setting Nothing, or a lookup whose ID already matches, leaves InvoiceTransID and the
            ' modified state untouched. For example, assigning the lookup the getter just loaded
            ' marks nothing as modified.
            If m_InvoiceTransID_DLInvoiceLK IsNot Nothing _
                AndAlso InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID Then

                InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID

                ' An attached row records the change on its parent collection; a detached row
                ' flags itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If

            End If

        End Set
    End Property


    ''' <summary>
    ''' Display name of the linked invoice, with no label or visibility companions; it returns
    ''' Nothing until the lookup is available.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_DisplayName As String

        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return InvoiceTransID_DLInvoiceLK?.DisplayName
            End If
        End Get

    End Property


    ''' <summary>
    ''' Transaction number of the linked invoice; design mode returns 1.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransNo")>
    Public ReadOnly Property InvoiceTransID_TransNo As Integer

        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' Reading this triggers the lookup getter, so it can start a background load as a
                ' side effect.
                Return InvoiceTransID_DLInvoiceLK?.TransNo
            End If
        End Get

    End Property

    ''' <summary>
    ''' Override key "InvoiceTransID_TransNo"; fallback text key "TransNo" with default "Trans No".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Label() As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransNo", desc) Then
                desc = EnsembleViewModel.GetTextString("TransNo", "Trans No")
            End If
            Return desc
        End Get
    End Property
    ''' <summary>
    ''' Visibility keyed by "InvoiceTransID_TransNo".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListModify Then
                        ' For an Integer, Nothing means 0, so a transaction number of 0 hides the
                        ' field in ListModify while 1 or more shows it.
                        If InvoiceTransID_TransNo = Nothing Then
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


    ''' <summary>
    ''' Transaction date of the linked invoice; design mode returns a fixed parsed date.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransDate")>
    Public ReadOnly Property InvoiceTransID_TransDate As Date

        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return InvoiceTransID_DLInvoiceLK?.TransDate
            End If
        End Get

    End Property
    ''' <summary>
    ''' A user formatter for "InvoiceTransID_TransDate" wins. Otherwise the date is written as
    ''' two-digit day, abbreviated month name and two-digit year, separated by hyphens.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
        Get
            Dim formatted_value As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_TransDate", formatted_value) Then
                ' The month abbreviation comes from the thread's UI culture, so the same date
                ' prints differently under different UI languages.
                formatted_value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.InvoiceTransID_TransDate)
            End If
            Return formatted_value
        End Get
    End Property
    ''' <summary>
    ''' Override key "InvoiceTransID_TransDate"; fallback text key "TransDate" with default "Trans
    ''' Date".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Label() As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransDate", desc) Then
                desc = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            End If
            Return desc
        End Get
    End Property
    ''' <summary>
    ''' Visibility keyed by "InvoiceTransID_TransDate".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListModify Then

                        ' For a Date, Nothing means the type's default value, so only an unset
                        ' date hides the field in ListModify.
                        If InvoiceTransID_TransDate = Nothing Then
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


    ''' <summary>
    ''' Debtor Guid stored on the linked invoice. It is separate from the Debtor_* values, which
    ''' come from the debtor lookup.
    ''' </summary>
    <VSEditor("tblDLInvoice", "Debtor")>
    Public ReadOnly Property InvoiceTransID_Debtor As Guid

        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return InvoiceTransID_DLInvoiceLK?.Debtor
            End If
        End Get

    End Property

    ''' <summary>
    ''' Override key "InvoiceTransID_Debtor"; fallback text key and default are both "Debtor".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Debtor_Label() As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Debtor", desc) Then
                desc = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return desc
        End Get
    End Property
    ''' <summary>
    ''' Automatic shows the invoice's debtor in every view mode; only Hide or an unrecognised enum
    ''' value removes it.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListModify Then

                        Return True

                    Else

                        Return True

                    End If

                Case Else

                    Return False
            End Select
        End Get

    End Property


    ''' <summary>
    ''' Invoice total from the lookup; design mode returns 1.
    ''' </summary>
    <VSEditor("tblDLInvoice", "TransValue")>
    Public ReadOnly Property InvoiceTransID_TransValue As Decimal

        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            Else
                Return InvoiceTransID_DLInvoiceLK?.TransValue
            End If
        End Get

    End Property
    ''' <summary>
    ''' A user formatter wins. Otherwise the value uses the "c" currency format, which takes the
    ''' thread's formatting culture rather than the UI culture used for the date.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
        Get
            Dim formatted_value As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_TransValue", formatted_value) Then
                ' For example, 1234.5 under a British English culture becomes "£1,234.50", and
                ' under a US culture "$1,234.50".
                formatted_value = String.Format("{0:c}", Me.InvoiceTransID_TransValue)
            End If
            Return formatted_value
        End Get
    End Property
    ''' <summary>
    ''' Override key "InvoiceTransID_TransValue"; fallback text key "TransValue" with default "Trans
    ''' Value".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Label() As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_TransValue", desc) Then
                desc = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If
            Return desc
        End Get
    End Property
    ''' <summary>
    ''' Visibility keyed by "InvoiceTransID_TransValue".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_TransValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListModify Then
                        ' Decimal Nothing is 0, so in ListModify a value of 0.00 hides the field
                        ' while 0.01 or any negative amount shows it.
                        If InvoiceTransID_TransValue = Nothing Then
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


    ''' <summary>
    ''' Amount paid against the linked invoice; design mode returns 1.
    ''' </summary>
    <VSEditor("tblDLInvoice", "PaidValue")>
    Public ReadOnly Property InvoiceTransID_PaidValue As Decimal

        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            Else
                Return InvoiceTransID_DLInvoiceLK?.PaidValue
            End If
        End Get

    End Property
    ''' <summary>
    ''' Formatted the same way as TransValue: a user override first, then culture-dependent currency
    ''' text.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
        Get
            Dim formatted_value As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_PaidValue", formatted_value) Then
                formatted_value = String.Format("{0:c}", Me.InvoiceTransID_PaidValue)
            End If
            Return formatted_value
        End Get
    End Property
    ''' <summary>
    ''' Override key "InvoiceTransID_PaidValue"; fallback text key "PaidValue" with default "Paid
    ''' Value".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Label() As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_PaidValue", desc) Then
                desc = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
            End If
            Return desc
        End Get
    End Property
    ''' <summary>
    ''' Visibility keyed by "InvoiceTransID_PaidValue".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_PaidValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListModify Then
                        ' An unpaid invoice (0) is hidden in ListModify; any non-zero paid amount
                        ' is shown.
                        If InvoiceTransID_PaidValue = Nothing Then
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


    ''' <summary>
    ''' Single-character status code of the linked invoice; design mode returns "D".
    ''' </summary>
    <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
    Public ReadOnly Property InvoiceTransID_Status As String

        Get
            If Bootstrapper.isDesignMode Then
                Return "D"
            Else
                Return InvoiceTransID_DLInvoiceLK?.Status
            End If
        End Get

    End Property
    ''' <summary>
    ''' Turns the one-letter code into words unless a user formatter for "InvoiceTransID_Status"
    ''' supplies text.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Formatted As String
        Get
            Dim formatted_value As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_Status", formatted_value) Then
                ' Handles a missing lookup or null status up front, giving an empty string.
                If Me.InvoiceTransID_Status Is Nothing Then
                    formatted_value = ""
                Else
                    ' The match is case-sensitive: "D" gives "Disputed", "N" gives "Normal" and
                    ' "R" gives "Review", while lower-case "d" is not recognised.
                    Select Case Me.InvoiceTransID_Status
                        Case "D"
                            formatted_value = "Disputed"
                        Case "N"
                            formatted_value = "Normal"
                        Case "R"
                            formatted_value = "Review"
                        ' Any other code gives empty text rather than echoing the raw letter.
                        Case Else
                            formatted_value = ""
                    End Select
                End If
            End If
            Return formatted_value
        End Get
    End Property
    ''' <summary>
    ''' Override key "InvoiceTransID_Status"; fallback text key and default are both "Status".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Label() As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_Status", desc) Then
                desc = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return desc
        End Get
    End Property
    ''' <summary>
    ''' Visibility keyed by "InvoiceTransID_Status".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_Status")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListModify Then
                        ' The raw code is tested, not the formatted text, so an unrecognised
                        ' non-empty code still shows the field, even though its formatted text is
                        ' blank.
                        If InvoiceTransID_Status = "" Then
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


    ''' <summary>
    ''' Order number from the linked invoice, with a 50-character column limit on the attribute.
    ''' </summary>
    <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property InvoiceTransID_OrderNo As String

        Get
            If Bootstrapper.isDesignMode Then
                Return "(OrderNo Value)"
            Else
                Return InvoiceTransID_DLInvoiceLK?.OrderNo
            End If
        End Get

    End Property

    ''' <summary>
    ''' Override key "InvoiceTransID_OrderNo"; fallback text key "OrderNo" with default "Order No".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_OrderNo_Label() As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_OrderNo", desc) Then
                desc = EnsembleViewModel.GetTextString("OrderNo", "Order No")
            End If
            Return desc
        End Get
    End Property
    ''' <summary>
    ''' Visibility keyed by "InvoiceTransID_OrderNo".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_OrderNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListModify Then
                        ' An empty or Nothing order number hides the field in ListModify.
                        If InvoiceTransID_OrderNo = "" Then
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


    ''' <summary>
    ''' Invoice heading text, with a 255-character column limit on the attribute.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading As String

        Get
            If Bootstrapper.isDesignMode Then
                Return "(InvoiceHeading Value)"
            Else
                Return InvoiceTransID_DLInvoiceLK?.InvoiceHeading
            End If
        End Get

    End Property

    ''' <summary>
    ''' Override key "InvoiceTransID_InvoiceHeading"; fallback text key "InvoiceHeading" with
    ''' default "Invoice Heading".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label() As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceHeading", desc) Then
                desc = EnsembleViewModel.GetTextString("InvoiceHeading", "Invoice Heading")
            End If
            Return desc
        End Get
    End Property
    ''' <summary>
    ''' Visibility keyed by "InvoiceTransID_InvoiceHeading".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListModify Then
                        ' An empty or Nothing heading hides the field in ListModify.
                        If InvoiceTransID_InvoiceHeading = "" Then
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


    ''' <summary>
    ''' Nullable Guid for the invoice's academic year; a missing lookup and an unset column both
    ''' give no value.
    ''' </summary>
    <VSEditor("tblDLInvoice", "AcademicYear")>
    Public ReadOnly Property InvoiceTransID_AcademicYear As Guid?

        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return InvoiceTransID_DLInvoiceLK?.AcademicYear
            End If
        End Get

    End Property

    ''' <summary>
    ''' Override key "InvoiceTransID_AcademicYear"; fallback text key "AcademicYear" with default
    ''' "Academic Year".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_AcademicYear_Label() As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_AcademicYear", desc) Then
                desc = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            End If
            Return desc
        End Get
    End Property
    ''' <summary>
    ''' Visibility keyed by "InvoiceTransID_AcademicYear".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListModify Then
                        ' As with the contact ID, HasValue decides emptiness, so any stored Guid
                        ' shows the field.
                        If Not InvoiceTransID_AcademicYear.HasValue Then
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


    ''' <summary>
    ''' Nullable byte holding the invoice type; design mode returns 1.
    ''' </summary>
    <VSEditor("tblDLInvoice", "InvoiceType")>
    Public ReadOnly Property InvoiceTransID_InvoiceType As Byte?

        Get
            If Bootstrapper.isDesignMode Then
                Return CByte(1)
            Else
                Return InvoiceTransID_DLInvoiceLK?.InvoiceType
            End If
        End Get

    End Property
    ''' <summary>
    ''' Unless a user formatter exists, the byte is matched against the InvoiceType enum members and
    ''' mapped to readable text.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
        Get
            Dim formatted_value As String = ""
            If Not UserGetFormattedValue("InvoiceTransID_InvoiceType", formatted_value) Then
                ' The Select compares a nullable byte. A value with no match, including an empty
                ' Byte?, falls through to Case Else.
                Select Case Me.InvoiceTransID_InvoiceType
                    Case InvoiceType.PupilCharge
                        formatted_value = "Pupil Charge"
                    Case InvoiceType.Audition
                        formatted_value = "Audition"
                    Case InvoiceType.Event
                        formatted_value = "Event"
                    Case InvoiceType.Study
                        formatted_value = "Study"
                    Case InvoiceType.ExamsSessions
                        formatted_value = "Exams Sessions"
                    Case InvoiceType.GroupMembership
                        formatted_value = "Group Membership"
                    Case InvoiceType.HireCharge
                        formatted_value = "Hire Charge"
                    ' Unknown or missing types give empty text.
                    Case Else
                        formatted_value = ""
                End Select
            End If
            Return formatted_value
        End Get
    End Property
    ''' <summary>
    ''' Override key "InvoiceTransID_InvoiceType"; fallback text key "InvoiceType" with default
    ''' "Invoice Type".
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Label() As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID_InvoiceType", desc) Then
                desc = EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
            End If
            Return desc
        End Get
    End Property
    ''' <summary>
    ''' Automatic always shows the invoice type, even when it has no value or no matching enum
    ''' member; only Hide or an unrecognised visibility result hides it.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show

                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ListModify Then

                        Return True

                    Else

                        Return True

                    End If

                Case Else

                    Return False
            End Select
        End Get

    End Property

End Class
