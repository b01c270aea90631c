' Adds read-only form fields to GroupMemberViewModel that show the booker's contact details and
' two looked-up records: the leave reason and the additional information form. Most fields come as
' a trio. A value getter returns a placeholder in design mode and otherwise reads through a lookup
' view model with null propagation. A label getter prefers a user-supplied label and falls back to
' a text lookup with an English default. A visibility getter asks for a user override before
' applying a view-mode rule. The two lookup properties turn an ID stored on this record into an
' item from a lookup list and cache it in a backing field, and every dependent LeaveReason_ and
' AdditionalInformationForm_ property reads through them.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Partial Public Class GroupMemberViewModel
  Inherits PupilActivityViewModel

#Region " Fields "

#End Region

#Region " Properties "
#Region " Form Field Properties "

  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
  Public ReadOnly Property Booker_AddressLine1() As String
    Get
      ' Design mode returns fixed placeholder text, so a form designer can lay out the field
      ' without a loaded booker.
      If Bootstrapper.isDesignMode Then
        Return "(AddressLine1 Value)"
      Else
        ' If Booker_BookerLK is Nothing, the null-conditional gives Nothing rather than throwing,
        ' so an unresolved booker reads as a missing value.
        Return Booker_BookerLK?.AddressLine1
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_AddressLine1_Label() As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Booker_AddressLine1", c) Then c = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
      Return c
    End Get
  End Property

  Public ReadOnly Property Booker_AddressLine1_Visible() As Boolean
    Get
      ' A user-code override wins: Hidden always hides and Visible always shows. Under Default,
      ' the field is hidden only in View mode when it is empty, and it is shown in every other
      ' mode so it can be filled in. Any other enum value hides the field.
      Select Case UserCodeCheckVisibility("Booker_AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In Visual Basic, string = treats Nothing as equal to "". So with no booker, for
            ' example Booker_BookerLK Nothing in View mode, the value is Nothing, the test is
            ' True, and the field is hidden.
            If Booker_AddressLine1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property Booker_AddressLine2() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AddressLine2 Value)"
      Else
        ' Same null-propagating read as AddressLine1. The second address line is Nothing whenever
        ' the booker lookup is unresolved.
        Return Booker_BookerLK?.AddressLine2
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_AddressLine2_Label() As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Booker_AddressLine2", c) Then c = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
      Return c
    End Get
  End Property

  Public ReadOnly Property Booker_AddressLine2_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty or missing second line hides the field in View mode only. In edit modes the
            ' Default branch below still shows it.
            If Booker_AddressLine2 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property Booker_Town() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Town Value)"
      Else
        ' Town reads through the same booker lookup, so it changes whenever Booker_BookerLK
        ' resolves to a different contact.
        Return Booker_BookerLK?.Town
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_Town_Label() As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Booker_Town", c) Then c = EnsembleViewModel.GetTextString("Town", "Town")
      Return c
    End Get
  End Property

  Public ReadOnly Property Booker_Town_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Empty-string test as for the address lines. Nothing and "" both hide Town in View
            ' mode.
            If Booker_Town = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' County carries the same 50-character limit as the address and town fields.
  ''' </summary>
  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property Booker_County() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(County Value)"
      Else
        Return Booker_BookerLK?.County
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_County_Label() As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Booker_County", c) Then c = EnsembleViewModel.GetTextString("County", "County")
      Return c
    End Get
  End Property

  Public ReadOnly Property Booker_County_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Under Default, a blank county hides the field in View mode and shows it in edit
            ' modes.
            If Booker_County = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' PostCode uses a 10-character limit, tighter than the other address fields.
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property Booker_PostCode() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(PostCode Value)"
      Else
        Return Booker_BookerLK?.PostCode
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_PostCode_Label() As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Booker_PostCode", c) Then c = EnsembleViewModel.GetTextString("PostCode", "Post Code")
      Return c
    End Get
  End Property

  Public ReadOnly Property Booker_PostCode_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A missing post code, including one with no booker at all, hides this field in View
            ' mode.
            If Booker_PostCode = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Email allows up to 100 characters, double the address fields.
  ''' </summary>
  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property Booker_Email() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Email Value)"
      Else
        Return Booker_BookerLK?.Email
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_Email_Label() As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Booker_Email", c) Then c = EnsembleViewModel.GetTextString("Email", "Email")
      Return c
    End Get
  End Property

  Public ReadOnly Property Booker_Email_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A blank email hides the field only in View mode. Hidden and Visible overrides above
            ' still take precedence.
            If Booker_Email = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Mobile1 and LandLine1 share a 20-character limit.
  ''' </summary>
  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property Booker_Mobile1() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Mobile1 Value)"
      Else
        Return Booker_BookerLK?.Mobile1
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_Mobile1_Label() As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Booker_Mobile1", c) Then c = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
      Return c
    End Get
  End Property

  Public ReadOnly Property Booker_Mobile1_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Mobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Same View-mode emptiness rule as the other text fields.
            If Booker_Mobile1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
  Public ReadOnly Property Booker_LandLine1() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LandLine1 Value)"
      Else
        ' LandLine1 is Nothing whenever the booker lookup is Nothing.
        Return Booker_BookerLK?.LandLine1
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_LandLine1_Label() As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Booker_LandLine1", c) Then c = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
      Return c
    End Get
  End Property

  Public ReadOnly Property Booker_LandLine1_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_LandLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty land line hides the field in View mode.
            If Booker_LandLine1 = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This field is a nullable Guid rather than a string, so an absent value is Nothing instead of
  ''' an empty string.
  ''' </summary>
  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property Booker_ZendevioContactID() As Guid?
    Get
      Dim c As Guid?
      ' In design mode, Guid.Parse gives c a value, so the designer sees HasValue as True and the
      ' field stays visible in View mode.
      If Bootstrapper.isDesignMode Then
        c = Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' A Nothing booker propagates to a Guid? with no value, which the visibility check below
        ' treats as empty.
        c = Booker_BookerLK?.ZendevioContactID
      End If
      Return c
    End Get
  End Property

  Public ReadOnly Property Booker_ZendevioContactID_Label() As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Booker_ZendevioContactID", c) Then c = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
      Return c
    End Get
  End Property

  Public ReadOnly Property Booker_ZendevioContactID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Guid? has no empty-string form, so emptiness is tested with HasValue. A contact
            ' without this ID is hidden in View mode.
            If Not Booker_ZendevioContactID.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property Booker_BlockAllCommunication() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' If(x, False) turns the Boolean? from the null-conditional into False, so an unresolved
        ' booker reads as not blocked rather than Nothing.
        Return If(Booker_BookerLK?.BlockAllCommunication, False)
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_BlockAllCommunication_Label() As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Booker_BlockAllCommunication", c) Then c = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      Return c
    End Get
  End Property

  Public ReadOnly Property Booker_BlockAllCommunication_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' A Boolean has no empty state, so under Default the check box shows in View mode and
          ' every other mode alike.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Unlike the contact fields above, this flag is tagged with tblBooker; it still reads from the
  ''' same booker lookup.
  ''' </summary>
  <VSEditor("tblBooker", "Archive")>
  Public ReadOnly Property Booker_Archive() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' A missing booker coalesces to False, so it shows as not archived.
        Return If(Booker_BookerLK?.Archive, False)
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_Archive_Label() As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("Booker_Archive", c) Then c = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return c
    End Get
  End Property

  Public ReadOnly Property Booker_Archive_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Same always-shown Default rule as the other Boolean fields.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region
#Region " Lookups "

  ''' <summary>
  ''' Resolves the LeaveReason ID to a lookup item in this order. With no ID, it returns Nothing.
  ''' When the owning card's exact runtime type is LeaveReasonViewModel (GetType Is does not match
  ''' subclasses), it returns that card's own lookup without comparing IDs. When the list to search
  ''' is Nothing, it returns Nothing. Otherwise it returns a cached match, searching again only when
  ''' needed.
  ''' </summary>
  Public Property LeaveReason_LeaveReasonLK() As LKLeaveReasonViewModel
    Get
      If LeaveReason.HasValue Then
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(LeaveReasonViewModel) Then
          Return CType(ParentCollection.ParentRecordCardViewModel, LeaveReasonViewModel).LKLeaveReasonViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.LeaveReasonLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso LeaveReasonLK Is Nothing Then
          Return Nothing
        Else
          ' The cache is reused only while its ID still equals LeaveReason. For example, with
          ' LeaveReason = 3 and a cached item of ID 5, the cache is cleared and the list is
          ' searched; once an item with ID 3 is found, the next get returns it without searching.
          If m_LeaveReason_LeaveReasonLK Is Nothing OrElse m_LeaveReason_LeaveReasonLK.ID <> LeaveReason Then
            m_LeaveReason_LeaveReasonLK = Nothing
            ' While the member belongs to a collection, the collection's shared list is searched;
            ' otherwise the record's own LeaveReasonLK is used. The first item with a matching ID
            ' wins, and no match leaves the cache Nothing.
            If ParentCollection IsNot Nothing Then
              For Each item As LKLeaveReasonViewModel In ParentCollection.LeaveReasonLK
                If item.ID = LeaveReason Then
                  m_LeaveReason_LeaveReasonLK = item
                  Exit For
                End If
              Next
            Else
              For Each item As LKLeaveReasonViewModel In LeaveReasonLK
                If item.ID = LeaveReason Then
                  m_LeaveReason_LeaveReasonLK = item
                  Exit For
                End If
              Next
            End If
          End If
          Return m_LeaveReason_LeaveReasonLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKLeaveReasonViewModel)
      ' Assigning Nothing only clears the cache. LeaveReason keeps its ID and nothing is marked
      ' modified, so the next get searches the list again and finds the same item.
      m_LeaveReason_LeaveReasonLK = value
      ' With a Nothing LeaveReason, the <> comparison yields Nothing, which If treats as False.
      ' The Not HasValue test is what lets a first assignment through.
      If m_LeaveReason_LeaveReasonLK IsNot Nothing AndAlso (LeaveReason <> m_LeaveReason_LeaveReasonLK.ID OrElse Not LeaveReason.HasValue) Then
        LeaveReason = m_LeaveReason_LeaveReasonLK.ID
        ' Change tracking goes to the parent collection when this record is attached, and to the
        ' record itself otherwise.
        If Me.Attached Then
          ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property LeaveReason_DisplayName() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        ' The display name follows whatever the lookup getter resolves, so it is Nothing when
        ' there is no ID, no list or no match.
        Return LeaveReason_LeaveReasonLK?.DisplayName
      End If
    End Get
  End Property

  <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
  Public ReadOnly Property LeaveReason_LeaveReasonDsc() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LeaveReasonDsc Value)"
      Else
        ' Each read goes through the lookup getter. That call is cheap while the cached ID still
        ' matches, and it searches the list again after LeaveReason changes.
        Return LeaveReason_LeaveReasonLK?.LeaveReasonDsc
      End If
    End Get
  End Property

  Public ReadOnly Property LeaveReason_LeaveReasonDsc_Label() As String
    Get
      Dim c As String = ""
      ' The label key is LeaveReasonDsc, and its default text is "Leave Reason" rather than the
      ' column name.
      If Not UserGetLabelDsc("LeaveReason_LeaveReasonDsc", c) Then c = EnsembleViewModel.GetTextString("LeaveReasonDsc", "Leave Reason")
      Return c
    End Get
  End Property

  Public ReadOnly Property LeaveReason_LeaveReasonDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Reading the description here runs the lookup resolution. An unresolved leave reason
            ' gives Nothing, which compares equal to "" and hides the field in View mode.
            If LeaveReason_LeaveReasonDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblLeaveReason", "Archive")>
  Public ReadOnly Property LeaveReason_Archive() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' A Nothing lookup coalesces to False, so an unresolved leave reason reads as not
        ' archived.
        Return If(LeaveReason_LeaveReasonLK?.Archive, False)
      End If
    End Get
  End Property

  Public ReadOnly Property LeaveReason_Archive_Label() As String
    Get
      Dim c As String = ""
      ' Shares the generic "Archive" text key with Booker_Archive_Label, but UserGetLabelDsc is
      ' asked with its own field name first.
      If Not UserGetLabelDsc("LeaveReason_Archive", c) Then c = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return c
    End Get
  End Property

  Public ReadOnly Property LeaveReason_Archive_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("LeaveReason_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Boolean archive flag: under Default it shows in every view mode.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same resolution order as LeaveReason_LeaveReasonLK, applied to AdditionalInformationForm. An
  ''' owning card whose exact type is TortenixFormViewModel supplies its own lookup. Otherwise the
  ''' parent collection's TortenixFormLK list, or the record's own list when detached, is searched
  ''' by ID, and the match is cached.
  ''' </summary>
  Public Property AdditionalInformationForm_TortenixFormLK() As LKTortenixFormViewModel
    Get
      If AdditionalInformationForm.HasValue Then
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(TortenixFormViewModel) Then
          Return CType(ParentCollection.ParentRecordCardViewModel, TortenixFormViewModel).LKTortenixFormViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.TortenixFormLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso TortenixFormLK Is Nothing Then
          Return Nothing
        Else
          ' The cache is dropped and the search repeated only when the stored form ID no longer
          ' matches the cached item.
          If m_AdditionalInformationForm_TortenixFormLK Is Nothing OrElse m_AdditionalInformationForm_TortenixFormLK.ID <> AdditionalInformationForm Then
            m_AdditionalInformationForm_TortenixFormLK = Nothing
            If ParentCollection IsNot Nothing Then
              For Each item As LKTortenixFormViewModel In ParentCollection.TortenixFormLK
                If item.ID = AdditionalInformationForm Then
                  m_AdditionalInformationForm_TortenixFormLK = item
                  Exit For
                End If
              Next
            Else
              For Each item As LKTortenixFormViewModel In TortenixFormLK
                If item.ID = AdditionalInformationForm Then
                  m_AdditionalInformationForm_TortenixFormLK = item
                  Exit For
                End If
              Next
            End If
          End If
          Return m_AdditionalInformationForm_TortenixFormLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKTortenixFormViewModel)
      m_AdditionalInformationForm_TortenixFormLK = value
      ' As with the leave reason setter, the HasValue test covers a Nothing ID, whose <>
      ' comparison yields Nothing. Re-assigning the item that is already selected changes nothing
      ' and marks nothing modified.
      If m_AdditionalInformationForm_TortenixFormLK IsNot Nothing AndAlso (AdditionalInformationForm <> m_AdditionalInformationForm_TortenixFormLK.ID OrElse Not AdditionalInformationForm.HasValue) Then
        AdditionalInformationForm = m_AdditionalInformationForm_TortenixFormLK.ID
        If Me.Attached Then
          ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property AdditionalInformationForm_DisplayName() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        ' Nothing when the form ID is unset or the lookup cannot resolve it.
        Return AdditionalInformationForm_TortenixFormLK?.DisplayName
      End If
    End Get
  End Property

  <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(TortenixFormDsc Value)"
      Else
        ' The form description comes from the resolved lookup item, not from this record.
        Return AdditionalInformationForm_TortenixFormLK?.TortenixFormDsc
      End If
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label() As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", c) Then c = EnsembleViewModel.GetTextString("TortenixFormDsc", "Tortenix Form")
      Return c
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A blank or unresolved form description hides this field in View mode.
            If AdditionalInformationForm_TortenixFormDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The CSS text allows up to 10000 characters, far more than the other fields.
  ''' </summary>
  <VSEditor("tblTortenixForm", "TortenixFormCSS", MaxLength:=10000)>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(TortenixFormCSS Value)"
      Else
        Return AdditionalInformationForm_TortenixFormLK?.TortenixFormCSS
      End If
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Label() As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("AdditionalInformationForm_TortenixFormCSS", c) Then c = EnsembleViewModel.GetTextString("TortenixFormCSS", "Tortenix Form CSS")
      Return c
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormCSS")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Same View-mode emptiness rule. Nothing CSS, for example with no form selected, hides
            ' the field.
            If AdditionalInformationForm_TortenixFormCSS = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblTortenixForm", "Archive")>
  Public ReadOnly Property AdditionalInformationForm_Archive() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' Coalesces to False when the form lookup is Nothing.
        Return If(AdditionalInformationForm_TortenixFormLK?.Archive, False)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Label lookup as elsewhere: a user label for AdditionalInformationForm_Archive wins, otherwise
  ''' the shared "Archive" text key is used with its default.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_Archive_Label() As String
    Get
      Dim c As String = ""
      If Not UserGetLabelDsc("AdditionalInformationForm_Archive", c) Then c = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return c
    End Get
  End Property

#End Region
#End Region

End Class
