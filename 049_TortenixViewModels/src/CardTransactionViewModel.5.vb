' Exposes the fields of the card transaction that this item's ParentCardTransaction key points to
' as read-only properties, each paired with a label, a visibility flag and, for the date and money
' fields, formatted text. Every field getter reads ParentCardTransaction_CardTransactionLK. That
' property starts a background load when the cached lookup's ID differs from the key, and always
' returns the cache as it stands. While no lookup is held, each field yields its type's default
' value. Labels, formatting and visibility first ask user-code hooks keyed by property name and
' fall back to built-in rules, while design mode returns fixed placeholder values.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class CardTransactionViewModel
Inherits ListModifyItemBaseViewModel

    '------------------------------------------------------------------------------------
#Region "Lookup Classes"

#Region "ParentCardTransaction_CardTransactionLK"

    ''' <summary>
    ''' Cached lookup view model for the parent transaction. The getter does not wait for any load,
    ''' so straight after the key changes a read can yield Nothing or the lookup for the previous
    ''' parent. Callers therefore cannot count on the value matching the key on the same call. The
    ''' setter works in the other direction: assigning a lookup pushes its ID into the key.
    ''' </summary>
    Public Property ParentCardTransaction_CardTransactionLK As LKCardTransactionViewModel
        Get
            ' lazy loader
            If ParentCardTransaction IsNot Nothing AndAlso (m_ParentCardTransaction_CardTransactionLK Is Nothing OrElse m_ParentCardTransaction_CardTransactionLK.ID <> ParentCardTransaction) Then
                ' Reached only when a key is set and the cache is empty or holds a different ID. A
                ' null key skips loading, and this getter does not clear the field in that case.
                ' Each read made while the mismatch lasts starts another task. The field getters
                ' below read this property twice per call, so several loads can be running at
                ' once.
                Dim loadTask As System.Threading.Tasks.Task = System.Threading.Tasks.Task.Run(Async Function()

                                                ' The task is neither awaited nor waited on, so the
                                                ' caller of the getter never sees the loader finish
                                                ' or any exception it throws.
                                                Await EnsureParentCardTransaction_CardTransactionLKLoaded()

                                            End Function)
            End If
            ' This is the field's current value, not the result of the task that may have just
            ' been started.
            Return m_ParentCardTransaction_CardTransactionLK
        End Get
        Set(value As LKCardTransactionViewModel)
            ' Stored before the comparison, so a lookup whose ID already matches the key still
            ' replaces the cached instance, just without marking anything modified.
            m_ParentCardTransaction_CardTransactionLK = value
            ' Only a non-null lookup with a different ID changes the key. Assigning Nothing
            ' empties the cache and leaves ParentCardTransaction unchanged, so the next read
            ' starts a reload if a key is set.
            If m_ParentCardTransaction_CardTransactionLK IsNot Nothing AndAlso (ParentCardTransaction Is Nothing OrElse ParentCardTransaction <> m_ParentCardTransaction_CardTransactionLK.ID) Then
                ' Once the key equals the lookup's ID, the getter's mismatch test fails on later
                ' reads, so a lookup assigned this way never triggers a background load.
                ParentCardTransaction = m_ParentCardTransaction_CardTransactionLK.ID
                ' An attached item reports the change on its owning collection instead of on
                ' itself. A detached item flags only its own Modified.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    ' base property
    Public ReadOnly Property ParentCardTransaction_DisplayName As String
        Get
            ' Design surfaces get fixed placeholder text, so no lookup or load is needed to render
            ' them.
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' Yields the lookup's DisplayName, or Nothing while no lookup is held, for example
                ' before the load for a newly set key has stored one.
                Return If(ParentCardTransaction_CardTransactionLK Is Nothing, Nothing, ParentCardTransaction_CardTransactionLK.DisplayName)
            End If
        End Get
    End Property

    ' fields
    <VSEditor("tblCardTransaction", "Debtor")>
    Public ReadOnly Property ParentCardTransaction_Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' For this non-nullable Guid, the Nothing branch becomes the default Guid, so
                ' callers cannot tell an unloaded parent from a debtor stored with that default.
                Return If(ParentCardTransaction_CardTransactionLK Is Nothing, Nothing, ParentCardTransaction_CardTransactionLK.Debtor)
            End If
        End Get
    End Property

    ' Generate default label text from description
    Public ReadOnly Property ParentCardTransaction_Debtor_Label As String
        Get
            ' Starts empty and is returned only when the hook reports that it supplied a label.
            Dim dsc As String = ""
            ' The hook receives the full property name through NameOf, so renaming the property
            ' changes the key that user code must match. When the hook returns False, the text
            ' lookup gets the column name as its key and spaced English text as its fallback.
            If Not UserGetLabelDsc(NameOf(ParentCardTransaction_Debtor), dsc) Then
                Return EnsembleViewModel.GetTextString("Debtor", "Debtor")
            Else
                Return dsc
            End If
        End Get
    End Property

    ' return true/false if you want to display a {Field}_Visible field to user code for logic processing
    Public ReadOnly Property ParentCardTransaction_Debtor_Visible As Boolean
        Get
            ' User code decides first: ForceHidden and ForceVisible override everything, and
            ' UseDefault applies the built-in rule. Any value matching none of the three cases
            ' leaves the Select with no Return, and the getter yields False, the Boolean default.
            Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_Debtor))
                Case CheckVisibilityEnum.ForceHidden
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True
                ' For Debtor both view-mode branches return True, so under UseDefault the field
                ' shows in every mode, even when no lookup is loaded.
                Case CheckVisibilityEnum.UseDefault
                    ' default logic
                    If ViewMode = ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The parent's transaction date. Without a lookup, Nothing becomes Date.MinValue, which the
    ''' Visible property treats as absent but the Formatted property still prints as a real date.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransDate")>
    Public ReadOnly Property ParentCardTransaction_TransDate As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Because Date is not nullable, an unloaded parent reads as Date.MinValue rather
                ' than as an empty value.
                Return If(ParentCardTransaction_CardTransactionLK Is Nothing, Nothing, ParentCardTransaction_CardTransactionLK.TransDate)
            End If
        End Get
    End Property

    ' Generate default formatted text
    Public ReadOnly Property ParentCardTransaction_TransDate_Formatted As String
        Get
            Dim dsc As String = ""
            ' When the hook returns True, its text is used unchanged. Otherwise the date is
            ' formatted with the UI culture, so month abbreviations follow the display language.
            If Not UserGetFormattedValue(NameOf(ParentCardTransaction_TransDate), dsc) Then
                ' The pattern gives a two-digit day, an abbreviated month and a two-digit year.
                ' For example, the ninth of March in an English UI culture renders as 09-Mar
                ' followed by the year's last two digits.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ParentCardTransaction_TransDate)
            Else
                Return dsc
            End If
        End Get
    End Property

    ' Generate default label text from description
    Public ReadOnly Property ParentCardTransaction_TransDate_Label As String
        Get
            Dim dsc As String = ""
            ' The hook key here is the full name ParentCardTransaction_TransDate, while the text
            ' lookup key is the bare column name TransDate, so the two sources are keyed
            ' differently.
            If Not UserGetLabelDsc(NameOf(ParentCardTransaction_TransDate), dsc) Then
                Return EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            Else
                Return dsc
            End If
        End Get
    End Property

    ' return true/false if you want to display a {Field}_Visible field to user code for logic processing
    Public ReadOnly Property ParentCardTransaction_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_TransDate))
                Case CheckVisibilityEnum.ForceHidden
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' default logic
                    If ViewMode = ViewModeEnum.Edit Then
                        ' visible if has a value
                        If ParentCardTransaction_TransDate = Nothing Then
                            ' Comparing a Date with Nothing tests for Date.MinValue. In edit mode
                            ' this hides both an unloaded parent and a date actually stored as
                            ' that minimum.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside edit mode the date is shown even when it is Date.MinValue.
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The parent's amount. With no lookup, the Nothing branch becomes 0 for this non-nullable
    ''' Decimal.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransValue")>
    Public ReadOnly Property ParentCardTransaction_TransValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Return If(ParentCardTransaction_CardTransactionLK Is Nothing, Nothing, ParentCardTransaction_CardTransactionLK.TransValue)
            End If
        End Get
    End Property

    ' Generate default formatted text
    Public ReadOnly Property ParentCardTransaction_TransValue_Formatted As String
        Get
            Dim dsc As String = ""
            If Not UserGetFormattedValue(NameOf(ParentCardTransaction_TransValue), dsc) Then
                ' Without a provider, {0:c} uses the thread's current culture, not the UI culture
                ' used for TransDate. So 12.5 renders as 12.50 with that culture's currency symbol
                ' and placement, and an unloaded parent renders as a zero amount rather than
                ' blank.
                Return String.Format("{0:c}", ParentCardTransaction_TransValue)
            Else
                Return dsc
            End If
        End Get
    End Property

    ' Generate default label text from description
    Public ReadOnly Property ParentCardTransaction_TransValue_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc(NameOf(ParentCardTransaction_TransValue), dsc) Then
                Return EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            Else
                Return dsc
            End If
        End Get
    End Property

    ' return true/false if you want to display a {Field}_Visible field to user code for logic processing
    Public ReadOnly Property ParentCardTransaction_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_TransValue))
                Case CheckVisibilityEnum.ForceHidden
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' default logic
                    If ViewMode = ViewModeEnum.Edit Then
                        ' visible if has a value
                        If ParentCardTransaction_TransValue = Nothing Then
                            ' Comparing a Decimal with Nothing tests for 0, so in edit mode a
                            ' genuine zero-value transaction is hidden just like a missing lookup.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Behaves like Debtor: a missing lookup yields the default Guid, indistinguishable from a
    ''' stored default.
    ''' </summary>
    <VSEditor("tblCardTransaction", "InvoiceTransID")>
    Public ReadOnly Property ParentCardTransaction_InvoiceTransID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(ParentCardTransaction_CardTransactionLK Is Nothing, Nothing, ParentCardTransaction_CardTransactionLK.InvoiceTransID)
            End If
        End Get
    End Property

    ' Generate default label text from description
    Public ReadOnly Property ParentCardTransaction_InvoiceTransID_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc(NameOf(ParentCardTransaction_InvoiceTransID), dsc) Then
                Return EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            Else
                Return dsc
            End If
        End Get
    End Property

    ' return true/false if you want to display a {Field}_Visible field to user code for logic processing
    Public ReadOnly Property ParentCardTransaction_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_InvoiceTransID))
                Case CheckVisibilityEnum.ForceHidden
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' default logic
                    If ViewMode = ViewModeEnum.Edit Then
                        ' Both branches return True, so under UseDefault InvoiceTransID shows in
                        ' every view mode, loaded or not.
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text limited to 100 characters by the attribute. A missing lookup yields Nothing, not an
    ''' empty string.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardTransRef", MaxLength:=100)>
    Public ReadOnly Property ParentCardTransaction_CardTransRef As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(CardTransRef Value)"
            Else
                ' Strings need no conversion from Nothing, so callers that use string members must
                ' check for Nothing themselves.
                Return If(ParentCardTransaction_CardTransactionLK Is Nothing, Nothing, ParentCardTransaction_CardTransactionLK.CardTransRef)
            End If
        End Get
    End Property

    ' Generate default label text from description
    Public ReadOnly Property ParentCardTransaction_CardTransRef_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc(NameOf(ParentCardTransaction_CardTransRef), dsc) Then
                Return EnsembleViewModel.GetTextString("CardTransRef", "Card Trans Ref")
            Else
                Return dsc
            End If
        End Get
    End Property

    ' return true/false if you want to display a {Field}_Visible field to user code for logic processing
    Public ReadOnly Property ParentCardTransaction_CardTransRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_CardTransRef))
                Case CheckVisibilityEnum.ForceHidden
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' default logic
                    If ViewMode = ViewModeEnum.Edit Then
                        ' visible if has a value
                        If ParentCardTransaction_CardTransRef = "" Then
                            ' VB string equality treats Nothing as equal to "", so in edit mode an
                            ' unloaded lookup and an empty reference both hide the field.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text limited to 50 characters by the attribute. Like the other string fields, it is Nothing
    ''' until a lookup is held.
    ''' </summary>
    <VSEditor("tblCardTransaction", "AuthorisationCode", MaxLength:=50)>
    Public ReadOnly Property ParentCardTransaction_AuthorisationCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AuthorisationCode Value)"
            Else
                Return If(ParentCardTransaction_CardTransactionLK Is Nothing, Nothing, ParentCardTransaction_CardTransactionLK.AuthorisationCode)
            End If
        End Get
    End Property

    ' Generate default label text from description
    Public ReadOnly Property ParentCardTransaction_AuthorisationCode_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc(NameOf(ParentCardTransaction_AuthorisationCode), dsc) Then
                Return EnsembleViewModel.GetTextString("AuthorisationCode", "Authorisation Code")
            Else
                Return dsc
            End If
        End Get
    End Property

    ' return true/false if you want to display a {Field}_Visible field to user code for logic processing
    Public ReadOnly Property ParentCardTransaction_AuthorisationCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_AuthorisationCode))
                Case CheckVisibilityEnum.ForceHidden
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' default logic
                    If ViewMode = ViewModeEnum.Edit Then
                        ' visible if has a value
                        If ParentCardTransaction_AuthorisationCode = "" Then
                            ' Hidden in edit mode when the code is Nothing or empty. Any non-empty
                            ' text, even whitespace, counts as a value.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text limited to 50 characters by the attribute. The value is passed through from the lookup
    ''' as is, with no transformation here.
    ''' </summary>
    <VSEditor("tblCardTransaction", "SecurityKey", MaxLength:=50)>
    Public ReadOnly Property ParentCardTransaction_SecurityKey As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SecurityKey Value)"
            Else
                Return If(ParentCardTransaction_CardTransactionLK Is Nothing, Nothing, ParentCardTransaction_CardTransactionLK.SecurityKey)
            End If
        End Get
    End Property

    ' Generate default label text from description
    Public ReadOnly Property ParentCardTransaction_SecurityKey_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc(NameOf(ParentCardTransaction_SecurityKey), dsc) Then
                Return EnsembleViewModel.GetTextString("SecurityKey", "Security Key")
            Else
                Return dsc
            End If
        End Get
    End Property

    ' return true/false if you want to display a {Field}_Visible field to user code for logic processing
    Public ReadOnly Property ParentCardTransaction_SecurityKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_SecurityKey))
                Case CheckVisibilityEnum.ForceHidden
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' default logic
                    If ViewMode = ViewModeEnum.Edit Then
                        ' visible if has a value
                        If ParentCardTransaction_SecurityKey = "" Then
                            ' The same empty test as the other string fields, so an unloaded
                            ' parent hides this field in edit mode.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text limited to 50 characters by the attribute, copied straight from the lookup.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CustomerRef", MaxLength:=50)>
    Public ReadOnly Property ParentCardTransaction_CustomerRef As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(CustomerRef Value)"
            Else
                Return If(ParentCardTransaction_CardTransactionLK Is Nothing, Nothing, ParentCardTransaction_CardTransactionLK.CustomerRef)
            End If
        End Get
    End Property

    ' Generate default label text from description
    Public ReadOnly Property ParentCardTransaction_CustomerRef_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc(NameOf(ParentCardTransaction_CustomerRef), dsc) Then
                Return EnsembleViewModel.GetTextString("CustomerRef", "Customer Ref")
            Else
                Return dsc
            End If
        End Get
    End Property

    ' return true/false if you want to display a {Field}_Visible field to user code for logic processing
    Public ReadOnly Property ParentCardTransaction_CustomerRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_CustomerRef))
                Case CheckVisibilityEnum.ForceHidden
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' default logic
                    If ViewMode = ViewModeEnum.Edit Then
                        ' visible if has a value
                        If ParentCardTransaction_CustomerRef = "" Then
                            ' In edit mode an empty or missing customer reference hides the field.
                            ' Every other view mode shows it.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Held as a String, so leading zeros survive. For example, 0042 stays four characters, which
    ''' matches the attribute's MaxLength of 4.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Last4Digits", MaxLength:=4)>
    Public ReadOnly Property ParentCardTransaction_Last4Digits As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Last4Digits Value)"
            Else
                Return If(ParentCardTransaction_CardTransactionLK Is Nothing, Nothing, ParentCardTransaction_CardTransactionLK.Last4Digits)
            End If
        End Get
    End Property

    ' Generate default label text from description
    Public ReadOnly Property ParentCardTransaction_Last4Digits_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc(NameOf(ParentCardTransaction_Last4Digits), dsc) Then
                Return EnsembleViewModel.GetTextString("Last4Digits", "Last 4Digits")
            Else
                Return dsc
            End If
        End Get
    End Property

    ' return true/false if you want to display a {Field}_Visible field to user code for logic processing
    Public ReadOnly Property ParentCardTransaction_Last4Digits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_Last4Digits))
                Case CheckVisibilityEnum.ForceHidden
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' default logic
                    If ViewMode = ViewModeEnum.Edit Then
                        ' visible if has a value
                        If ParentCardTransaction_Last4Digits = "" Then
                            ' Hidden in edit mode only when empty or Nothing. The string's length
                            ' and content are not checked here.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text limited to 50 characters by the attribute. This code gives its values no meaning and
    ''' only passes them through.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardType", MaxLength:=50)>
    Public ReadOnly Property ParentCardTransaction_CardType As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(CardType Value)"
            Else
                Return If(ParentCardTransaction_CardTransactionLK Is Nothing, Nothing, ParentCardTransaction_CardTransactionLK.CardType)
            End If
        End Get
    End Property

    ' Generate default label text from description
    Public ReadOnly Property ParentCardTransaction_CardType_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc(NameOf(ParentCardTransaction_CardType), dsc) Then
                Return EnsembleViewModel.GetTextString("CardType", "Card Type")
            Else
                Return dsc
            End If
        End Get
    End Property

    ' return true/false if you want to display a {Field}_Visible field to user code for logic processing
    Public ReadOnly Property ParentCardTransaction_CardType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_CardType))
                Case CheckVisibilityEnum.ForceHidden
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' default logic
                    If ViewMode = ViewModeEnum.Edit Then
                        ' visible if has a value
                        If ParentCardTransaction_CardType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text of at most five characters per the attribute. It is a String rather than a Date, so
    ''' nothing here parses it, and visibility only tests for empty.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Expires", MaxLength:=5)>
    Public ReadOnly Property ParentCardTransaction_Expires As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Expires Value)"
            Else
                Return If(ParentCardTransaction_CardTransactionLK Is Nothing, Nothing, ParentCardTransaction_CardTransactionLK.Expires)
            End If
        End Get
    End Property

    ' Generate default label text from description
    Public ReadOnly Property ParentCardTransaction_Expires_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc(NameOf(ParentCardTransaction_Expires), dsc) Then
                Return EnsembleViewModel.GetTextString("Expires", "Expires")
            Else
                Return dsc
            End If
        End Get
    End Property

    ' return true/false if you want to display a {Field}_Visible field to user code for logic processing
    Public ReadOnly Property ParentCardTransaction_Expires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_Expires))
                Case CheckVisibilityEnum.ForceHidden
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' default logic
                    If ViewMode = ViewModeEnum.Edit Then
                        ' visible if has a value
                        If ParentCardTransaction_Expires = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A single character per the attribute. This code gives its values no meaning and only hides
    ''' the field in edit mode when it is empty.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Status", MaxLength:=1)>
    Public ReadOnly Property ParentCardTransaction_Status As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Status Value)"
            Else
                Return If(ParentCardTransaction_CardTransactionLK Is Nothing, Nothing, ParentCardTransaction_CardTransactionLK.Status)
            End If
        End Get
    End Property

    ' Generate default label text from description
    Public ReadOnly Property ParentCardTransaction_Status_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc(NameOf(ParentCardTransaction_Status), dsc) Then
                Return EnsembleViewModel.GetTextString("Status", "Status")
            Else
                Return dsc
            End If
        End Get
    End Property

    ' return true/false if you want to display a {Field}_Visible field to user code for logic processing
    Public ReadOnly Property ParentCardTransaction_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_Status))
                Case CheckVisibilityEnum.ForceHidden
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' default logic
                    If ViewMode = ViewModeEnum.Edit Then
                        ' visible if has a value
                        If ParentCardTransaction_Status = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free text of up to 250 characters per the attribute, returned unchanged from the lookup.
    ''' </summary>
    <VSEditor("tblCardTransaction", "StatusDetail", MaxLength:=250)>
    Public ReadOnly Property ParentCardTransaction_StatusDetail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(StatusDetail Value)"
            Else
                Return If(ParentCardTransaction_CardTransactionLK Is Nothing, Nothing, ParentCardTransaction_CardTransactionLK.StatusDetail)
            End If
        End Get
    End Property

    ' Generate default label text from description
    Public ReadOnly Property ParentCardTransaction_StatusDetail_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc(NameOf(ParentCardTransaction_StatusDetail), dsc) Then
                Return EnsembleViewModel.GetTextString("StatusDetail", "Status Detail")
            Else
                Return dsc
            End If
        End Get
    End Property

    ' return true/false if you want to display a {Field}_Visible field to user code for logic processing
    Public ReadOnly Property ParentCardTransaction_StatusDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_StatusDetail))
                Case CheckVisibilityEnum.ForceHidden
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' default logic
                    If ViewMode = ViewModeEnum.Edit Then
                        ' visible if has a value
                        If ParentCardTransaction_StatusDetail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' With no lookup, the Nothing branch becomes 0, which is neither Payment (1) nor Refund (2) in
    ''' the enum below.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransType")>
    Public ReadOnly Property ParentCardTransaction_TransType As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Return If(ParentCardTransaction_CardTransactionLK Is Nothing, Nothing, ParentCardTransaction_CardTransactionLK.TransType)
            End If
        End Get
    End Property

    ' Generate default label text from description
    Public ReadOnly Property ParentCardTransaction_TransType_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc(NameOf(ParentCardTransaction_TransType), dsc) Then
                Return EnsembleViewModel.GetTextString("TransType", "Trans Type")
            Else
                Return dsc
            End If
        End Get
    End Property

    ' return true/false if you want to display a {Field}_Visible field to user code for logic processing
    Public ReadOnly Property ParentCardTransaction_TransType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_TransType))
                Case CheckVisibilityEnum.ForceHidden
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' default logic
                    If ViewMode = ViewModeEnum.Edit Then
                        ' visible if has a value
                        If ParentCardTransaction_TransType = Nothing Then
                            ' In edit mode a TransType of 0, whether unloaded or stored, counts as
                            ' no value and hides the field.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A missing lookup and a stored TransNo of 0 both read as 0 here, so callers cannot tell them
    ''' apart.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransNo")>
    Public ReadOnly Property ParentCardTransaction_TransNo As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Return If(ParentCardTransaction_CardTransactionLK Is Nothing, Nothing, ParentCardTransaction_CardTransactionLK.TransNo)
            End If
        End Get
    End Property

    ' Generate default label text from description
    Public ReadOnly Property ParentCardTransaction_TransNo_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc(NameOf(ParentCardTransaction_TransNo), dsc) Then
                Return EnsembleViewModel.GetTextString("TransNo", "Trans No")
            Else
                Return dsc
            End If
        End Get
    End Property

    ' return true/false if you want to display a {Field}_Visible field to user code for logic processing
    Public ReadOnly Property ParentCardTransaction_TransNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_TransNo))
                Case CheckVisibilityEnum.ForceHidden
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' default logic
                    If ViewMode = ViewModeEnum.Edit Then
                        ' visible if has a value
                        If ParentCardTransaction_TransNo = Nothing Then
                            ' Because of that, a transaction whose number is 0 is hidden in edit
                            ' mode exactly like an unloaded one.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The parent's own parent key. Since one operand of If is a Guid?, the result stays nullable,
    ''' and a missing lookup gives a Guid? without a value rather than a default Guid.
    ''' </summary>
    <VSEditor("tblCardTransaction", "ParentCardTransaction")>
    Public ReadOnly Property ParentCardTransaction_ParentCardTransaction As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(ParentCardTransaction_CardTransactionLK Is Nothing, Nothing, ParentCardTransaction_CardTransactionLK.ParentCardTransaction)
            End If
        End Get
    End Property

    ' Generate default label text from description
    Public ReadOnly Property ParentCardTransaction_ParentCardTransaction_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc(NameOf(ParentCardTransaction_ParentCardTransaction), dsc) Then
                Return EnsembleViewModel.GetTextString("ParentCardTransaction", "Parent Card Transaction")
            Else
                Return dsc
            End If
        End Get
    End Property

    ' return true/false if you want to display a {Field}_Visible field to user code for logic processing
    Public ReadOnly Property ParentCardTransaction_ParentCardTransaction_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_ParentCardTransaction))
                Case CheckVisibilityEnum.ForceHidden
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' default logic
                    If ViewMode = ViewModeEnum.Edit Then
                        ' visible if has a value
                        If Not ParentCardTransaction_ParentCardTransaction.HasValue Then
                            ' Tested with HasValue because the property is nullable. In edit mode
                            ' it hides for a missing lookup and for a parent that has no parent of
                            ' its own.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The amount already refunded on the parent. It reads 0 with no lookup, the same as a parent
    ''' with nothing refunded.
    ''' </summary>
    <VSEditor("tblCardTransaction", "RefundedValue")>
    Public ReadOnly Property ParentCardTransaction_RefundedValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Return If(ParentCardTransaction_CardTransactionLK Is Nothing, Nothing, ParentCardTransaction_CardTransactionLK.RefundedValue)
            End If
        End Get
    End Property

    ' Generate default formatted text
    Public ReadOnly Property ParentCardTransaction_RefundedValue_Formatted As String
        Get
            Dim dsc As String = ""
            If Not UserGetFormattedValue(NameOf(ParentCardTransaction_RefundedValue), dsc) Then
                ' Same currency formatting as TransValue, using the current culture rather than
                ' the UI culture. An unloaded parent therefore shows as a zero amount.
                Return String.Format("{0:c}", ParentCardTransaction_RefundedValue)
            Else
                Return dsc
            End If
        End Get
    End Property

    ' Generate default label text from description
    Public ReadOnly Property ParentCardTransaction_RefundedValue_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc(NameOf(ParentCardTransaction_RefundedValue), dsc) Then
                Return EnsembleViewModel.GetTextString("RefundedValue", "Refunded Value")
            Else
                Return dsc
            End If
        End Get
    End Property

    ' return true/false if you want to display a {Field}_Visible field to user code for logic processing
    Public ReadOnly Property ParentCardTransaction_RefundedValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ParentCardTransaction_RefundedValue))
                Case CheckVisibilityEnum.ForceHidden
                    Return False
                Case CheckVisibilityEnum.ForceVisible
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    ' default logic
                    If ViewMode = ViewModeEnum.Edit Then
                        ' visible if has a value
                        If ParentCardTransaction_RefundedValue = Nothing Then
                            ' In edit mode a refunded value of 0 hides the field, so an unrefunded
                            ' parent and a missing lookup look the same.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

