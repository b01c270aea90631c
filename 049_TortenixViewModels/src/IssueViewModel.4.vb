' Exposes read-only display data for an issue's linked customer record and for its severity and
' classification lookup rows, grouped per field into value, label, visibility and, for dates,
' formatted-text properties. Each value reads through a lookup object with null propagation, so a
' missing lookup yields Nothing, and in design mode it returns a fixed value without touching any
' lookup. Labels ask UserGetLabelDsc first and otherwise fall back to
' EnsembleViewModel.GetTextString with a key and an English default. Visibility asks
' UserCodeCheckVisibility, and its default rule hides empty values in browse mode. The two LK
' properties find the lookup row whose ID matches the issue's key, cache it in a private field,
' and have setters that write the ID back and raise the Modified flag.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy

Partial Public Class IssueViewModel
  Inherits ListModifyItemBaseViewModel

#Region " CustomerID_PaymentProviderPassword "
  ''' <summary>
  ''' Decides whether the customer's payment provider password field is shown, using the same
  ''' three-way rule as the other _Visible properties in this class.
  ''' </summary>
  Public ReadOnly Property CustomerID_PaymentProviderPassword_Visible As Boolean
    Get
      ' The user-code hook is always consulted first, so per-field overrides win over the built-in
      ' default rule below.
      Dim eVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_PaymentProviderPassword))
      Select Case eVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.INVISIBLE
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
          Return True
        ' The default rule only hides a value in browse mode; in any other view mode the field is
        ' shown even when it is empty.
        Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFUALT
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseMode Then
            ' VB string equality treats Nothing as equal to "", so this hides the field both when
            ' the password is empty and when no customer lookup is loaded.
            If CustomerID_PaymentProviderPassword = "" Then Return False
          End If
          Return True
      End Select
      ' Reached only for an enum value that none of the three cases covers, which is treated as
      ' hidden.
      Return False
    End Get
  End Property
