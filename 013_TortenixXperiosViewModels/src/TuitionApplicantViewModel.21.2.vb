Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Each debtor field comes as a value, a _Label and a _Visible property sharing one key
    ''' string, such as "Debtor_Title". User overrides are looked up by that key, so it must
    ''' match in both the UserGetLabelDsc and UserCodeCheckVisibility calls.
    ''' </summary>
    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim lDsc As String = ""
            ' A user-defined label wins. Only when UserGetLabelDsc returns False is the
            ' translated text for the key used instead.
            If UserGetLabelDsc("Debtor_Title", lDsc) = False Then
                lDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            ' Order of precedence: a user's Hide or Show override wins, InheritFromMVVM falls
            ' back to the view-mode rule, and any other value hides the field.
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritFromMVVM
                    ' Only List mode hides empty values; every other view mode shows the field
                    ' even when it is blank.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' In VB, Nothing compares equal to "", so a missing debtor and an
                            ' empty title both hide the field in list view.
                            If Debtor_Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength limits input in the editor. The value returned here is passed through as
    ''' stored and is not cut to 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            ' In the designer a fixed placeholder is returned, so the form shows text without
            ' a loaded debtor.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' With no debtor loaded this returns Nothing, which the list-view rule treats as
            ' empty.
            Return Debtor_DebtorLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Debtor_FirstName", lDsc) = False Then
                lDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return lDsc
        End Get
    End Property
    ''' <summary>
    ''' Same precedence as the title. Under InheritFromMVVM a blank or missing first name is
    ''' hidden in list view only.
    ''' </summary>
    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritFromMVVM
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Debtor_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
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
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return Debtor_DebtorLK?.LastName
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Debtor_LastName", lDsc) = False Then
                lDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritFromMVVM
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Debtor_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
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
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return Debtor_DebtorLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Debtor_AddressLine1", lDsc) = False Then
                lDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritFromMVVM
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Debtor_AddressLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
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
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return Debtor_DebtorLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Debtor_AddressLine2", lDsc) = False Then
                lDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritFromMVVM
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Debtor_AddressLine2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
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
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return Debtor_DebtorLK?.Town
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Debtor_Town", lDsc) = False Then
                lDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritFromMVVM
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Debtor_Town = "" Then
                                Return False
                            Else
                                Return True
                            End If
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
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return Debtor_DebtorLK?.County
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Debtor_County", lDsc) = False Then
                lDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritFromMVVM
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Debtor_County = "" Then
                                Return False
                            Else
                                Return True
                            End If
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
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return Debtor_DebtorLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Debtor_PostCode", lDsc) = False Then
                lDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritFromMVVM
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Debtor_PostCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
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
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return Debtor_DebtorLK?.Email
        End Get
    End Property
    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Debtor_Email", lDsc) = False Then
                lDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritFromMVVM
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Debtor_Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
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
            If Bootstrapper.IsDesignMode Then Return "(FinanceEmail Value)"
            Return Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property
    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Debtor_FinanceEmail", lDsc) = False Then
                lDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritFromMVVM
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Debtor_FinanceEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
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
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return Debtor_DebtorLK?.Mobile1
        End Get
    End Property
    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Debtor_Mobile1", lDsc) = False Then
                lDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritFromMVVM
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Debtor_Mobile1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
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
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return Debtor_DebtorLK?.LandLine1
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Debtor_LandLine1", lDsc) = False Then
                lDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritFromMVVM
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            If Debtor_LandLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Debtor_DebtorLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Debtor_ZendevioContactID", lDsc) = False Then
                lDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritFromMVVM
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            ' A Guid? cannot be compared with "", so here "empty" means
                            ' Nothing.
                            If Debtor_ZendevioContactID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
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
            If Bootstrapper.IsDesignMode Then Return False
            Return Debtor_DebtorLK?.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Debtor_BlockAllCommunication", lDsc) = False Then
                lDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritFromMVVM
                    ' Under InheritFromMVVM the flag shows in every view mode, List included.
                    ' A False value is not treated as empty the way a blank text field is.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Display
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
    ''' This flag binds to tblDebtor while the contact fields above bind to tblContact, although
    ''' all of them are read from Debtor_DebtorLK.
    ''' </summary>
    <VSEditor("tblDebtor", "Archive")>
    Public ReadOnly Property Debtor_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Debtor_DebtorLK?.Archive
        End Get
    End Property
    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Debtor_Archive", lDsc) = False Then
                lDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritFromMVVM
                    ' As with BlockAllCommunication, the flag shows in every view mode unless
                    ' a user override hides it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Display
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
    ''' This is the awaitable form of the getter's load. It reloads only when an ID is set and
    ''' the cache is empty or holds a different ID, so repeated calls for the same line cost no
    ''' extra load. With no ID it does nothing and leaves the cache untouched.
    ''' </summary>
    Public Async Function EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task
        If Term1InvoiceLineID IsNot Nothing Then
            If m_Term1InvoiceLineID_DLInvoiceLineLK Is Nothing OrElse m_Term1InvoiceLineID_DLInvoiceLineLK.ID <> Term1InvoiceLineID Then
                Await m_Term1InvoiceLineID_DLInvoiceLineLK_LoadAsync()
            End If
        End If
    End Function

    ''' <summary>
    ''' Cached lookup of the first term's invoice line, kept in step with Term1InvoiceLineID in
    ''' both directions.
    ''' </summary>
    Public Property Term1InvoiceLineID_DLInvoiceLineLK As LKDLInvoiceLineViewModel
        Get
            If Term1InvoiceLineID IsNot Nothing Then
                ' A cached lookup whose ID differs from Term1InvoiceLineID is stale, so a
                ' reload is started instead of trusting it.
                If m_Term1InvoiceLineID_DLInvoiceLineLK Is Nothing OrElse m_Term1InvoiceLineID_DLInvoiceLineLK.ID <> Term1InvoiceLineID Then
                    ' The load is started and not awaited, so this read returns the cache as
                    ' it stands. That may be Nothing or the previous invoice line until the
                    ' load completes. Code that needs the current line should first await
                    ' EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync.
                    Task.Run(Async Function() As Task
                                 Await m_Term1InvoiceLineID_DLInvoiceLineLK_LoadAsync()
                             End Function)
                End If
            Else
                ' Clearing the ID also drops the cached lookup, so DisplayName, TransID and
                ' TransLineNo stop describing the old line.
                m_Term1InvoiceLineID_DLInvoiceLineLK = Nothing
            End If
            Return m_Term1InvoiceLineID_DLInvoiceLineLK
        End Get
        Set(value As LKDLInvoiceLineViewModel)
            m_Term1InvoiceLineID_DLInvoiceLineLK = value
            ' Assigning Nothing only clears the cache. Term1InvoiceLineID keeps its value,
            ' nothing is marked modified, and the next getter read may load that same line
            ' again.
            If m_Term1InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
                ' When Term1InvoiceLineID is Nothing the inequality yields Nothing rather than
                ' True, so the Is Nothing test is what lets the first assignment through.
                ' Assigning the line that is already referenced changes nothing and sets no
                ' Modified flag.
                If Term1InvoiceLineID <> m_Term1InvoiceLineID_DLInvoiceLineLK.ID OrElse Term1InvoiceLineID Is Nothing Then
                    Term1InvoiceLineID = m_Term1InvoiceLineID_DLInvoiceLineLK.ID
                    ' An item attached to a collection reports its change on ParentCollection;
                    ' only a detached item sets its own Modified flag.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' The display text of the referenced line, empty until the lookup has loaded.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Reading goes through the lookup property, so this may start a background load
            ' and return Nothing until that load finishes.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.DisplayName
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term1InvoiceLineID_TransID As Guid
        Get
            ' Design mode returns a fixed value without reading the lookup, so no background
            ' load starts in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term1InvoiceLineID_DLInvoiceLineLK?.TransID
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_TransID_Label As String
        Get
            Dim lDsc As String = ""
            ' The key "Term1InvoiceLineID_TransID" is what user label and visibility overrides
            ' are stored under, separate from any TransID label on other views.
            If UserGetLabelDsc("Term1InvoiceLineID_TransID", lDsc) = False Then
                lDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return lDsc
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InheritFromMVVM
                    ' Shown in every view mode, even when no invoice line is referenced or the
                    ' lookup has not loaded yet.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.Display
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term1InvoiceLineID_TransLineNo As Integer
        Get
            ' Design mode shows 1 as a sample line number and reads no lookup.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term1InvoiceLineID_DLInvoiceLineLK?.TransLineNo
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_TransLineNo_Label As String
        Get
            Dim lDsc As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_TransLineNo", lDsc) = False Then
                lDsc = [Shared].ViewModels.XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return lDsc
        End Get
    End Property

End Class