#End Region

#End Region

    ''' <summary>
    ''' Builds a sample item for designers. Each read creates a new instance with a fresh empty
    ''' collection and a new blank CardTransactionModel, so nothing is shared between reads and
    ''' changes to one sample do not reach the next.
    ''' </summary>
    Public Shared ReadOnly Property CardTransactionViewModel_DesignMode As CardTransactionViewModel
        Get
            Dim x As New CardTransactionViewModel(New CardTransactionViewModelCollection, True)

            ' The model is assigned only after the constructor has run, so during construction the
            ' sample has no model from this code.
            x.ItemModelBase = New CardTransactionModel

            Return x
        End Get
    End Property

    ''' <summary>
    ''' The kinds of card transaction held in TransType.
    ''' </summary>
    Public Enum PaymentCardTransactionType
        ''' <summary>
        ''' These are the values expected in TransType. TransactionDsc checks only for Payment, so
        ''' Refund is never compared directly.
        ''' </summary>
        Payment = 1
        Refund = 2
    End Enum

    ''' <summary>
    ''' Describes this item's own TransType, not the parent's. Only 1 gets the payment text. Every
    ''' other value gets the refund text: 2, an unset 0, or any out-of-range number. For example,
    ''' TransType 0 displays as Refund.
    ''' </summary>
    Public ReadOnly Property TransactionDsc As String
        Get
            Select Case TransType
                Case PaymentCardTransactionType.Payment
                    ' The first argument is the language key and the second is the fallback text
                    ' used when no translation is found.
                    Return Language.GetLanguageString("CardTransactionPayment", "Payment")
                Case Else
                    Return Language.GetLanguageString("CardTransactionRefund", "Refund")
            End Select
        End Get
    End Property

End Class