#End Region
#Region " CustomerID_PaymentProviderRef "
  ''' <summary>
  ''' The attribute ties this property to the PaymentProviderRef column of tblCustomer, with a
  ''' maximum length of 100 characters.
  ''' </summary>
  <VSEditor("tblCustomer", "PaymentProviderRef", MaxLength:=100)>
  Public ReadOnly Property CustomerID_PaymentProviderRef As String
    Get
      ' Design mode returns fixed text so a designer surface can render without a loaded customer.
      If Bootstrapper.isDesignMode Then Return "(PaymentProviderRef Value)"
      ' Yields Nothing when CustomerID_CustomerLK is not set, instead of throwing.
      Return CustomerID_CustomerLK?.PaymentProviderRef
    End Get
  End Property

  ''' <summary>
  ''' The label text comes from a user override when UserGetLabelDsc returns True and fills
  ''' strLabelText by reference.
  ''' </summary>
  Public ReadOnly Property CustomerID_PaymentProviderRef_Label As String
    Get
      Dim strLabelText As String = ""
      If Not UserGetLabelDsc(NameOf(CustomerID_PaymentProviderRef), strLabelText) Then
        ' Fallback lookup by text key, where the second argument is the default text used when the
        ' key has no entry.
        strLabelText = EnsembleViewModel.GetTextString("PaymentProviderRef", "Payment Provider Ref")
      End If
      Return strLabelText
    End Get
  End Property
  ''' <summary>
  ''' In browse mode this hides the reference when it is empty or when no customer lookup exists,
  ''' since both compare equal to "".
  ''' </summary>
  Public ReadOnly Property CustomerID_PaymentProviderRef_Visible As Boolean
    Get
      Dim eVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_PaymentProviderRef))
      Select Case eVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.INVISIBLE
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFUALT
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseMode Then
            ' In browse mode a Nothing value also counts as empty here, so a missing customer
            ' hides the field.
            If CustomerID_PaymentProviderRef = "" Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region " CustomerID_APIKey0 "
  ''' <summary>
  ''' No MaxLength is given, unlike the string columns, as the value is a Guid.
  ''' </summary>
  <VSEditor("tblCustomer", "APIKey0")>
  Public ReadOnly Property CustomerID_APIKey0 As System.Guid
    Get
      ' Design mode returns a fixed Guid so bindings have a value without a customer lookup.
      If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return CustomerID_CustomerLK?.APIKey0
    End Get
  End Property

  Public ReadOnly Property CustomerID_APIKey0_Label As String
    Get
      Dim strLabelText As String = ""
      If Not UserGetLabelDsc(NameOf(CustomerID_APIKey0), strLabelText) Then
        strLabelText = EnsembleViewModel.GetTextString("APIKey0", "APIKey 0")
      End If
      Return strLabelText
    End Get
  End Property
  ''' <summary>
  ''' Unlike APIKey1 and APIKey2, this default rule never hides APIKey0, because the property is a
  ''' non-nullable Guid and has no empty state to test.
  ''' </summary>
  Public ReadOnly Property CustomerID_APIKey0_Visible As Boolean
    Get
      Dim eVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_APIKey0))
      Select Case eVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.INVISIBLE
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFUALT
          ' Shown in every view mode under the default rule.
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region " CustomerID_APIKey1 "
  ''' <summary>
  ''' Declared as Guid? so an unset key can be told apart from a set one and hidden in browse mode.
  ''' </summary>
  <VSEditor("tblCustomer", "APIKey1")>
  Public ReadOnly Property CustomerID_APIKey1 As System.Guid?
    Get
      ' Design mode returns a fixed Guid, which converts implicitly to the nullable return type.
      If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return CustomerID_CustomerLK?.APIKey1
    End Get
  End Property

  Public ReadOnly Property CustomerID_APIKey1_Label As String
    Get
      Dim strLabelText As String = ""
      If Not UserGetLabelDsc(NameOf(CustomerID_APIKey1), strLabelText) Then
        strLabelText = EnsembleViewModel.GetTextString("APIKey1", "APIKey 1")
      End If
      Return strLabelText
    End Get
  End Property
  Public ReadOnly Property CustomerID_APIKey1_Visible As Boolean
    Get
      Dim eVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_APIKey1))
      Select Case eVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.INVISIBLE
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFUALT
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseMode Then
            ' The empty test for a nullable key is HasValue, not a string comparison; an unset key
            ' or a missing customer lookup both hide it in browse mode.
            If Not CustomerID_APIKey1.HasValue Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region " CustomerID_APIKey2 "
  ''' <summary>
  ''' Same shape as APIKey1: a nullable Guid read from the customer lookup.
  ''' </summary>
  <VSEditor("tblCustomer", "APIKey2")>
  Public ReadOnly Property CustomerID_APIKey2 As System.Guid?
    Get
      If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return CustomerID_CustomerLK?.APIKey2
    End Get
  End Property

  Public ReadOnly Property CustomerID_APIKey2_Label As String
    Get
      Dim strLabelText As String = ""
      If Not UserGetLabelDsc(NameOf(CustomerID_APIKey2), strLabelText) Then
        strLabelText = EnsembleViewModel.GetTextString("APIKey2", "APIKey 2")
      End If
      Return strLabelText
    End Get
  End Property
  Public ReadOnly Property CustomerID_APIKey2_Visible As Boolean
    Get
      Dim eVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_APIKey2))
      Select Case eVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.INVISIBLE
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFUALT
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseMode Then
            ' In browse mode the field hides when the key is unset, just as for APIKey1.
            If Not CustomerID_APIKey2.HasValue Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region " CustomerID_Allocated "
  ''' <summary>
  ''' Boolean flag read from the customer lookup; design mode returns False.
  ''' </summary>
  <VSEditor("tblCustomer", "Allocated")>
  Public ReadOnly Property CustomerID_Allocated As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      Return CustomerID_CustomerLK?.Allocated
    End Get
  End Property

  Public ReadOnly Property CustomerID_Allocated_Label As String
    Get
      Dim strLabelText As String = ""
      If Not UserGetLabelDsc(NameOf(CustomerID_Allocated), strLabelText) Then
        strLabelText = EnsembleViewModel.GetTextString("Allocated", "Allocated")
      End If
      Return strLabelText
    End Get
  End Property
  ''' <summary>
  ''' Booleans have no empty state, so the default rule always shows this flag.
  ''' </summary>
  Public ReadOnly Property CustomerID_Allocated_Visible As Boolean
    Get
      Dim eVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_Allocated))
      Select Case eVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.INVISIBLE
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFUALT
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region " CustomerID_Archive "
  ''' <summary>
  ''' Archive flag of the linked customer, read from the customer lookup like the other customer
  ''' fields.
  ''' </summary>
  <VSEditor("tblCustomer", "Archive")>
  Public ReadOnly Property CustomerID_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      Return CustomerID_CustomerLK?.Archive
    End Get
  End Property

  Public ReadOnly Property CustomerID_Archive_Label As String
    Get
      Dim strLabelText As String = ""
      If Not UserGetLabelDsc(NameOf(CustomerID_Archive), strLabelText) Then
        strLabelText = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return strLabelText
    End Get
  End Property
  ''' <summary>
  ''' Always visible under the default rule, whatever the view mode.
  ''' </summary>
  Public ReadOnly Property CustomerID_Archive_Visible As Boolean
    Get
      Dim eVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_Archive))
      Select Case eVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.INVISIBLE
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFUALT
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region " CustomerID_ArchivedDate "
  ''' <summary>
  ''' Nullable date, so an unarchived customer or a missing lookup both give Nothing.
  ''' </summary>
  <VSEditor("tblCustomer", "ArchivedDate")>
  Public ReadOnly Property CustomerID_ArchivedDate As Date?
    Get
      ' Design mode builds a fixed date with CDate so the formatter and date bindings have
      ' something to show.
      If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
      Return CustomerID_CustomerLK?.ArchivedDate
    End Get
  End Property

  ''' <summary>
  ''' Formatted text for the archive date, returning "" when there is no date and no user-code
  ''' override.
  ''' </summary>
  Public ReadOnly Property CustomerID_ArchivedDate_Formatted As String
    Get
      Dim strFormatted As String = ""
      ' A user-code formatter takes priority; when it returns True its output is used as is and
      ' the built-in format is skipped.
      If Not UserGetFormattedValue(NameOf(CustomerID_ArchivedDate), strFormatted) Then
        ' The dd-MMM-yy pattern yields a zero-padded two-digit day, the month's abbreviated name
        ' in the current UI culture, and a two-digit year, so month names follow the user's
        ' interface language.
        If CustomerID_ArchivedDate.HasValue Then strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CustomerID_ArchivedDate)
      End If
      Return strFormatted
    End Get
  End Property
  Public ReadOnly Property CustomerID_ArchivedDate_Label As String
    Get
      Dim strLabelText As String = ""
      If Not UserGetLabelDsc(NameOf(CustomerID_ArchivedDate), strLabelText) Then
        strLabelText = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
      End If
      Return strLabelText
    End Get
  End Property
  ''' <summary>
  ''' In browse mode the date row hides when there is no archive date.
  ''' </summary>
  Public ReadOnly Property CustomerID_ArchivedDate_Visible As Boolean
    Get
      Dim eVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(CustomerID_ArchivedDate))
      Select Case eVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.INVISIBLE
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFUALT
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseMode Then
            ' The test is on the raw nullable value, not on the formatted text, so a user
            ' formatter that returns text does not keep a missing date visible.
            If Not CustomerID_ArchivedDate.HasValue Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region " IssueSeverity_IssueSeverityLK "
  ''' <summary>
  ''' The LKIssueSeverityViewModel record from which we have a value for IssueSeverity
  ''' <para>Based on the LK field for the IssueSeverity</para>
  ''' </summary>
  Public Property IssueSeverity_IssueSeverityLK As LKIssueSeverityViewModel
    Get
      ' When this issue list sits inside a severity's own record card, the card's lookup model is
      ' returned directly, skipping the ID search and the cache. GetType() Is matches the exact
      ' type only, so a subclass of IssueSeverityViewModel does not take this path.
      If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso
         ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(IssueSeverityViewModel) Then
        Return DirectCast(ParentCollection.ParentRecordCardViewModel, IssueSeverityViewModel).LKIssueSeverityViewModel
      End If

      ' Note that we need to be able to reset the value for IssueSeverityList during SyncLKValues which to needs to be called after 
      ' the LK information has been modified other SyncLKValues will get the list from the LK record but will not be able to 
      ' reset it unelss th eendpoint calls SyncLKValues
      If ParentCollection IsNot Nothing AndAlso ParentCollection.IssueSeverityLK Is Nothing Then
        ' With no lookup list on the parent collection there is nothing to search, so no severity
        ' is resolved.
        Return Nothing
      ElseIf ParentCollection Is Nothing AndAlso IssueSeverityLK Is Nothing Then
        ' A detached item with no lookup list of its own likewise resolves to Nothing.
        Return Nothing
      End If

      ' The cached row is reused only while its ID still equals IssueSeverity. For example, a
      ' cached ID of 3 stays valid until IssueSeverity becomes 5, which clears the cache and
      ' starts a new search.
      If m_IssueSeverity_IssueSeverityLK Is Nothing OrElse
         m_IssueSeverity_IssueSeverityLK.ID <> IssueSeverity Then
        ' The cache is cleared before searching, so if no row matches, the getter returns Nothing
        ' and searches again on the next read.
        m_IssueSeverity_IssueSeverityLK = Nothing
        ' An item in a collection searches the collection's shared lookup list, while a standalone
        ' item uses its own IssueSeverityLK.
        If ParentCollection IsNot Nothing Then
          ' Linear scan that stops at the first row with a matching ID, so if IDs repeat, the
          ' earliest row wins.
          For Each LKIssueSeverity In ParentCollection.IssueSeverityLK
            If LKIssueSeverity.ID = IssueSeverity Then
              m_IssueSeverity_IssueSeverityLK = LKIssueSeverity
              Exit For
            End If
          Next
        Else
          ' Same first-match scan over the item's own lookup list.
          For Each LKIssueSeverity In IssueSeverityLK
            If LKIssueSeverity.ID = IssueSeverity Then
              m_IssueSeverity_IssueSeverityLK = LKIssueSeverity
              Exit For
            End If
          Next
        End If
      End If
      ' Returns the cached row, which is Nothing when the scan found no match.
      Return m_IssueSeverity_IssueSeverityLK
    End Get
    Set(value As LKIssueSeverityViewModel)
      ' The value is stored before any checks, so assigning Nothing clears the cache but leaves
      ' IssueSeverity unchanged; the next read then searches again by that ID.
      m_IssueSeverity_IssueSeverityLK = value
      ' Only a real row can change the key.
      If m_IssueSeverity_IssueSeverityLK IsNot Nothing Then
        ' Assigning a row whose ID already equals IssueSeverity writes nothing and does not mark
        ' the record modified.
        If IssueSeverity <> m_IssueSeverity_IssueSeverityLK.ID Then
          IssueSeverity = m_IssueSeverity_IssueSeverityLK.ID
          ' An attached item reports the change through its parent collection's Modified flag; a
          ' detached item sets its own.
          If Attached Then
            ParentCollection.Modified = True
          Else
            Modified = True
          End If
        End If
      End If
    End Set
  End Property

