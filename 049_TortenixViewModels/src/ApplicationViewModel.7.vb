' Exposes read-only fields of two related lookup records on the application view model, plus a
' filtered subject list. For the interest source, a getter resolves the lookup item on the calling
' thread and caches it against the current key. It looks first to the parent record card, then to
' the parent collection's lookup list, then to the object's own list. For the card transaction, a
' getter queues a background proxy fetch and returns whatever item is already cached. Every field
' property reads through one of these two getters, so any read may start that resolution. Each
' field also has a Label property (user override first, then localized text) and a Visible
' property driven by the user visibility code and the view mode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class ApplicationViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Tries the generic available-lookup helper first and falls back to SubjectLK only when the
    ''' helper returns Nothing. An empty result from the helper is still returned, as an empty list,
    ''' and does not fall through. Returns Nothing when both sources are absent, so bindings must
    ''' cope with a null list.
    ''' </summary>
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            Dim lk = GetAvailableLK(Of LKSubjectViewModel)()
            If lk IsNot Nothing Then
                ' ToList builds a new list on every read, so callers get a fresh instance each
                ' time rather than a shared one.
                Return lk.ToList
            End If
            ' Fallback path: the filter runs again on each read, so a subject archived since the
            ' last read drops out of the next result.
            If SubjectLK IsNot Nothing Then
                ' A subject qualifies unless it is archived.
                Return SubjectLK.Where(Function(i) Not i.Archive).ToList
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Resolves the lookup item for the InterestSource key and caches it in
    ''' m_InterestSource_InterestSourceLK. The setter writes a chosen item's ID back into
    ''' InterestSource and flags the record as modified.
    ''' </summary>
    Public Property InterestSource_InterestSourceLK As LKInterestSourceViewModel
        Get
            ' A missing key skips every branch below and ends at the final Return Nothing, even
            ' when a cached item remains.
            If InterestSource IsNot Nothing Then
                ' The test uses GetType Is, so only a parent record card whose runtime type is
                ' exactly InterestSourceViewModel qualifies, not a subclass. In that case the
                ' parent's own lookup item is returned without consulting InterestSource or the
                ' cache.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(InterestSourceViewModel) Then
                    'Return the item from InterestSource sub record
                    Return CType(ParentCollection.ParentRecordCardViewModel, InterestSourceViewModel).LKInterestSourceViewModel

                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.InterestSourceLK Is Nothing Then
                    'During load and unload process do nothing
                    Return Nothing

                ElseIf ParentCollection Is Nothing AndAlso InterestSourceLK Is Nothing Then
                    'During load and unload process do nothing
                    Return Nothing

                End If

                ' The cache is reused only while its ID still equals InterestSource. Example: the
                ' cache holds the item with ID A and InterestSource changes to B. The cache is
                ' cleared, the list is scanned and B's item is stored, so the next read with B
                ' skips the scan.
                If m_InterestSource_InterestSourceLK Is Nothing OrElse m_InterestSource_InterestSourceLK.ID <> InterestSource Then
                    ' Clearing first means that when no item matches, the getter returns Nothing
                    ' rather than the stale item for the old key.
                    m_InterestSource_InterestSourceLK = Nothing
                    'Find the Lookup Viewmodel and set the cache variable
                    If ParentCollection IsNot Nothing Then
                        ' The parent collection's list is used whenever a parent collection
                        ' exists; the object's own InterestSourceLK is used only when it stands
                        ' alone. Both lists have already been checked for Nothing by the branches
                        ' above before either loop runs.
                        For Each rec In ParentCollection.InterestSourceLK
                            ' Linear search that stops at the first match, so duplicate IDs in the
                            ' list resolve to the earliest entry.
                            If rec.ID = InterestSource Then
                                m_InterestSource_InterestSourceLK = rec
                                Exit For
                            End If
                        Next
                    Else
                        For Each rec In InterestSourceLK
                            If rec.ID = InterestSource Then
                                m_InterestSource_InterestSourceLK = rec
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' May still be Nothing when the key matches no entry in the chosen list.
                Return m_InterestSource_InterestSourceLK
            End If
            Return Nothing
        End Get
        Set(value As LKInterestSourceViewModel)
            ' The cache is overwritten before the comparison, so assigning Nothing clears the
            ' cached item but leaves InterestSource and the modified flags unchanged.
            m_InterestSource_InterestSourceLK = value
            ' If InterestSource is a nullable value, comparing it with <> against Nothing yields
            ' Nothing, which If treats as False. The explicit Is Nothing test lets the first
            ' selection onto an empty key be written. Selecting the item that already matches the
            ' key changes nothing and marks nothing modified.
            If m_InterestSource_InterestSourceLK IsNot Nothing AndAlso (InterestSource <> m_InterestSource_InterestSourceLK.ID OrElse InterestSource Is Nothing) Then
                InterestSource = m_InterestSource_InterestSourceLK.ID
                ' An attached record reports the change through its parent collection's Modified
                ' flag; a detached record flags itself instead.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' The With block evaluates the lookup getter once, so the cache check or list scan runs once
    ''' per read. Returns Nothing when no item resolves.
    ''' </summary>
    Public Overloads ReadOnly Property InterestSource_DisplayName As String
        Get
            ' Design mode returns a placeholder so the designer shows text without resolving any
            ' lookup.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"

            With InterestSource_InterestSourceLK
                If .IsNotNull Then Return .DisplayName
            End With
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the tblInterestSource table, its InterestSourceDsc column and a maximum
    ''' length of 100 for this value.
    ''' </summary>
    <VSEditor("tblInterestSource", "InterestSourceDsc", MaxLength:=100)>
    Public Overloads ReadOnly Property InterestSource_InterestSourceDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(InterestSourceDsc Value)"

            With InterestSource_InterestSourceLK
                If .IsNotNull Then Return .InterestSourceDsc
            End With
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Label lookup uses two keys: the prefixed property name for a user override, then the bare
    ''' column name for localized text with Interest Source passed as the default. UserGetLabelDsc
    ''' fills strCode by reference only when it reports success.
    ''' </summary>
    Public ReadOnly Property InterestSource_InterestSourceDsc_Label As String
        Get
            Dim strCode As String = ""
            If Not UserGetLabelDsc("InterestSource_InterestSourceDsc", strCode) Then
                strCode = EnsembleViewModel.GetTextString("InterestSourceDsc", "Interest Source")
            End If

            Return strCode
        End Get
    End Property


    ''' <summary>
    ''' Forced codes win outright. ShowWhenModified hides the field only in View mode when the
    ''' description is empty; any unrecognised code hides it.
    ''' </summary>
    Public ReadOnly Property InterestSource_InterestSourceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource_InterestSourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseForce
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueForce
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWhenModified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to an empty string, so an
                        ' unresolved lookup also hides the field here.
                        If InterestSource_InterestSourceDsc = "" Then Return False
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
    ''' The design-mode and unresolved results are both False, so an unresolved lookup reads as not
    ''' archived rather than as unknown.
    ''' </summary>
    <VSEditor("tblInterestSource", "Archive")>
    Public Overloads ReadOnly Property InterestSource_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            With InterestSource_InterestSourceLK
                If .IsNotNull Then Return .Archive
            End With
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same two-key label scheme: the prefixed name is tried as a user override, then the Archive
    ''' text key with Archive as the default.
    ''' </summary>
    Public ReadOnly Property InterestSource_Archive_Label As String
        Get
            Dim strCode As String = ""
            If Not UserGetLabelDsc("InterestSource_Archive", strCode) Then
                strCode = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return strCode
        End Get
    End Property

    ''' <summary>
    ''' Under ShowWhenModified both view-mode branches return True, so only the forced-false code
    ''' and unrecognised codes can hide the archive flag.
    ''' </summary>
    Public ReadOnly Property InterestSource_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InterestSource_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseForce
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueForce
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWhenModified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
    ''' This lookup is fetched from CardTransactionProxy rather than found in a list. When the key
    ''' is set and the cache is empty or holds another ID, the getter queues the fetch on the thread
    ''' pool and returns the current cache at once. The first read after a key change therefore
    ''' returns Nothing or the item for the previous key.
    ''' </summary>
    Public Property CardTransaction_CardTransactionLK As LKCardTransactionViewModel
        Get
            If CardTransaction IsNot Nothing AndAlso (m_CardTransaction_CardTransactionLK Is Nothing OrElse m_CardTransaction_CardTransactionLK.ID <> CardTransaction) Then
                Task.Run(
                    Async Function()
                        ' The second argument is passed as False on every fetch.
                        ' CardTransaction.Value is read when the task runs, not when it is queued.
                        Dim reply = Await New Tortenix.DataProxy.CardTransactionProxy().CardTransactionLookupItemAsync(CardTransaction.Value, False)
                        ' A failed reply leaves the cache untouched, so the mismatch persists and
                        ' the next read queues another fetch. Until any reply is stored, every
                        ' read with a mismatched cache queues a further fetch. A successful reply
                        ' wraps the returned model in a new lookup view model.
                        If reply.Success Then m_CardTransaction_CardTransactionLK = New LKCardTransactionViewModel With {.LKCardTransactionModel = reply.Model}
                    End Function
                    )
            End If
            Return m_CardTransaction_CardTransactionLK
        End Get
        Set(value As LKCardTransactionViewModel)
            ' As with the interest source, assigning Nothing clears the cache without touching the
            ' key or the modified flags.
            m_CardTransaction_CardTransactionLK = value
            ' The getter reads CardTransaction.Value, so the key is nullable and <> against
            ' Nothing yields Nothing. The Is Nothing test is what lets a first selection be
            ' written to an empty key.
            If m_CardTransaction_CardTransactionLK IsNot Nothing AndAlso (CardTransaction <> m_CardTransaction_CardTransactionLK.ID OrElse CardTransaction Is Nothing) Then
                CardTransaction = m_CardTransaction_CardTransactionLK.ID
                ' Modified is flagged on the parent collection when attached, otherwise on this
                ' record.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Every CardTransaction_ field property reads the lookup getter, so reading any of them can
    ''' queue the background fetch described above.
    ''' </summary>
    Public Overloads ReadOnly Property CardTransaction_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"

            With CardTransaction_CardTransactionLK
                If .IsNotNull Then Return .DisplayName
            End With
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns a fixed placeholder Guid. Otherwise Return Nothing yields the default
    ''' Guid while the lookup has not yet arrived.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Debtor")>
    Public Overloads ReadOnly Property CardTransaction_Debtor As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            With CardTransaction_CardTransactionLK
                If .IsNotNull Then Return .Debtor
            End With
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Override key CardTransaction_Debtor first, then the Debtor text key with Debtor as the
    ''' default.
    ''' </summary>
    Public ReadOnly Property CardTransaction_Debtor_Label As String
        Get
            Dim strCode As String = ""
            If Not UserGetLabelDsc("CardTransaction_Debtor", strCode) Then
                strCode = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If

            Return strCode
        End Get
    End Property

    ''' <summary>
    ''' Under ShowWhenModified the debtor shows in both view modes, so its visibility depends only
    ''' on the forced codes and the fallback case.
    ''' </summary>
    Public ReadOnly Property CardTransaction_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseForce
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueForce
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWhenModified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
    ''' Design mode returns a string literal that VB converts implicitly to a Date. An unresolved
    ''' lookup returns the default Date value.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransDate")>
    Public Overloads ReadOnly Property CardTransaction_TransDate As Date
        Get
            If Bootstrapper.isDesignMode Then Return "01-Jan-2000"

            With CardTransaction_CardTransactionLK
                If .IsNotNull Then Return .TransDate
            End With
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' A user-supplied format wins. Otherwise the date is formatted with the current UI culture.
    ''' Example: 1 January 2000 under an English UI culture gives 01-Jan-00. An unresolved lookup
    ''' formats the default Date, giving 01-Jan-01.
    ''' </summary>
    Public ReadOnly Property CardTransaction_TransDate_Formatted As String
        Get
            Dim strCode As String = ""
            If Not UserGetFormattedValue("CardTransaction_TransDate", strCode) Then
                strCode = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardTransaction_TransDate)
            End If

            Return strCode
        End Get
    End Property
    ''' <summary>
    ''' Override key CardTransaction_TransDate first, then the TransDate text key with Trans Date as
    ''' the default.
    ''' </summary>
    Public ReadOnly Property CardTransaction_TransDate_Label As String
        Get
            Dim strCode As String = ""
            If Not UserGetLabelDsc("CardTransaction_TransDate", strCode) Then
                strCode = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
            End If

            Return strCode
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_TransDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseForce
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueForce
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWhenModified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing with Nothing tests for the default Date, so in View mode an
                        ' unresolved lookup and an unset date both hide the field.
                        If CardTransaction_TransDate = Nothing Then Return False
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
    ''' An unresolved lookup returns 0, the Decimal default, which cannot be told apart from a
    ''' genuine zero transaction value.
    ''' </summary>
    <VSEditor("tblCardTransaction", "TransValue")>
    Public Overloads ReadOnly Property CardTransaction_TransValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then Return 1

            With CardTransaction_CardTransactionLK
                If .IsNotNull Then Return .TransValue
            End With
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' String.Format without a provider uses the current culture, while the date above uses the
    ''' current UI culture, so the two can format under different settings. Example: 1 under en-US
    ''' formats as $1.00.
    ''' </summary>
    Public ReadOnly Property CardTransaction_TransValue_Formatted As String
        Get
            Dim strCode As String = ""
            If Not UserGetFormattedValue("CardTransaction_TransValue", strCode) Then
                strCode = String.Format("{0:c}", CardTransaction_TransValue)
            End If

            Return strCode
        End Get
    End Property
    Public ReadOnly Property CardTransaction_TransValue_Label As String
        Get
            Dim strCode As String = ""
            If Not UserGetLabelDsc("CardTransaction_TransValue", strCode) Then
                strCode = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
            End If

            Return strCode
        End Get
    End Property

    Public ReadOnly Property CardTransaction_TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseForce
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueForce
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWhenModified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a zero value hides the field, and so does an unresolved
                        ' lookup, since it also reads as 0.
                        If CardTransaction_TransValue = 0 Then Return False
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
    ''' Same rule as the debtor field: a fixed placeholder Guid in design mode, the default Guid
    ''' while unresolved.
    ''' </summary>
    <VSEditor("tblCardTransaction", "InvoiceTransID")>
    Public Overloads ReadOnly Property CardTransaction_InvoiceTransID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            With CardTransaction_CardTransactionLK
                If .IsNotNull Then Return .InvoiceTransID
            End With
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property CardTransaction_InvoiceTransID_Label As String
        Get
            Dim strCode As String = ""
            If Not UserGetLabelDsc("CardTransaction_InvoiceTransID", strCode) Then
                strCode = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If

            Return strCode
        End Get
    End Property

    ''' <summary>
    ''' As with the debtor, both view modes show the field under ShowWhenModified.
    ''' </summary>
    Public ReadOnly Property CardTransaction_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseForce
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueForce
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWhenModified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
    ''' String projections like this return Nothing until the background lookup has stored an item,
    ''' and design mode returns a bracketed placeholder.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardTransRef", MaxLength:=100)>
    Public Overloads ReadOnly Property CardTransaction_CardTransRef As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CardTransRef Value)"

            With CardTransaction_CardTransactionLK
                If .IsNotNull Then Return .CardTransRef
            End With
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property CardTransaction_CardTransRef_Label As String
        Get
            Dim strCode As String = ""
            If Not UserGetLabelDsc("CardTransaction_CardTransRef", strCode) Then
                strCode = EnsembleViewModel.GetTextString("CardTransRef", "Card Trans Ref")
            End If

            Return strCode
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CardTransRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_CardTransRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseForce
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueForce
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWhenModified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and empty strings compare equal here, so the field stays hidden
                        ' in View mode until the fetch completes with a non-empty reference.
                        If CardTransaction_CardTransRef = "" Then Return False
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
    ''' The attribute records a maximum length of 50 for this value; the getter follows the shared
    ''' placeholder, lookup-read, Nothing pattern.
    ''' </summary>
    <VSEditor("tblCardTransaction", "AuthorisationCode", MaxLength:=50)>
    Public Overloads ReadOnly Property CardTransaction_AuthorisationCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AuthorisationCode Value)"

            With CardTransaction_CardTransactionLK
                If .IsNotNull Then Return .AuthorisationCode
            End With
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property CardTransaction_AuthorisationCode_Label As String
        Get
            Dim strCode As String = ""
            If Not UserGetLabelDsc("CardTransaction_AuthorisationCode", strCode) Then
                strCode = EnsembleViewModel.GetTextString("AuthorisationCode", "Authorisation Code")
            End If

            Return strCode
        End Get
    End Property

    Public ReadOnly Property CardTransaction_AuthorisationCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_AuthorisationCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseForce
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueForce
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWhenModified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or unresolved code hides the field only in View mode; other
                        ' view modes always show it under ShowWhenModified.
                        If CardTransaction_AuthorisationCode = "" Then Return False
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
    ''' Read through the same cached lookup, so it reflects whatever item the last successful fetch
    ''' stored, even after the key has since changed and a new fetch is pending.
    ''' </summary>
    <VSEditor("tblCardTransaction", "SecurityKey", MaxLength:=50)>
    Public Overloads ReadOnly Property CardTransaction_SecurityKey As String
        Get
            If Bootstrapper.isDesignMode Then Return "(SecurityKey Value)"

            With CardTransaction_CardTransactionLK
                If .IsNotNull Then Return .SecurityKey
            End With
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property CardTransaction_SecurityKey_Label As String
        Get
            Dim strCode As String = ""
            If Not UserGetLabelDsc("CardTransaction_SecurityKey", strCode) Then
                strCode = EnsembleViewModel.GetTextString("SecurityKey", "Security Key")
            End If

            Return strCode
        End Get
    End Property

    Public ReadOnly Property CardTransaction_SecurityKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_SecurityKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseForce
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueForce
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWhenModified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same View-mode rule: an empty or Nothing value hides the field.
                        If CardTransaction_SecurityKey = "" Then Return False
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
    ''' Returns Nothing both in the unresolved case and when the fetched item carries no reference,
    ''' so callers cannot tell the two apart.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CustomerRef", MaxLength:=50)>
    Public Overloads ReadOnly Property CardTransaction_CustomerRef As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CustomerRef Value)"

            With CardTransaction_CardTransactionLK
                If .IsNotNull Then Return .CustomerRef
            End With
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property CardTransaction_CustomerRef_Label As String
        Get
            Dim strCode As String = ""
            If Not UserGetLabelDsc("CardTransaction_CustomerRef", strCode) Then
                strCode = EnsembleViewModel.GetTextString("CustomerRef", "Customer Ref")
            End If

            Return strCode
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CustomerRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_CustomerRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseForce
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueForce
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWhenModified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If CardTransaction_CustomerRef = "" Then Return False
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
    ''' The attribute records a maximum length of 4; the design-mode placeholder string is longer
    ''' than that limit.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Last4Digits", MaxLength:=4)>
    Public Overloads ReadOnly Property CardTransaction_Last4Digits As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Last4Digits Value)"

            With CardTransaction_CardTransactionLK
                If .IsNotNull Then Return .Last4Digits
            End With
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property CardTransaction_Last4Digits_Label As String
        Get
            Dim strCode As String = ""
            If Not UserGetLabelDsc("CardTransaction_Last4Digits", strCode) Then
                ' Override key CardTransaction_Last4Digits first, then the Last4Digits text key
                ' with the given default text.
                strCode = EnsembleViewModel.GetTextString("Last4Digits", "Last 4Digits")
            End If

            Return strCode
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Last4Digits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Last4Digits")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseForce
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueForce
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWhenModified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If CardTransaction_Last4Digits = "" Then Return False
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
    ''' Follows the shared pattern: design placeholder, single With read of the lookup getter,
    ''' Nothing when no item is cached.
    ''' </summary>
    <VSEditor("tblCardTransaction", "CardType", MaxLength:=50)>
    Public Overloads ReadOnly Property CardTransaction_CardType As String
        Get
            If Bootstrapper.isDesignMode Then Return "(CardType Value)"

            With CardTransaction_CardTransactionLK
                If .IsNotNull Then Return .CardType
            End With
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property CardTransaction_CardType_Label As String
        Get
            Dim strCode As String = ""
            If Not UserGetLabelDsc("CardTransaction_CardType", strCode) Then
                strCode = EnsembleViewModel.GetTextString("CardType", "Card Type")
            End If

            Return strCode
        End Get
    End Property

    Public ReadOnly Property CardTransaction_CardType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_CardType")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseForce
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueForce
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWhenModified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If CardTransaction_CardType = "" Then Return False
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
    ''' The attribute records a maximum length of 5 for this value.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Expires", MaxLength:=5)>
    Public Overloads ReadOnly Property CardTransaction_Expires As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Expires Value)"

            With CardTransaction_CardTransactionLK
                If .IsNotNull Then Return .Expires
            End With
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property CardTransaction_Expires_Label As String
        Get
            Dim strCode As String = ""
            If Not UserGetLabelDsc("CardTransaction_Expires", strCode) Then
                strCode = EnsembleViewModel.GetTextString("Expires", "Expires")
            End If

            Return strCode
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Expires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Expires")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseForce
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueForce
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWhenModified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If CardTransaction_Expires = "" Then Return False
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
    ''' The attribute records a maximum length of 1; the Visible check below still treats Nothing
    ''' and an empty string alike.
    ''' </summary>
    <VSEditor("tblCardTransaction", "Status", MaxLength:=1)>
    Public Overloads ReadOnly Property CardTransaction_Status As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Status Value)"

            With CardTransaction_CardTransactionLK
                If .IsNotNull Then Return .Status
            End With
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property CardTransaction_Status_Label As String
        Get
            Dim strCode As String = ""
            If Not UserGetLabelDsc("CardTransaction_Status", strCode) Then
                strCode = EnsembleViewModel.GetTextString("Status", "Status")
            End If

            Return strCode
        End Get
    End Property

    Public ReadOnly Property CardTransaction_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseForce
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueForce
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWhenModified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If CardTransaction_Status = "" Then Return False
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
    ''' Last field of the card transaction block, following the same pattern of design placeholder,
    ''' lookup read and Nothing when unresolved.
    ''' </summary>
    <VSEditor("tblCardTransaction", "StatusDetail", MaxLength:=250)>
    Public Overloads ReadOnly Property CardTransaction_StatusDetail As String
        Get
            If Bootstrapper.isDesignMode Then Return "(StatusDetail Value)"

            With CardTransaction_CardTransactionLK
                If .IsNotNull Then Return .StatusDetail
            End With
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property CardTransaction_StatusDetail_Label As String
        Get
            Dim strCode As String = ""
            If Not UserGetLabelDsc("CardTransaction_StatusDetail", strCode) Then
                strCode = EnsembleViewModel.GetTextString("StatusDetail", "Status Detail")
            End If

            Return strCode
        End Get
    End Property

    ''' <summary>
    ''' Reading this property in View mode under ShowWhenModified reads the lookup getter, which can
    ''' queue a fetch when the cache is stale.
    ''' </summary>
    Public ReadOnly Property CardTransaction_StatusDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_StatusDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseForce
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueForce
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowWhenModified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If CardTransaction_StatusDetail = "" Then Return False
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
