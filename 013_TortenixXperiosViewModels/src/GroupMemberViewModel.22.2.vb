Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits ViewModels.PupilActivityViewModel

    ''' <summary>
    ''' Every Visible property here follows this pattern; only the emptiness test used in View mode
    ''' changes with the field's type.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            ' UserCodeCheckVisibility decides first: No and Yes force the result, Default falls
            ' back to the view-mode rule, and any other value hides the field.
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a category of 0 counts as unset and is hidden; in every
                            ' other mode the field is shown even when empty.
                            If (Debtor_ContactCategory = 0) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each Debtor_ value is read through Debtor_DebtorLK and has no setter, so changes go through
    ''' the debtor record itself.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            ' Design mode returns placeholder text so the designer has a value to show without a
            ' debtor record.
            If (Bootstrapper.IsDesignMode) Then
                Return "(Title Value)"
            End If
            ' The ?. yields Nothing when no debtor is loaded; the matching Visible property relies
            ' on that to hide the field in View mode.
            Return Debtor_DebtorLK?.Title
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim result As String = ""
            ' When UserGetLabelDsc returns True, result holds the label to show; otherwise the
            ' language lookup for the field's key supplies it.
            If (Not UserGetLabelDsc("Debtor_Title", result)) Then
                Return XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' VB's = treats Nothing and "" as equal, so in View mode the field is
                            ' hidden both when the title is blank and when no debtor is loaded.
                            If (Debtor_Title = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(FirstName Value)"
            End If
            Return Debtor_DebtorLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_FirstName", result)) Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If (Debtor_FirstName = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(LastName Value)"
            End If
            Return Debtor_DebtorLK?.LastName
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_LastName", result)) Then
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If (Debtor_LastName = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(AddressLine1 Value)"
            End If
            Return Debtor_DebtorLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_AddressLine1", result)) Then
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If (Debtor_AddressLine1 = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(AddressLine2 Value)"
            End If
            Return Debtor_DebtorLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_AddressLine2", result)) Then
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If (Debtor_AddressLine2 = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(Town Value)"
            End If
            Return Debtor_DebtorLK?.Town
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_Town", result)) Then
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If (Debtor_Town = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(County Value)"
            End If
            Return Debtor_DebtorLK?.County
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_County", result)) Then
                Return XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If (Debtor_County = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(PostCode Value)"
            End If
            Return Debtor_DebtorLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_PostCode", result)) Then
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If (Debtor_PostCode = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(Email Value)"
            End If
            Return Debtor_DebtorLK?.Email
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_Email", result)) Then
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If (Debtor_Email = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(FinanceEmail Value)"
            End If
            Return Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_FinanceEmail", result)) Then
                Return XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If (Debtor_FinanceEmail = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(Mobile1 Value)"
            End If
            Return Debtor_DebtorLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_Mobile1", result)) Then
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If (Debtor_Mobile1 = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(LandLine1 Value)"
            End If
            Return Debtor_DebtorLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_LandLine1", result)) Then
                Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If (Debtor_LandLine1 = "") Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As System.Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Debtor_DebtorLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_ZendevioContactID", result)) Then
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A nullable Guid has no blank string form, so only Nothing hides it
                            ' in View mode; any Guid value is shown.
                            If (Debtor_ZendevioContactID Is Nothing) Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            End If
            ' A missing debtor reads as False, so bindings see "not blocked" rather than Nothing.
            Return If(Debtor_DebtorLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_BlockAllCommunication", result)) Then
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    ' A Boolean has no empty state, so under Default the flag is shown in both
                    ' branches.
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            End If
            ' A missing debtor reads as not archived.
            Return If(Debtor_DebtorLK?.Archive, False)
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_Archive", result)) Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    ' As with BlockAllCommunication, the flag is shown under Default in every
                    ' mode.
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#Region "Tortenix Xperios My Invoicing"

    ''' <summary>
    ''' Group Member First Term Invoice Line ID ViewModel Async Loader for Term1InvoiceLineID_DLInvoiceLineLK Lookup Field Backer
    ''' </summary>
    Public Async Function EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync() As System.Threading.Tasks.Task
        ' Reading the property here can itself queue a background load; this then awaits a
        ' separate load so the caller resumes only after it finishes. With no ID set the property
        ' returns Nothing, so the loader is still called. A cached record with a different ID is
        ' not Nothing, so it is not reloaded here.
        If (Term1InvoiceLineID_DLInvoiceLineLK Is Nothing) Then
            Await LoadTerm1InvoiceLineID_DLInvoiceLineLKAsync(LKDLInvoiceLineViewModel.DefaultCacheTimeOutMS)
        End If
    End Function 'EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync

    ''' <summary>
    ''' First invoice line for this group member Primary Lookup Field (resolves to DLInvoiceLine Record): [Group Member First Term Invoice Line ID] (Navigates to the default FromType Page (if it has one))
    ''' </summary>
    ''' <remarks>Backed by ViewModel: LKDLInvoiceLineViewModel</remarks>
    Public Property Term1InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            ' Reading this getter has side effects: it may start a load or clear the cached
            ' record.
            If (Term1InvoiceLineID IsNot Nothing) Then
                ' A load starts only when nothing is cached or the cached record's ID differs from
                ' Term1InvoiceLineID. Until it finishes, this getter returns the old record or
                ' Nothing, so a stale line can show briefly after the ID changes.
                If (m_Term1InvoiceLineID_DLInvoiceLineLK Is Nothing) OrElse (m_Term1InvoiceLineID_DLInvoiceLineLK.ID <> Term1InvoiceLineID) Then
                    'Async loader, when data is returned, will update the local member...
                    System.Threading.Tasks.Task.Run(
                        Async Function()
                            ' Task.Run runs this on the thread pool, so the result arrives off the
                            ' thread that read the property.
                            Await LoadTerm1InvoiceLineID_DLInvoiceLineLKAsync(LKDLInvoiceLineViewModel.DefaultCacheTimeOutMS)
                        End Function)
                End If
            Else
                ' With no ID there is nothing to resolve, so the cached record is dropped and
                ' Nothing is returned.
                m_Term1InvoiceLineID_DLInvoiceLineLK = Nothing
            End If
            Return m_Term1InvoiceLineID_DLInvoiceLineLK
        End Get
        Set
            ' The backing field is stored before the check, so the record is kept even when its ID
            ' already matches.
            m_Term1InvoiceLineID_DLInvoiceLineLK = Value
            ' In VB, comparing against a Nothing nullable gives Nothing, which If treats as false.
            ' The Is Nothing test is what lets a record be assigned when no ID is set yet.
            ' Assigning Nothing, or the same ID again, changes no ID and marks nothing modified.
            If (m_Term1InvoiceLineID_DLInvoiceLineLK IsNot Nothing) AndAlso (Term1InvoiceLineID <> m_Term1InvoiceLineID_DLInvoiceLineLK.ID OrElse Term1InvoiceLineID Is Nothing) Then
                Term1InvoiceLineID = m_Term1InvoiceLineID_DLInvoiceLineLK.ID
                ' An attached member reports its change through the parent collection instead of
                ' its own flag, so ParentCollection must be set whenever Attached is True.
                If (Attached = True) Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DisplayName As String
        Get
            ' Placeholder text for the designer, which has no invoice line to resolve.
            If (Bootstrapper.IsDesignMode) Then
                Return "(DisplayName)"
            End If
            ' This reads through the lookup getter, so it can queue a background load and gives
            ' Nothing until the record arrives.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term1InvoiceLineID_TransID As System.Guid
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Guid.Empty is returned both when no ID is set and when the lookup has not loaded
            ' yet, so an empty result does not tell those apart.
            Return If(Term1InvoiceLineID_DLInvoiceLineLK?.TransID, System.Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_TransID_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Term1InvoiceLineID_TransID", result)) Then
                Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_TransID")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    ' TransID is a non-nullable Guid with no empty test, so under Default it is
                    ' shown in every mode.
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region 'Tortenix Xperios My Invoicing

End Class 'GroupMemberViewModel