#Region " IssueSeverity_DisplayName "
  ''' <summary>
  ''' Display name of the resolved severity row, or Nothing when the lookup cannot be resolved.
  ''' </summary>
  Public ReadOnly Property IssueSeverity_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Return IssueSeverity_IssueSeverityLK?.DisplayName
    End Get
  End Property

#End Region
#Region " IssueSeverity_IssueSeverityDsc "
  ''' <summary>
  ''' <para>Maz length 50</para>
  ''' </summary>
  <VSEditor("tblIssueSeverity", "IssueSeverityDsc", MaxLength:=50)>
  Public ReadOnly Property IssueSeverity_IssueSeverityDsc As String
    Get
      ' Design mode returns fixed text; otherwise the description comes from the resolved severity
      ' row.
      If Bootstrapper.isDesignMode Then Return "(IssueSeverityDsc Value)"
      Return IssueSeverity_IssueSeverityLK?.IssueSeverityDsc
    End Get
  End Property

  Public ReadOnly Property IssueSeverity_IssueSeverityDsc_Label As String
    Get
      Dim strLabelText As String = ""
      If Not UserGetLabelDsc(NameOf(IssueSeverity_IssueSeverityDsc), strLabelText) Then
        strLabelText = EnsembleViewModel.GetTextString("IssueSeverityDsc", "Issue Severity")
      End If
      Return strLabelText
    End Get
  End Property
  ''' <summary>
  ''' In browse mode this hides when the description is empty or when no severity row resolves,
  ''' since Nothing equals "" in VB.
  ''' </summary>
  Public ReadOnly Property IssueSeverity_IssueSeverityDsc_Visible As Boolean
    Get
      Dim eVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueSeverity_IssueSeverityDsc))
      Select Case eVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.INVISIBLE
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFUALT
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseMode Then
            ' An unresolved severity lookup also gives Nothing here, which hides the field in
            ' browse mode.
            If IssueSeverity_IssueSeverityDsc = "" Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region " IssueSeverity_IssueSeverityFullDsc "
  ''' <summary>
  ''' Full description of the Severity of an issue<br/>
  ''' <para>Max length 1000</para>
  ''' </summary>
  <VSEditor("tblIssueSeverity", "IssueSeverityFullDsc", MaxLength:=1000)>
  Public ReadOnly Property IssueSeverity_IssueSeverityFullDsc As String
    Get
      ' Full description of the resolved severity row, or Nothing when none resolves.
      If Bootstrapper.isDesignMode Then Return "(IssueSeverityFullDsc Value)"
      Return IssueSeverity_IssueSeverityLK?.IssueSeverityFullDsc
    End Get
  End Property

  Public ReadOnly Property IssueSeverity_IssueSeverityFullDsc_Label As String
    Get
      Dim strLabelText As String = ""
      If Not UserGetLabelDsc(NameOf(IssueSeverity_IssueSeverityFullDsc), strLabelText) Then
        strLabelText = EnsembleViewModel.GetTextString("IssueSeverityFullDsc", "Issue Severity Full")
      End If
      Return strLabelText
    End Get
  End Property
  Public ReadOnly Property IssueSeverity_IssueSeverityFullDsc_Visible As Boolean
    Get
      Dim eVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueSeverity_IssueSeverityFullDsc))
      Select Case eVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.INVISIBLE
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFUALT
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseMode Then
            ' Same browse-mode empty test as the short description.
            If IssueSeverity_IssueSeverityFullDsc = "" Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region " IssueSeverity_IssueSeverityImportance "
  ''' <summary>
  ''' Severity order (with 1 corresponding to the highest severity grade) used to determine order to list. Also used by auto update rule to determine what severity of an event<br/>
  ''' </summary>
  <VSEditor("tblIssueSeverity", "IssueSeverityImportance")>
  Public ReadOnly Property IssueSeverity_IssueSeverityImportance As Byte
    Get
      ' Design mode returns 1; otherwise the importance comes from the resolved severity row.
      If Bootstrapper.isDesignMode Then Return 1
      Return IssueSeverity_IssueSeverityLK?.IssueSeverityImportance
    End Get
  End Property

  Public ReadOnly Property IssueSeverity_IssueSeverityImportance_Label As String
    Get
      Dim strLabelText As String = ""
      If Not UserGetLabelDsc(NameOf(IssueSeverity_IssueSeverityImportance), strLabelText) Then
        strLabelText = EnsembleViewModel.GetTextString("IssueSeverityImportance", "Issue Severity Importance")
      End If
      Return strLabelText
    End Get
  End Property
  ''' <summary>
  ''' Numeric fields have no empty test here, so the default rule always shows the importance.
  ''' </summary>
  Public ReadOnly Property IssueSeverity_IssueSeverityImportance_Visible As Boolean
    Get
      Dim eVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueSeverity_IssueSeverityImportance))
      Select Case eVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.INVISIBLE
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFUALT
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region " IssueSeverity_Archive "
  ''' <summary>
  ''' Issue not to be included in any list<br/>
  ''' <para>Defaulted to False</para>
  ''' </summary>
  <VSEditor("tblIssueSeverity", "Archive")>
  Public ReadOnly Property IssueSeverity_Archive As Boolean
    Get
      ' Archive flag of the resolved severity row; design mode returns False.
      If Bootstrapper.isDesignMode Then Return False
      Return IssueSeverity_IssueSeverityLK?.Archive
    End Get
  End Property

  Public ReadOnly Property IssueSeverity_Archive_Label As String
    Get
      Dim strLabelText As String = ""
      If Not UserGetLabelDsc(NameOf(IssueSeverity_Archive), strLabelText) Then
        strLabelText = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return strLabelText
    End Get
  End Property
  ''' <summary>
  ''' Always visible under the default rule.
  ''' </summary>
  Public ReadOnly Property IssueSeverity_Archive_Visible As Boolean
    Get
      Dim eVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueSeverity_Archive))
      Select Case eVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.INVISIBLE
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFUALT
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#End Region
#Region " IssueClassification_IssueClassificationLK "
  ''' <summary>
  ''' The LKIssueClassificationViewModel record from which we have a value for IssueClassification
  ''' <para>Based on the LK field for the IssueClassification</para>
  ''' </summary>
  Public Property IssueClassification_IssueClassificationLK As LKIssueClassificationViewModel
    Get
      ' IssueClassification is nullable, unlike IssueSeverity, so an issue with no classification
      ' resolves to Nothing before any lookup or cache check.
      If IssueClassification IsNot Nothing Then
        ' As with severity, an enclosing IssueClassificationViewModel card supplies the row
        ' directly, matched by exact type.
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso
           ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(IssueClassificationViewModel) Then
          Return DirectCast(ParentCollection.ParentRecordCardViewModel, IssueClassificationViewModel).LKIssueClassificationViewModel
        End If

        ' Note that we need to be able to reset the value for IssueClassificationList during SyncLKValues which to needs to be called after 
        ' the LK information has been modified other SyncLKValues will get the list from the LK record but will not be able to 
        ' reset it unelss th eendpoint calls SyncLKValues
        If ParentCollection IsNot Nothing AndAlso ParentCollection.IssueClassificationLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso IssueClassificationLK Is Nothing Then
          Return Nothing
        End If

        ' Reached only when IssueClassification has a value, so this ID comparison always has a
        ' concrete right-hand side.
        If m_IssueClassification_IssueClassificationLK Is Nothing OrElse
           m_IssueClassification_IssueClassificationLK.ID <> IssueClassification Then
          m_IssueClassification_IssueClassificationLK = Nothing
          If ParentCollection IsNot Nothing Then
            For Each LKIssueClassification In ParentCollection.IssueClassificationLK
              If LKIssueClassification.ID = IssueClassification Then
                m_IssueClassification_IssueClassificationLK = LKIssueClassification
                Exit For
              End If
            Next
          Else
            For Each LKIssueClassification In IssueClassificationLK
              If LKIssueClassification.ID = IssueClassification Then
                m_IssueClassification_IssueClassificationLK = LKIssueClassification
                Exit For
              End If
            Next
          End If
        End If
        Return m_IssueClassification_IssueClassificationLK
      Else
        ' The branch taken when the issue has no classification key.
        Return Nothing
      End If
    End Get
    Set(value As LKIssueClassificationViewModel)
      ' Storing Nothing clears the cache without clearing IssueClassification.
      m_IssueClassification_IssueClassificationLK = value
      ' With a Nothing key, the <> comparison yields Nothing, which If treats as False, so the
      ' explicit Is Nothing test is what lets a first assignment set the key.
      If m_IssueClassification_IssueClassificationLK IsNot Nothing AndAlso
         (IssueClassification <> m_IssueClassification_IssueClassificationLK.ID OrElse IssueClassification Is Nothing) Then
        IssueClassification = m_IssueClassification_IssueClassificationLK.ID
        ' The change is flagged on the parent collection when attached, otherwise on the item
        ' itself, matching the severity setter.
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property

#Region " IssueClassification_DisplayName "
  ''' <summary>
  ''' Display name of the resolved classification, which is Nothing when the issue has no
  ''' classification.
  ''' </summary>
  Public ReadOnly Property IssueClassification_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      Return IssueClassification_IssueClassificationLK?.DisplayName
    End Get
  End Property

#End Region
#Region " IssueClassification_IssueClassificationDsc "
  ''' <summary>
  ''' <para>Maz length 30</para>
  ''' </summary>
  <VSEditor("tblIssueClassification", "IssueClassificationDsc", MaxLength:=30)>
  Public ReadOnly Property IssueClassification_IssueClassificationDsc As String
    Get
      ' Design mode returns fixed text; otherwise the description comes from the resolved
      ' classification row.
      If Bootstrapper.isDesignMode Then Return "(IssueClassificationDsc Value)"
      Return IssueClassification_IssueClassificationLK?.IssueClassificationDsc
    End Get
  End Property

  Public ReadOnly Property IssueClassification_IssueClassificationDsc_Label As String
    Get
      Dim strLabelText As String = ""
      If Not UserGetLabelDsc(NameOf(IssueClassification_IssueClassificationDsc), strLabelText) Then
        strLabelText = EnsembleViewModel.GetTextString("IssueClassificationDsc", "Issue Classification")
      End If
      Return strLabelText
    End Get
  End Property
  Public ReadOnly Property IssueClassification_IssueClassificationDsc_Visible As Boolean
    Get
      Dim eVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueClassification_IssueClassificationDsc))
      Select Case eVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.INVISIBLE
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFUALT
          If ViewMode = TortenixCoreEnums.ViewModeEnum.BrowseMode Then
            ' In browse mode this hides when the issue has no classification, when no row matches,
            ' or when the description is empty.
            If IssueClassification_IssueClassificationDsc = "" Then Return False
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#Region " IssueClassification_Archive "
  ''' <summary>
  ''' <para>Defaulted to False</para>
  ''' </summary>
  <VSEditor("tblIssueClassification", "Archive")>
  Public ReadOnly Property IssueClassification_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      ' Archive flag of the resolved classification row; design mode returns False.
      Return IssueClassification_IssueClassificationLK?.Archive
    End Get
  End Property

  Public ReadOnly Property IssueClassification_Archive_Label As String
    Get
      Dim strLabelText As String = ""
      If Not UserGetLabelDsc(NameOf(IssueClassification_Archive), strLabelText) Then
        strLabelText = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return strLabelText
    End Get
  End Property
  ''' <summary>
  ''' Always visible under the default rule, even when no classification is resolved.
  ''' </summary>
  Public ReadOnly Property IssueClassification_Archive_Visible As Boolean
    Get
      Dim eVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(IssueClassification_Archive))
      Select Case eVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.INVISIBLE
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VISIBLE
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.USE_DEFUALT
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region
#End Region
End Class
