' Exposes a booking contact's details, a leave reason and a discount code as read-only display
' properties on the delegate view model. Each value is read through a lookup object, and fixed
' placeholders are returned instead when Bootstrapper.isDesignMode is set. Most fields come as a
' group: the value; a Label that prefers a user override from UserGetLabelDsc over text from
' EnsembleViewModel.GetTextString; a Visible flag driven by UserCodeCheckVisibility and the view
' mode; and, for dates, a Formatted string. Visible and Formatted read the value property, so they
' follow whatever that getter returns, including placeholders. The two settable lookup properties
' find a view model by its stored Guid key and cache it in a backing field. On set, they write the
' key back and flag the owning collection or the record as modified.
Imports System.Data.SqlClient
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Zendevio.Models

Partial Public Class EventDelegateViewModel
  Inherits PupilActivityViewModel

#Region "CreatedDate"

#End Region


#Region "ParentCollection"

#End Region

#Region "Booker/Parent"


#Region "Booker_CreatedDate"
  ''' <summary>
  ''' Every _Visible property here follows the same rule. An explicit Hidden or Visible answer from
  ''' UserCodeCheckVisibility wins. UseDefault hides the field only in View mode and only when its
  ''' value is empty. Any other enum value hides it.
  ''' </summary>
  Public ReadOnly Property Booker_CreatedDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_CreatedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An unset created date is recognised by DateTime.MinValue rather than by HasValue, so
            ' in View mode a booker whose created date equals MinValue has the field hidden.
            If Booker_CreatedDate = DateTime.MinValue Then Return False
            Return True
          End If
          ' Outside View mode the field is shown even when its value is empty.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Booker_ActiveToDate"
  <VSEditor("tblContact", "ActiveToDate")>
  Public ReadOnly Property Booker_ActiveToDate() As Nullable(Of DateTime)
    Get
      Dim result As Nullable(Of DateTime)
      ' Design mode returns a fixed placeholder date, so HasValue is True and the field shows in
      ' the designer.
      If Bootstrapper.isDesignMode Then
        result = CDate("01-Jan-2000")
      Else
        ' The null-conditional gives Nothing when Booker_ContactLK is Nothing instead of throwing,
        ' and that empty value then hides the field in View mode.
        result = Booker_ContactLK?.ActiveToDate
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_ActiveToDate_Formatted() As String
    Get
      Dim result As String = ""
      ' UserGetFormattedValue returns True when it has filled result itself; only when it returns
      ' False is the built-in date pattern applied.
      If Not UserGetFormattedValue("Booker_ActiveToDate", result) Then
        ' A Nullable(Of DateTime) that has a value boxes as its underlying DateTime, so the
        ' dd-MMM-yy pattern applies: two-digit day, abbreviated month name taken from
        ' CurrentUICulture, two-digit year. With no value and no override, the result stays "".
        If Booker_ActiveToDate.HasValue Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_ActiveToDate)
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_ActiveToDate_Label() As String
    Get
      Dim result As String = ""
      ' The override hook fills result and returns True; otherwise GetTextString receives the
      ' column name together with a readable default caption.
      If Not UserGetLabelDsc("Booker_ActiveToDate", result) Then result = EnsembleViewModel.GetTextString("ActiveToDate", "Active To Date")
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_ActiveToDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_ActiveToDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A nullable date counts as empty when HasValue is False, which is also the case when
            ' there is no booker contact.
            If Not Booker_ActiveToDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Booker_ContactCategory"
  <VSEditor("tblContact", "ContactCategory")>
  Public ReadOnly Property Booker_ContactCategory() As Integer
    Get
      If Bootstrapper.isDesignMode Then
        ' The design-time placeholder 1 is nonzero, so the field stays visible in the designer.
        Return 1
      Else
        ' If collapses a missing contact to 0, so to callers "no booker" and "category 0" look the
        ' same.
        Return If(Booker_ContactLK?.ContactCategory, 0)
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_ContactCategory_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_ContactCategory", result) Then result = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_ContactCategory_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_ContactCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' For example, with no booker Booker_ContactCategory is 0, so the field is hidden in
            ' View mode but shown in every other mode.
            If Booker_ContactCategory = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Booker_Notes"
  <VSEditor("tblContact", "Notes", MaxLength:=10000)>
  Public ReadOnly Property Booker_Notes() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Notes Value)"
      Else
        ' Returns Nothing when there is no booker contact.
        Return Booker_ContactLK?.Notes
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_Notes_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_Notes", result) Then result = EnsembleViewModel.GetTextString("Notes", "Notes")
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_Notes_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Notes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In VB a Nothing string compares equal to "", so both a missing contact and empty
            ' notes hide the field in View mode.
            If Booker_Notes = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Booker_ZendevioContactID"
  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property Booker_ZendevioContactID() As Nullable(Of System.Guid)
    Get
      Dim result As Nullable(Of System.Guid)
      If Bootstrapper.isDesignMode Then
        ' Design mode returns a Guid parsed from a fixed string, so HasValue is True and the field
        ' shows in the designer.
        result = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Nothing when Booker_ContactLK is Nothing, which hides the field in View mode under
        ' UseDefault.
        result = Booker_ContactLK?.ZendevioContactID
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_ZendevioContactID_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_ZendevioContactID", result) Then result = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_ZendevioContactID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not Booker_ZendevioContactID.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Booker_BusinessType"
  <VSEditor("tblContact", "BusinessType")>
  Public ReadOnly Property Booker_BusinessType() As Nullable(Of System.Guid)
    Get
      Dim result As Nullable(Of System.Guid)
      If Bootstrapper.isDesignMode Then
        result = System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' As with Booker_ZendevioContactID, a missing contact yields no value.
        result = Booker_ContactLK?.BusinessType
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_BusinessType_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_BusinessType", result) Then result = EnsembleViewModel.GetTextString("BusinessType", "Business Type")
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_BusinessType_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_BusinessType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not Booker_BusinessType.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Booker_Longitude"
  <VSEditor("tblContact", "Longitude")>
  Public ReadOnly Property Booker_Longitude() As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1.0F
      Else
        ' A missing contact yields 0.0F, the same value a stored longitude of exactly zero has,
        ' and the check in Booker_Longitude_Visible treats both alike.
        Return If(Booker_ContactLK?.Longitude, 0.0F)
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_Longitude_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_Longitude", result) Then result = EnsembleViewModel.GetTextString("Longitude", "Longitude")
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_Longitude_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Longitude")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' This is an exact float comparison: any nonzero longitude, however small, keeps the
            ' field visible in View mode.
            If Booker_Longitude = 0.0F Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Booker_Latitude"
  <VSEditor("tblContact", "Latitude")>
  Public ReadOnly Property Booker_Latitude() As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1.0F
      Else
        ' As with longitude, a missing contact reads as 0.0F.
        Return If(Booker_ContactLK?.Latitude, 0.0F)
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_Latitude_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_Latitude", result) Then result = EnsembleViewModel.GetTextString("Latitude", "Latitude")
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_Latitude_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Latitude")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A latitude of exactly 0.0F, whether stored or caused by a missing contact, hides the
            ' field in View mode.
            If Booker_Latitude = 0.0F Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Booker_BlockAllCommunication"
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property Booker_BlockAllCommunication() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' A missing contact reads as False, the same as a contact that does not block
        ' communication.
        Return If(Booker_ContactLK?.BlockAllCommunication, False)
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_BlockAllCommunication_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_BlockAllCommunication", result) Then result = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_BlockAllCommunication_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' A Boolean has no empty state, so UseDefault shows the field in every mode, View
          ' included.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Booker_Tags"
  <VSEditor("tblContact", "Tags", MaxLength:=4000)>
  Public ReadOnly Property Booker_Tags() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Tags Value)"
      Else
        ' Nothing when there is no contact; the View-mode check below treats that like "".
        Return Booker_ContactLK?.Tags
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_Tags_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_Tags", result) Then result = EnsembleViewModel.GetTextString("Tags", "Tags")
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_Tags_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Tags")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Booker_Tags = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Booker_Archive"
  <VSEditor("tblContact", "Archive")>
  Public ReadOnly Property Booker_Archive() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' A missing contact reads as False.
        Return If(Booker_ContactLK?.Archive, False)
      End If
    End Get
  End Property

  Public ReadOnly Property Booker_Archive_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_Archive", result) Then result = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_Archive_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' As with Booker_BlockAllCommunication, UseDefault shows this Boolean field in every
          ' mode.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Booker_ArchivedDate"
  <VSEditor("tblContact", "ArchivedDate")>
  Public ReadOnly Property Booker_ArchivedDate() As Nullable(Of DateTime)
    Get
      Dim result As Nullable(Of DateTime)
      If Bootstrapper.isDesignMode Then
        ' The same fixed placeholder date is used as for the other Booker dates.
        result = CDate("01-Jan-2000")
      Else
        result = Booker_ContactLK?.ArchivedDate
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_ArchivedDate_Formatted() As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("Booker_ArchivedDate", result) Then
        ' This uses the same pattern and culture as Booker_ActiveToDate_Formatted, and gives ""
        ' when there is no date.
        If Booker_ArchivedDate.HasValue Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_ArchivedDate)
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_ArchivedDate_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_ArchivedDate", result) Then result = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_ArchivedDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_ArchivedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not Booker_ArchivedDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Booker_AnonymisedDate"
  <VSEditor("tblContact", "AnonymisedDate")>
  Public ReadOnly Property Booker_AnonymisedDate() As Nullable(Of DateTime)
    Get
      Dim result As Nullable(Of DateTime)
      If Bootstrapper.isDesignMode Then
        result = CDate("01-Jan-2000")
      Else
        result = Booker_ContactLK?.AnonymisedDate
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_AnonymisedDate_Formatted() As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("Booker_AnonymisedDate", result) Then
        ' This uses the same pattern and culture as the other Booker date fields, and gives ""
        ' when there is no date.
        If Booker_AnonymisedDate.HasValue Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Booker_AnonymisedDate)
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_AnonymisedDate_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_AnonymisedDate", result) Then result = EnsembleViewModel.GetTextString("AnonymisedDate", "Anonymised Date")
      Return result
    End Get
  End Property

  Public ReadOnly Property Booker_AnonymisedDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_AnonymisedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not Booker_AnonymisedDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#End Region

#Region "LeaveReason"

#Region "LeaveReason_LeaveReasonLK"

  ''' <summary>
  ''' Resolves the leave reason lookup row for the Guid in LeaveReason. When the parent collection
  ''' belongs to a LeaveReasonViewModel record card, that card's own LKLeaveReasonViewModel is
  ''' returned without searching. Otherwise the list is taken from ParentCollection.LeaveReasonLK,
  ''' or from Me.LeaveReasonLK when there is no parent collection. The match is cached in
  ''' m_LeaveReason_LeaveReasonLK, so repeated reads with the same key skip the scan.
  ''' </summary>
  Public Property LeaveReason_LeaveReasonLK() As LKLeaveReasonViewModel
    Get
      Dim result As LKLeaveReasonViewModel = Nothing

      Dim key As Nullable(Of System.Guid) = Me.LeaveReason
      ' With no key, the result stays Nothing and the cache is left as it was.
      If key.HasValue = True Then
        ' GetType Is compares exact runtime types, so a subclass of LeaveReasonViewModel does not
        ' take this shortcut.
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(LeaveReasonViewModel) Then
          result = CType(ParentCollection.ParentRecordCardViewModel, LeaveReasonViewModel).LKLeaveReasonViewModel
        Else
          If ParentCollection IsNot Nothing AndAlso ParentCollection.LeaveReasonLK Is Nothing Then
            ' Exit Property returns Nothing here, because nothing has been assigned to the
            ' property's implicit return value; a missing list is therefore the same as no match.
            Exit Property
          ElseIf ParentCollection Is Nothing AndAlso Me.LeaveReasonLK Is Nothing Then
            Exit Property
          Else
            ' The cache is reused only while its ID still equals the key; after LeaveReason
            ' changes, the next read clears the cache and scans again.
            If m_LeaveReason_LeaveReasonLK Is Nothing OrElse m_LeaveReason_LeaveReasonLK.ID <> key Then
              ' Clearing before the scan means a key that is absent from the list leaves both the
              ' cache and the result as Nothing, rather than keeping the row for an earlier key.
              m_LeaveReason_LeaveReasonLK = Nothing
              If ParentCollection IsNot Nothing Then
                ' This is a linear scan, and the first item with a matching ID wins, so duplicate
                ' IDs resolve to the earliest one in the list.
                For Each item In ParentCollection.LeaveReasonLK
                  If item.ID = key Then
                    m_LeaveReason_LeaveReasonLK = item
                    Exit For
                  End If
                Next
              Else
                ' The same scan runs over this record's own list when it is not in a collection.
                For Each item In Me.LeaveReasonLK
                  If item.ID = key Then
                    m_LeaveReason_LeaveReasonLK = item
                    Exit For
                  End If
                Next
              End If
            End If
            result = m_LeaveReason_LeaveReasonLK
          End If
        End If
      End If

      Return result
    End Get
    Set(value As LKLeaveReasonViewModel)
      ' The cache takes the assigned value even when it is Nothing; in that case LeaveReason and
      ' the modified flags are left unchanged.
      m_LeaveReason_LeaveReasonLK = value
      ' In VB, comparing a nullable Guid that is Nothing yields Nothing, which If treats as False.
      ' The explicit Is Nothing test is therefore what lets an assignment onto an empty key go
      ' through. Assigning the row that is already selected changes nothing and marks nothing as
      ' modified.
      If m_LeaveReason_LeaveReasonLK IsNot Nothing AndAlso (Me.LeaveReason <> m_LeaveReason_LeaveReasonLK.ID OrElse Me.LeaveReason Is Nothing) Then
        Me.LeaveReason = m_LeaveReason_LeaveReasonLK.ID
        ' When Attached is True the change is flagged on ParentCollection instead of on this
        ' record, which relies on ParentCollection being set whenever Attached is True.
        If Me.Attached = True Then
          ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property

