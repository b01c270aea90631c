' Adds the issue view model's lookup lists and read-only projections of the customer record tied
' to CustomerID. The classification, team and area lists come from the parent collection when the
' item has one, and from the item's own fields otherwise. Each Available list first asks
' GetAvailableLK and falls back to filtering the full list through an IsAvailable predicate only
' when that returns Nothing. The customer record is cached in m_CustomerID_CustomerLK and reloaded
' in the background whenever CustomerID no longer matches it, and every CustomerID_ value reads
' through that cache. Each field has a label that prefers a user-defined text over a stock text,
' and a visibility rule that lets user code force the field shown or hidden and otherwise hides
' empty values only in View mode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class IssueViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Severity entries that may be offered for selection. A new List is built on each read, so a
    ''' caller that adds to or removes from the result leaves the source list as it was.
    ''' </summary>
    Public ReadOnly Property AvailableIssueSeverityLK As List(Of LKIssueSeverityViewModel)
        Get
            ' GetAvailableLK takes precedence: any non-Nothing result, even an empty one, is used
            ' as is, and the per-entry predicate below is then not consulted.
            Dim available As IEnumerable(Of LKIssueSeverityViewModel) = GetAvailableLK(Of LKIssueSeverityViewModel)()
            If available IsNot Nothing Then
                Return available.ToList()
            ElseIf IssueSeverityLK IsNot Nothing Then
                ' Fallback keeps only the entries IsAvailableIssueSeverity accepts. With neither
                ' source the property returns Nothing rather than an empty list, so bindings must
                ' handle Nothing.
                Return IssueSeverityLK.Where(AddressOf IsAvailableIssueSeverity).ToList()
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' An item inside a parent collection reads the collection's list, so all its siblings see the
    ''' same classification entries; only a detached item uses its own field.
    ''' </summary>
    Public Property IssueClassificationLK As List(Of LKIssueClassificationViewModel)
        Get
            ' The setter hands m_IssueClassificationLK to ChangePropertyValue, but while
            ' ParentCollection is set this getter reads the parent's list instead of that field,
            ' so an assignment does not show through here until the item has no parent collection.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.IssueClassificationLK
            Else
                Return m_IssueClassificationLK
            End If
        End Get
        Set(value As List(Of LKIssueClassificationViewModel))
            ' The notices go out only when ChangePropertyValue reports a change. They name both
            ' IssueClassificationLK and IssueClassification, so listeners of the list and of the
            ' value are both told.
            If ChangePropertyValue(m_IssueClassificationLK, value, "") Then RaisePropertyChanged("IssueClassificationLK") : RaisePropertyChanged("IssueClassification")
        End Set
    End Property

    ''' <summary>
    ''' Same two-source rule as the severity list. Because IssueClassificationLK may be the parent's
    ''' list, the IsAvailableIssueClassification filter then runs over the shared entries.
    ''' </summary>
    Public ReadOnly Property AvailableIssueClassificationLK As List(Of LKIssueClassificationViewModel)
        Get
            Dim available As IEnumerable(Of LKIssueClassificationViewModel) = GetAvailableLK(Of LKIssueClassificationViewModel)()
            If available IsNot Nothing Then
                Return available.ToList()
            ElseIf IssueClassificationLK IsNot Nothing Then
                ' ToList copies the filtered entries, so each read returns a separate list even
                ' when the source is unchanged.
                Return IssueClassificationLK.Where(AddressOf IsAvailableIssueClassification).ToList()
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Team lookup list, resolved parent-first like IssueClassificationLK.
    ''' </summary>
    Public Property IssueTeamLK As List(Of LKIssueTeamViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.IssueTeamLK
            Else
                Return m_IssueTeamLK
            End If
        End Get
        Set(value As List(Of LKIssueTeamViewModel))
            ' IssueTeam is notified together with the list, and neither notice is sent when
            ' ChangePropertyValue returns False.
            If ChangePropertyValue(m_IssueTeamLK, value, "") Then RaisePropertyChanged("IssueTeamLK") : RaisePropertyChanged("IssueTeam")
        End Set
    End Property

    ''' <summary>
    ''' Available teams: the GetAvailableLK result if there is one, otherwise IssueTeamLK narrowed
    ''' by IsAvailableIssueTeam, otherwise Nothing.
    ''' </summary>
    Public ReadOnly Property AvailableIssueTeamLK As List(Of LKIssueTeamViewModel)
        Get
            Dim available As IEnumerable(Of LKIssueTeamViewModel) = GetAvailableLK(Of LKIssueTeamViewModel)()
            If available IsNot Nothing Then
                Return available.ToList()
            ElseIf IssueTeamLK IsNot Nothing Then
                Return IssueTeamLK.Where(AddressOf IsAvailableIssueTeam).ToList()
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Area lookup list, resolved parent-first; the m_IssueAreaLK field is read only when
    ''' ParentCollection is Nothing.
    ''' </summary>
    Public Property IssueAreaLK As List(Of LKIssueAreaViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.IssueAreaLK
            Else
                Return m_IssueAreaLK
            End If
        End Get
        Set(value As List(Of LKIssueAreaViewModel))
            ' Raising IssueArea as well makes bindings on the selected area read it again against
            ' the new list.
            If ChangePropertyValue(m_IssueAreaLK, value, "") Then RaisePropertyChanged("IssueAreaLK") : RaisePropertyChanged("IssueArea")
        End Set
    End Property

    ''' <summary>
    ''' Available areas follow the same order of sources as the other Available lists and return a
    ''' fresh list on each read.
    ''' </summary>
    Public ReadOnly Property AvailableIssueAreaLK As List(Of LKIssueAreaViewModel)
        Get
            Dim available As IEnumerable(Of LKIssueAreaViewModel) = GetAvailableLK(Of LKIssueAreaViewModel)()
            If available IsNot Nothing Then
                Return available.ToList()
            ElseIf IssueAreaLK IsNot Nothing Then
                Return IssueAreaLK.Where(AddressOf IsAvailableIssueArea).ToList()
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Customer record for CustomerID, cached in m_CustomerID_CustomerLK. Reading never waits: it
    ''' returns whatever is cached, which can be Nothing or the record for an earlier ID, and starts
    ''' LoadCustomerID_CustomerLKAsync on the thread pool when the cache does not match.
    ''' </summary>
    Public Property CustomerID_CustomerLK As LKCustomerViewModel
        Get
            ' With no CustomerID nothing is loaded, and whatever record is still cached is
            ' returned unchanged.
            If CustomerID.HasValue Then
                ' A load is needed when nothing is cached or the cached ID differs. Example:
                ' CustomerID is 7 and the cache holds ID 5, so a task starts and this read still
                ' returns the ID 5 record. While the mismatch lasts, every read starts another
                ' task.
                If m_CustomerID_CustomerLK Is Nothing OrElse m_CustomerID_CustomerLK.ID <> CustomerID Then
                    Task.Run(Function() LoadCustomerID_CustomerLKAsync())
                End If
            End If
            ' Every CustomerID_ value property below reads this getter, so reading any of them
            ' outside design mode can start a background load.
            Return m_CustomerID_CustomerLK
        End Get
        Set(value As LKCustomerViewModel)
            ' The field is replaced first, Nothing included. Assigning Nothing leaves CustomerID
            ' as it is, so the next read sees a mismatch and starts a load for the existing ID.
            m_CustomerID_CustomerLK = value
            ' Nullable comparison: when CustomerID has no value, CustomerID <> ID yields Nothing,
            ' and Nothing Or True is True, so the record is still adopted. Example: CustomerID 5
            ' with record ID 7 gives True and CustomerID becomes 7; record ID 5 gives False and
            ' nothing is marked modified.
            If m_CustomerID_CustomerLK IsNot Nothing AndAlso (CustomerID <> m_CustomerID_CustomerLK.ID Or Not CustomerID.HasValue) Then
                CustomerID = m_CustomerID_CustomerLK.ID
                ' An attached item records the change on its ParentCollection; a detached one sets
                ' its own Modified flag.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display name of the cached customer, or Nothing when none is cached.
    ''' </summary>
    Public ReadOnly Property CustomerID_DisplayName As String
        Get
            ' Design mode returns a fixed placeholder and never touches CustomerID_CustomerLK, so
            ' the designer starts no load.
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return CustomerID_CustomerLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblCustomer", "CustomerNo")>
    Public ReadOnly Property CustomerID_CustomerNo As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' If(..., 0) turns a missing record into 0, which the visibility rule treats as
                ' empty.
                Return If(CustomerID_CustomerLK?.CustomerNo, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerID_CustomerNo_Label As String
        Get
            Dim labelText As String = ""
            ' UserGetLabelDsc is asked first, under the full property name; only when it returns
            ' False is labelText filled from EnsembleViewModel.GetTextString with the column key
            ' and the built-in default text.
            If Not UserGetLabelDsc("CustomerID_CustomerNo", labelText) Then labelText = EnsembleViewModel.GetTextString("CustomerNo", "Customer No")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CustomerID_CustomerNo_Visible As Boolean
        Get
            ' User code decides first. Hidden and Visible are final, and any value not listed
            ' falls to Case Else and hides the field.
            Select Case UserCodeCheckVisibility("CustomerID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' In Default the field is hidden only in View mode with a value of 0. Example:
                    ' in View mode with no cached record CustomerNo reads 0 and the field is
                    ' hidden; the same item in any other mode shows it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If CustomerID_CustomerNo = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCustomer", "CustomerKey", MaxLength:=128)>
    Public ReadOnly Property CustomerID_CustomerKey As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(CustomerKey Value)"
            Else
                ' Nothing when no record is cached, which the View-mode rule below counts as
                ' empty.
                Return CustomerID_CustomerLK?.CustomerKey
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerID_CustomerKey_Label As String
        Get
            Dim labelText As String = ""
            ' Same label lookup: a user text under CustomerID_CustomerKey first, the stock
            ' CustomerKey text otherwise.
            If Not UserGetLabelDsc("CustomerID_CustomerKey", labelText) Then labelText = EnsembleViewModel.GetTextString("CustomerKey", "Customer Key")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CustomerID_CustomerKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CustomerKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB treats Nothing as equal to "" in this comparison, so a key that is
                        ' Nothing because no record is cached hides the field just as an empty key
                        ' does.
                        If CustomerID_CustomerKey = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCustomer", "DatabaseMinorVersion")>
    Public ReadOnly Property CustomerID_DatabaseMinorVersion As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' 0 stands both for a missing record and for a stored version of 0, so the
                ' View-mode rule cannot tell them apart.
                Return If(CustomerID_CustomerLK?.DatabaseMinorVersion, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerID_DatabaseMinorVersion_Label As String
        Get
            Dim labelText As String = ""
            ' Label text for the minor version, user-defined first and stock text second.
            If Not UserGetLabelDsc("CustomerID_DatabaseMinorVersion", labelText) Then labelText = EnsembleViewModel.GetTextString("DatabaseMinorVersion", "Database Minor Version")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CustomerID_DatabaseMinorVersion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_DatabaseMinorVersion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode whenever the version reads 0, including while the
                        ' record is still loading.
                        If CustomerID_DatabaseMinorVersion = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCustomer", "SQLServer")>
    Public ReadOnly Property CustomerID_SQLServer As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' Missing record reads as 0.
                Return If(CustomerID_CustomerLK?.SQLServer, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerID_SQLServer_Label As String
        Get
            Dim labelText As String = ""
            ' Key and default text are the same here, so the stock label is the column name as
            ' written.
            If Not UserGetLabelDsc("CustomerID_SQLServer", labelText) Then labelText = EnsembleViewModel.GetTextString("SQLServer", "SQLServer")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CustomerID_SQLServer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_SQLServer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A 0 value hides the field only in View mode; other modes show it.
                        If CustomerID_SQLServer = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCustomer", "CustomerPrefix", MaxLength:=6)>
    Public ReadOnly Property CustomerID_CustomerPrefix As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(CustomerPrefix Value)"
            Else
                ' The prefix string from the cached record, or Nothing without one.
                Return CustomerID_CustomerLK?.CustomerPrefix
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerID_CustomerPrefix_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("CustomerID_CustomerPrefix", labelText) Then labelText = EnsembleViewModel.GetTextString("CustomerPrefix", "Customer Prefix")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CustomerID_CustomerPrefix_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CustomerPrefix")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both hide the prefix in View mode.
                        If CustomerID_CustomerPrefix = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCustomer", "AvailableTextMsgs")>
    Public ReadOnly Property CustomerID_AvailableTextMsgs As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' Count from the cached record, 0 when none is cached.
                Return If(CustomerID_CustomerLK?.AvailableTextMsgs, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerID_AvailableTextMsgs_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("CustomerID_AvailableTextMsgs", labelText) Then labelText = EnsembleViewModel.GetTextString("AvailableTextMsgs", "Available Text Msgs")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CustomerID_AvailableTextMsgs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_AvailableTextMsgs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A count of 0 counts as empty and is hidden in View mode.
                        If CustomerID_AvailableTextMsgs = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCustomer", "CustomerNoTxt", MaxLength:=11)>
    Public ReadOnly Property CustomerID_CustomerNoTxt As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(CustomerNoTxt Value)"
            Else
                ' Text form of the customer number from the cached record; it is read separately
                ' from the numeric CustomerNo and can be empty while CustomerNo is not.
                Return CustomerID_CustomerLK?.CustomerNoTxt
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerID_CustomerNoTxt_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("CustomerID_CustomerNoTxt", labelText) Then labelText = EnsembleViewModel.GetTextString("CustomerNoTxt", "Customer No Txt")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CustomerID_CustomerNoTxt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_CustomerNoTxt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when the text is empty or no record is cached.
                        If CustomerID_CustomerNoTxt = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCustomer", "IsTestDatabase")>
    Public ReadOnly Property CustomerID_IsTestDatabase As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Design mode and a missing record both give False.
                Return If(CustomerID_CustomerLK?.IsTestDatabase, False)
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerID_IsTestDatabase_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("CustomerID_IsTestDatabase", labelText) Then labelText = EnsembleViewModel.GetTextString("IsTestDatabase", "Is Test Database")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CustomerID_IsTestDatabase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_IsTestDatabase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Both branches return True, so in Default a Boolean field is always shown,
                    ' even when False; unlike the numeric and text fields, False is not treated as
                    ' empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCustomer", "IsEvaluationDatabase")>
    Public ReadOnly Property CustomerID_IsEvaluationDatabase As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing record gives False, the same as a stored False.
                Return If(CustomerID_CustomerLK?.IsEvaluationDatabase, False)
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerID_IsEvaluationDatabase_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("CustomerID_IsEvaluationDatabase", labelText) Then labelText = EnsembleViewModel.GetTextString("IsEvaluationDatabase", "Is Evaluation Database")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CustomerID_IsEvaluationDatabase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_IsEvaluationDatabase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' As with IsTestDatabase, Default always shows the field whatever the mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCustomer", "PaymentProvider")>
    Public ReadOnly Property CustomerID_PaymentProvider As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' Provider number from the cached record, 0 when none is cached.
                Return If(CustomerID_CustomerLK?.PaymentProvider, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerID_PaymentProvider_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("CustomerID_PaymentProvider", labelText) Then labelText = EnsembleViewModel.GetTextString("PaymentProvider", "Payment Provider")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CustomerID_PaymentProvider_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_PaymentProvider")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A provider of 0 is hidden in View mode.
                        If CustomerID_PaymentProvider = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCustomer", "PaymentProviderAPIUrl", MaxLength:=200)>
    Public ReadOnly Property CustomerID_PaymentProviderAPIUrl As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PaymentProviderAPIUrl Value)"
            Else
                ' API address string from the cached record, passed through unchanged.
                Return CustomerID_CustomerLK?.PaymentProviderAPIUrl
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerID_PaymentProviderAPIUrl_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("CustomerID_PaymentProviderAPIUrl", labelText) Then labelText = EnsembleViewModel.GetTextString("PaymentProviderAPIUrl", "Payment Provider APIUrl")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CustomerID_PaymentProviderAPIUrl_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderAPIUrl")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when empty or when no record is cached.
                        If CustomerID_PaymentProviderAPIUrl = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCustomer", "PaymentProviderPortalUrl", MaxLength:=200)>
    Public ReadOnly Property CustomerID_PaymentProviderPortalUrl As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PaymentProviderPortalUrl Value)"
            Else
                ' Portal address string from the cached record, passed through unchanged.
                Return CustomerID_CustomerLK?.PaymentProviderPortalUrl
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerID_PaymentProviderPortalUrl_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("CustomerID_PaymentProviderPortalUrl", labelText) Then labelText = EnsembleViewModel.GetTextString("PaymentProviderPortalUrl", "Payment Provider Portal Url")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CustomerID_PaymentProviderPortalUrl_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderPortalUrl")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty or missing portal text hides the field in View mode only.
                        If CustomerID_PaymentProviderPortalUrl = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCustomer", "PaymentProviderClientKey", MaxLength:=100)>
    Public ReadOnly Property CustomerID_PaymentProviderClientKey As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PaymentProviderClientKey Value)"
            Else
                ' Client key text from the cached record, returned as stored.
                Return CustomerID_CustomerLK?.PaymentProviderClientKey
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerID_PaymentProviderClientKey_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("CustomerID_PaymentProviderClientKey", labelText) Then labelText = EnsembleViewModel.GetTextString("PaymentProviderClientKey", "Payment Provider Client Key")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CustomerID_PaymentProviderClientKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderClientKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty client key is hidden in View mode.
                        If CustomerID_PaymentProviderClientKey = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCustomer", "PaymentProviderServiceKey", MaxLength:=100)>
    Public ReadOnly Property CustomerID_PaymentProviderServiceKey As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PaymentProviderServiceKey Value)"
            Else
                ' Service key text from the cached record, returned as stored.
                Return CustomerID_CustomerLK?.PaymentProviderServiceKey
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerID_PaymentProviderServiceKey_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("CustomerID_PaymentProviderServiceKey", labelText) Then labelText = EnsembleViewModel.GetTextString("PaymentProviderServiceKey", "Payment Provider Service Key")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property CustomerID_PaymentProviderServiceKey_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID_PaymentProviderServiceKey")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty service key is hidden in View mode.
                        If CustomerID_PaymentProviderServiceKey = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblCustomer", "PaymentProviderPassword", MaxLength:=100)>
    Public ReadOnly Property CustomerID_PaymentProviderPassword As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PaymentProviderPassword Value)"
            Else
                ' Returns the cached record's password value as stored; design mode shows a
                ' placeholder instead.
                Return CustomerID_CustomerLK?.PaymentProviderPassword
            End If
        End Get
    End Property

    Public ReadOnly Property CustomerID_PaymentProviderPassword_Label As String
        Get
            Dim labelText As String = ""
            ' Label text for the password field, user-defined first and stock text second.
            If Not UserGetLabelDsc("CustomerID_PaymentProviderPassword", labelText) Then labelText = EnsembleViewModel.GetTextString("PaymentProviderPassword", "Payment Provider Password")
            Return labelText
        End Get
    End Property

End Class