#Region "LeaveReason_DisplayName"
  Public ReadOnly Property LeaveReason_DisplayName() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        ' Nothing when no leave reason resolves, which covers an unset key, a missing list and a
        ' key absent from the list.
        Return LeaveReason_LeaveReasonLK?.DisplayName
      End If
    End Get
  End Property
#End Region

#Region "LeaveReason_LeaveReasonDsc"
  <VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
  Public ReadOnly Property LeaveReason_LeaveReasonDsc() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LeaveReasonDsc Value)"
      Else
        ' Nothing whenever LeaveReason_LeaveReasonLK resolves to Nothing.
        Return LeaveReason_LeaveReasonLK?.LeaveReasonDsc
      End If
    End Get
  End Property

  Public ReadOnly Property LeaveReason_LeaveReasonDsc_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("LeaveReason_LeaveReasonDsc", result) Then result = EnsembleViewModel.GetTextString("LeaveReasonDsc", "Leave Reason")
      Return result
    End Get
  End Property

  Public ReadOnly Property LeaveReason_LeaveReasonDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("LeaveReason_LeaveReasonDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A lookup that did not resolve gives Nothing, which VB compares equal to "", so the
            ' field is hidden in View mode.
            If LeaveReason_LeaveReasonDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "LeaveReason_Archive"
  <VSEditor("tblLeaveReason", "Archive")>
  Public ReadOnly Property LeaveReason_Archive() As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' A lookup that did not resolve reads as False.
        Return If(LeaveReason_LeaveReasonLK?.Archive, False)
      End If
    End Get
  End Property

  Public ReadOnly Property LeaveReason_Archive_Label() As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("LeaveReason_Archive", result) Then result = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return result
    End Get
  End Property

  Public ReadOnly Property LeaveReason_Archive_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("LeaveReason_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' Boolean field, so UseDefault shows it in every mode.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#End Region

#End Region

#Region "DiscountCodeID"

#Region "DiscountCodeID_DiscountCodeLK"

  ''' <summary>
  ''' Resolves the discount code the same way as LeaveReason_LeaveReasonLK, keyed by DiscountCodeID.
  ''' A DiscountCodeViewModel parent card supplies its LKDiscountCodeViewModel directly. Otherwise
  ''' the DiscountCodeLK list of the collection, or of this record, is scanned, and the hit is
  ''' cached in m_DiscountCodeID_DiscountCodeLK.
  ''' </summary>
  Public Property DiscountCodeID_DiscountCodeLK() As LKDiscountCodeViewModel
    Get
      Dim result As LKDiscountCodeViewModel = Nothing

      Dim key As Nullable(Of System.Guid) = Me.DiscountCodeID
      If key.HasValue = True Then
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(DiscountCodeViewModel) Then
          result = CType(ParentCollection.ParentRecordCardViewModel, DiscountCodeViewModel).LKDiscountCodeViewModel
        Else
          If ParentCollection IsNot Nothing AndAlso ParentCollection.DiscountCodeLK Is Nothing Then
            ' No list to search, so the getter returns Nothing through Exit Property.
            Exit Property
          ElseIf ParentCollection Is Nothing AndAlso Me.DiscountCodeLK Is Nothing Then
            Exit Property
          Else
            ' The cache is reused only while its ID matches DiscountCodeID; otherwise it is
            ' cleared and rebuilt from the first matching item.
            If m_DiscountCodeID_DiscountCodeLK Is Nothing OrElse m_DiscountCodeID_DiscountCodeLK.ID <> key Then
              m_DiscountCodeID_DiscountCodeLK = Nothing
              If ParentCollection IsNot Nothing Then
                For Each item In ParentCollection.DiscountCodeLK
                  If item.ID = key Then
                    m_DiscountCodeID_DiscountCodeLK = item
                    Exit For
                  End If
                Next
              Else
                For Each item In Me.DiscountCodeLK
                  If item.ID = key Then
                    m_DiscountCodeID_DiscountCodeLK = item
                    Exit For
                  End If
                Next
              End If
            End If
            result = m_DiscountCodeID_DiscountCodeLK
          End If
        End If
      End If

      Return result
    End Get
    Set(value As LKDiscountCodeViewModel)
      m_DiscountCodeID_DiscountCodeLK = value
      ' When DiscountCodeID is Nothing and a code with an ID is assigned, <> yields Nothing but Is
      ' Nothing yields True. The ID is then written, and the record, or its collection when
      ' Attached, is marked modified.
      If m_DiscountCodeID_DiscountCodeLK IsNot Nothing AndAlso (Me.DiscountCodeID <> m_DiscountCodeID_DiscountCodeLK.ID OrElse Me.DiscountCodeID Is Nothing) Then
        Me.DiscountCodeID = m_DiscountCodeID_DiscountCodeLK.ID
        If Me.Attached = True Then
          ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property

#Region "DiscountCodeID_DisplayName"
  Public ReadOnly Property DiscountCodeID_DisplayName() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        ' Nothing when no discount code resolves from DiscountCodeID.
        Return DiscountCodeID_DiscountCodeLK?.DisplayName
      End If
    End Get
  End Property
#End Region

#Region "DiscountCodeID_DiscountCode"
  <VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)>
  Public ReadOnly Property DiscountCodeID_DiscountCode() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DiscountCode Value)"
      Else
        ' Nothing whenever DiscountCodeID_DiscountCodeLK resolves to Nothing.
        Return DiscountCodeID_DiscountCodeLK?.DiscountCode
      End If
    End Get
  End Property
#End Region

#End Region
#End Region

#Region "Reason"

#End Region


End Class
