' Extends DiaryViewModel with read-only properties that expose fields of two linked records: the
' activity plan year whose ID is held in ActivityPlanYear, and the contact returned by
' Owner_ContactLK. The activity plan year view model is cached in a field. Reading it starts a
' background load whenever the cached record's ID no longer matches the key, and assigning it
' writes the ID back and flags a modification. Each contact field has a label resolved through
' UserGetLabelDsc and then GetTextString. It also has a visibility flag driven by
' UserCodeCheckVisibility and ViewMode. Date fields also get a formatted string, and in design
' mode the value getters return fixed placeholders.
Option Explicit On

Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class DiaryViewModel
  Inherits ListModifyItemBaseViewModel
#Region "Linked to Other Records"

#Region "LKActivityPlanYear"
  ''' <summary>
  ''' Cached link to the activity plan year record whose ID should equal ActivityPlanYear. Reads may
  ''' queue a load for it, and writes push the record's ID back into the key.
  ''' </summary>
  Public Property ActivityPlanYear_ActivityPlanYearLK As LKActivityPlanYearViewModel
    Get
      ' When ActivityPlanYear is Nothing, no load is started and the field is returned as it
      ' stands. A record cached for an earlier ID can therefore still be returned after the key
      ' was cleared.
      If ActivityPlanYear.HasValue Then
        ' Reload only when nothing is cached or the cached record's ID no longer matches
        ' ActivityPlanYear. The getter itself never assigns m_ActivityPlanYear_ActivityPlanYearLK;
        ' the background load does, and this read returns whatever the field holds now.
        If m_ActivityPlanYear_ActivityPlanYearLK Is Nothing OrElse
           m_ActivityPlanYear_ActivityPlanYearLK.ID <> ActivityPlanYear Then Task.Run(Function() EnsureActivityPlanYear_ActivityPlanYearLKLoaded())
      End If
      ' The load runs on a thread-pool task and the getter does not wait for it. The first read
      ' after ActivityPlanYear changes can return Nothing or the previous record, and each read
      ' that still sees a mismatch queues another Task.Run.
      Return m_ActivityPlanYear_ActivityPlanYearLK
    End Get
    Set(value As LKActivityPlanYearViewModel)
      ' The field is stored first, even when value is Nothing. Clearing the link this way leaves
      ' ActivityPlanYear unchanged and sets no Modified flag.
      m_ActivityPlanYear_ActivityPlanYearLK = value
      ' The Is Nothing test is needed because comparing a Nothing ActivityPlanYear with an ID
      ' yields Nothing rather than True, and If treats that as False. Without the test, the first
      ' assignment onto an empty key would never copy the ID. Assigning a record whose ID already
      ' equals the key changes nothing further.
      If m_ActivityPlanYear_ActivityPlanYearLK IsNot Nothing AndAlso
          (ActivityPlanYear <> m_ActivityPlanYear_ActivityPlanYearLK.ID OrElse
          ActivityPlanYear Is Nothing) Then 'load and maintain both sides of the relationship
        ' Copying the ID keeps the key and the cached record in step, so the next getter read sees
        ' a match and queues no load.
        ActivityPlanYear = m_ActivityPlanYear_ActivityPlanYearLK.ID
        ' An attached item reports the change through ParentCollection.Modified; a detached item
        ' sets its own Modified flag instead.
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Outside design mode this reads ActivityPlanYear_ActivityPlanYearLK, which may queue the
  ''' background load. It returns Nothing while that field is empty, and otherwise the display name
  ''' of whatever record is cached.
  ''' </summary>
  Public ReadOnly Property ActivityPlanYear_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"
      If Me.ActivityPlanYear_ActivityPlanYearLK Is Nothing Then Return Nothing
      Return Me.ActivityPlanYear_ActivityPlanYearLK.DisplayName
    End Get
  End Property


#Region "Links to LKActivityPlanYearViewModel"

  ''' <summary>
  ''' Returns the ActivityPlan of the cached activity plan year record. Because the property type is
  ''' a non-nullable Guid, the Nothing returned when no record is cached becomes Guid's default
  ''' value rather than an absent value.
  ''' </summary>
  <VSEditor("tblActivityPlanYear", "ActivityPlan")>
  Public ReadOnly Property ActivityPlanYear_ActivityPlan As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If Me.ActivityPlanYear_ActivityPlanYearLK Is Nothing Then Return Nothing
      Return Me.ActivityPlanYear_ActivityPlanYearLK.ActivityPlan
    End Get
  End Property

  ''' <summary>
  ''' Label lookup order used by every _Label property: UserGetLabelDsc is asked first with the
  ''' property-specific key. Only when it returns False is GetTextString called with the bare column
  ''' key and the English default text.
  ''' </summary>
  Public ReadOnly Property ActivityPlanYear_ActivityPlan_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("ActivityPlanYear_ActivityPlan", useLabel) Then useLabel = GetTextString("ActivityPlan", "Activity Plan")
      Return useLabel
    End Get
  End Property

#End Region

#End Region

#End Region

#Region "Linked to Other Records"

#Region "Links to LKContactViewModel"

  ''' <summary>
  ''' Each Owner_ value property reads through Owner_ContactLK on every access and returns Nothing
  ''' when there is no contact. For String results this is a null reference, and the matching
  ''' _Visible property treats it as empty.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property Owner_AddressLine2 As String
    Get
      If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"
      If Me.Owner_ContactLK Is Nothing Then Return Nothing
      Return Me.Owner_ContactLK.AddressLine2
    End Get
  End Property

  ''' <summary>
  ''' The key Owner_AddressLine2 lets a user-level label override win before the shared AddressLine2
  ''' text is used.
  ''' </summary>
  Public ReadOnly Property Owner_AddressLine2_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("Owner_AddressLine2", useLabel) Then useLabel = GetTextString("AddressLine2", "Address Line 2")
      Return useLabel
    End Get
  End Property

  ''' <summary>
  ''' Visibility rule shared by every Owner_ _Visible property. PropertyVisibleAlways shows the
  ''' field. PropertyUseDefaultVisibility shows it unless ViewMode is ViewView and the value is
  ''' empty. PropertyVisibleWhenEmpty and any other result hide it. Example: in ViewView with no
  ''' owner contact, Owner_AddressLine2 is Nothing, Nothing = "" is True, so False is returned; in
  ''' any other view mode the same case returns True.
  ''' </summary>
  Public ReadOnly Property Owner_AddressLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Owner_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleWhenEmpty
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyUseDefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewView Then
            ' VB string equality treats Nothing and "" as equal, so this one test covers both a
            ' missing contact and a blank address line.
            If Owner_AddressLine2 = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same shape as AddressLine2: a design-mode placeholder, Nothing without a contact, and
  ''' otherwise the contact's Town as stored.
  ''' </summary>
  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property Owner_Town As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Town Value)"
      If Me.Owner_ContactLK Is Nothing Then Return Nothing
      Return Me.Owner_ContactLK.Town
    End Get
  End Property

  Public ReadOnly Property Owner_Town_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("Owner_Town", useLabel) Then useLabel = GetTextString("Town", "Town")
      Return useLabel
    End Get
  End Property

  ''' <summary>
  ''' In ViewView under default visibility, Town is hidden when it is blank or the contact is
  ''' missing. The other visibility results ignore the value entirely.
  ''' </summary>
  Public ReadOnly Property Owner_Town_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Owner_Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleWhenEmpty
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyUseDefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewView Then
            If Owner_Town = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' County follows the same pattern, and MaxLength:=50 appears only in the attribute; the getter
  ''' does not trim or check length.
  ''' </summary>
  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property Owner_County As String
    Get
      If Bootstrapper.isDesignMode Then Return "(County Value)"
      If Me.Owner_ContactLK Is Nothing Then Return Nothing
      Return Me.Owner_ContactLK.County
    End Get
  End Property

  Public ReadOnly Property Owner_County_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("Owner_County", useLabel) Then useLabel = GetTextString("County", "County")
      Return useLabel
    End Get
  End Property

  Public ReadOnly Property Owner_County_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Owner_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleWhenEmpty
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyUseDefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewView Then
            If Owner_County = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The limit of 10 here, and the 3 for CountryCode, live only in the VSEditor attribute. These
  ''' getters return the contact's value without checking its length.
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property Owner_PostCode As String
    Get
      If Bootstrapper.isDesignMode Then Return "(PostCode Value)"
      If Me.Owner_ContactLK Is Nothing Then Return Nothing
      Return Me.Owner_ContactLK.PostCode
    End Get
  End Property

  Public ReadOnly Property Owner_PostCode_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("Owner_PostCode", useLabel) Then useLabel = GetTextString("PostCode", "Post Code")
      Return useLabel
    End Get
  End Property

  Public ReadOnly Property Owner_PostCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Owner_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleWhenEmpty
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyUseDefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewView Then
            If Owner_PostCode = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' CountryCode uses the blank-or-missing visibility rule like the other string fields, and its
  ''' label falls back to "Country Code".
  ''' </summary>
  <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
  Public ReadOnly Property Owner_CountryCode As String
    Get
      If Bootstrapper.isDesignMode Then Return "(CountryCode Value)"
      If Me.Owner_ContactLK Is Nothing Then Return Nothing
      Return Me.Owner_ContactLK.CountryCode
    End Get
  End Property

  Public ReadOnly Property Owner_CountryCode_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("Owner_CountryCode", useLabel) Then useLabel = GetTextString("CountryCode", "Country Code")
      Return useLabel
    End Get
  End Property

  Public ReadOnly Property Owner_CountryCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Owner_CountryCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleWhenEmpty
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyUseDefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewView Then
            If Owner_CountryCode = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Date is a non-nullable structure, so the Nothing returned without a contact becomes the
  ''' default Date. The design-mode string is converted to a Date by VB at run time.
  ''' </summary>
  <VSEditor("tblContact", "CreatedDate")>
  Public ReadOnly Property Owner_CreatedDate As Date
    Get
      If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
      If Me.Owner_ContactLK Is Nothing Then Return Nothing
      Return Me.Owner_ContactLK.CreatedDate
    End Get
  End Property

  ''' <summary>
  ''' When UserGetFormattedValue returns False, the date is formatted with the current UI culture as
  ''' two-digit day, abbreviated month name and two-digit year. Because Owner_CreatedDate is never
  ''' empty, a missing contact formats the default Date rather than giving "".
  ''' </summary>
  Public ReadOnly Property Owner_CreatedDate_Formatted As String
    Get
      Dim useFormat As String = ""
      If Not UserGetFormattedValue("Owner_CreatedDate", useFormat) Then useFormat = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Owner_CreatedDate)
      Return useFormat
    End Get
  End Property

  Public ReadOnly Property Owner_CreatedDate_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("Owner_CreatedDate", useLabel) Then useLabel = GetTextString("CreatedDate", "Created Date")
      Return useLabel
    End Get
  End Property

  ''' <summary>
  ''' Comparing with Nothing here means comparing with the default Date. In ViewView, a missing
  ''' contact and an unset creation date are both hidden.
  ''' </summary>
  Public ReadOnly Property Owner_CreatedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Owner_CreatedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleWhenEmpty
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyUseDefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewView Then
            If Owner_CreatedDate = Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Date? keeps "no value" distinct from the default Date, so a missing contact or an open-ended
  ''' date surfaces as Nothing. The design-mode string is converted and wrapped as a value.
  ''' </summary>
  <VSEditor("tblContact", "ActiveToDate")>
  Public ReadOnly Property Owner_ActiveToDate As Date?
    Get
      If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
      If Me.Owner_ContactLK Is Nothing Then Return Nothing
      Return Me.Owner_ContactLK.ActiveToDate
    End Get
  End Property

  ''' <summary>
  ''' Unlike the CreatedDate version, an empty ActiveToDate leaves useFormat as "". When a value is
  ''' present, String.Format receives the boxed underlying Date.
  ''' </summary>
  Public ReadOnly Property Owner_ActiveToDate_Formatted As String
    Get
      Dim useFormat As String = ""
      If Not UserGetFormattedValue("Owner_ActiveToDate", useFormat) Then
        If Owner_ActiveToDate.HasValue Then useFormat = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Owner_ActiveToDate)
      End If
      Return useFormat
    End Get
  End Property

  Public ReadOnly Property Owner_ActiveToDate_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("Owner_ActiveToDate", useLabel) Then useLabel = GetTextString("ActiveToDate", "Active To Date")
      Return useLabel
    End Get
  End Property

  Public ReadOnly Property Owner_ActiveToDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Owner_ActiveToDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleWhenEmpty
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyUseDefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewView Then
            ' Is Nothing on a Date? is True when there is no value, covering both a missing
            ' contact and an ActiveToDate that was never set.
            If Owner_ActiveToDate Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Integer cannot hold Nothing, so a missing contact returns 0, while design mode returns 1.
  ''' </summary>
  <VSEditor("tblContact", "ContactCategory")>
  Public ReadOnly Property Owner_ContactCategory As Integer
    Get
      If Bootstrapper.isDesignMode Then Return 1
      If Me.Owner_ContactLK Is Nothing Then Return Nothing
      Return Me.Owner_ContactLK.ContactCategory
    End Get
  End Property

  Public ReadOnly Property Owner_ContactCategory_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("Owner_ContactCategory", useLabel) Then useLabel = GetTextString("ContactCategory", "Contact Category")
      Return useLabel
    End Get
  End Property

  Public ReadOnly Property Owner_ContactCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Owner_ContactCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleWhenEmpty
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyUseDefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewView Then
            ' Comparing with Nothing here means comparing with 0. In ViewView, a contact whose
            ' ContactCategory is 0 is hidden exactly as a missing contact is.
            If Owner_ContactCategory = Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Notes may run up to 10000 characters per the attribute and is returned as stored. Visibility
  ''' uses the same blank-or-missing string rule.
  ''' </summary>
  <VSEditor("tblContact", "Notes", MaxLength:=10000)>
  Public ReadOnly Property Owner_Notes As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Notes Value)"
      If Me.Owner_ContactLK Is Nothing Then Return Nothing
      Return Me.Owner_ContactLK.Notes
    End Get
  End Property

  Public ReadOnly Property Owner_Notes_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("Owner_Notes", useLabel) Then useLabel = GetTextString("Notes", "Notes")
      Return useLabel
    End Get
  End Property

  Public ReadOnly Property Owner_Notes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Owner_Notes")
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleWhenEmpty
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyUseDefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewView Then
            If Owner_Notes = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Guid? lets a missing contact surface as no value rather than a default Guid, so the _Visible
  ''' property can test it with Is Nothing.
  ''' </summary>
  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property Owner_ZendevioContactID As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If Me.Owner_ContactLK Is Nothing Then Return Nothing
      Return Me.Owner_ContactLK.ZendevioContactID
    End Get
  End Property

  Public ReadOnly Property Owner_ZendevioContactID_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("Owner_ZendevioContactID", useLabel) Then useLabel = GetTextString("ZendevioContactID", "Zendevio Contact ID")
      Return useLabel
    End Get
  End Property

  Public ReadOnly Property Owner_ZendevioContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Owner_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleWhenEmpty
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyUseDefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewView Then
            ' In ViewView, a contact with no stored ID and a missing contact both hide the field.
            If Owner_ZendevioContactID Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' BusinessType uses the same nullable pattern: Nothing when there is no contact or no business
  ''' type, otherwise the stored Guid.
  ''' </summary>
  <VSEditor("tblContact", "BusinessType")>
  Public ReadOnly Property Owner_BusinessType As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If Me.Owner_ContactLK Is Nothing Then Return Nothing
      Return Me.Owner_ContactLK.BusinessType
    End Get
  End Property

  Public ReadOnly Property Owner_BusinessType_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("Owner_BusinessType", useLabel) Then useLabel = GetTextString("BusinessType", "Business Type")
      Return useLabel
    End Get
  End Property

  Public ReadOnly Property Owner_BusinessType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Owner_BusinessType")
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleWhenEmpty
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyUseDefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewView Then
            If Owner_BusinessType Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Single defaults to 0, so without a contact the longitude reads 0, while design mode returns 1.
  ''' </summary>
  <VSEditor("tblContact", "Longitude")>
  Public ReadOnly Property Owner_Longitude As Single
    Get
      If Bootstrapper.isDesignMode Then Return 1
      If Me.Owner_ContactLK Is Nothing Then Return Nothing
      Return Me.Owner_ContactLK.Longitude
    End Get
  End Property

  Public ReadOnly Property Owner_Longitude_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("Owner_Longitude", useLabel) Then useLabel = GetTextString("Longitude", "Longitude")
      Return useLabel
    End Get
  End Property

  Public ReadOnly Property Owner_Longitude_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Owner_Longitude")
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleWhenEmpty
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyUseDefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewView Then
            ' A longitude of exactly 0 counts as empty. In ViewView it is hidden both when there
            ' is no contact and when the stored coordinate is 0.
            If Owner_Longitude = Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Latitude")>
  Public ReadOnly Property Owner_Latitude As Single
    Get
      If Bootstrapper.isDesignMode Then Return 1
      If Me.Owner_ContactLK Is Nothing Then Return Nothing
      Return Me.Owner_ContactLK.Latitude
    End Get
  End Property

  Public ReadOnly Property Owner_Latitude_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("Owner_Latitude", useLabel) Then useLabel = GetTextString("Latitude", "Latitude")
      Return useLabel
    End Get
  End Property

  Public ReadOnly Property Owner_Latitude_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Owner_Latitude")
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleWhenEmpty
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyUseDefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewView Then
            ' Latitude gets the same treatment, so a stored 0 is hidden in ViewView just like a
            ' missing contact.
            If Owner_Latitude = Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Without a contact, Nothing converts to False, so the flag reads as not blocked.
  ''' </summary>
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property Owner_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      If Me.Owner_ContactLK Is Nothing Then Return Nothing
      Return Me.Owner_ContactLK.BlockAllCommunication
    End Get
  End Property

  Public ReadOnly Property Owner_BlockAllCommunication_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("Owner_BlockAllCommunication", useLabel) Then useLabel = GetTextString("BlockAllCommunication", "Block All Communication")
      Return useLabel
    End Get
  End Property

  Public ReadOnly Property Owner_BlockAllCommunication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Owner_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleWhenEmpty
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyUseDefaultVisibility
          ' This ViewView branch is empty, so under default visibility the Boolean flag is shown
          ' in every view mode, whether True or False.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewView Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Tags is returned as one string exactly as the contact holds it, up to the 4000 characters
  ''' noted in the attribute.
  ''' </summary>
  <VSEditor("tblContact", "Tags", MaxLength:=4000)>
  Public ReadOnly Property Owner_Tags As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Tags Value)"
      If Me.Owner_ContactLK Is Nothing Then Return Nothing
      Return Me.Owner_ContactLK.Tags
    End Get
  End Property

  Public ReadOnly Property Owner_Tags_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("Owner_Tags", useLabel) Then useLabel = GetTextString("Tags", "Tags")
      Return useLabel
    End Get
  End Property

  Public ReadOnly Property Owner_Tags_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Owner_Tags")
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleWhenEmpty
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyUseDefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewView Then
            If Owner_Tags = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Like BlockAllCommunication, this reads False when there is no contact.
  ''' </summary>
  <VSEditor("tblContact", "Archive")>
  Public ReadOnly Property Owner_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      If Me.Owner_ContactLK Is Nothing Then Return Nothing
      Return Me.Owner_ContactLK.Archive
    End Get
  End Property

  Public ReadOnly Property Owner_Archive_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("Owner_Archive", useLabel) Then useLabel = GetTextString("Archive", "Archive")
      Return useLabel
    End Get
  End Property

  Public ReadOnly Property Owner_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Owner_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleWhenEmpty
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyUseDefaultVisibility
          ' As with BlockAllCommunication, default visibility shows Archive in every view mode.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewView Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "ArchivedDate")>
  Public ReadOnly Property Owner_ArchivedDate As Date?
    Get
      If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
      If Me.Owner_ContactLK Is Nothing Then Return Nothing
      Return Me.Owner_ContactLK.ArchivedDate
    End Get
  End Property

  ''' <summary>
  ''' A value supplied by UserGetFormattedValue is returned as set. Otherwise text is produced only
  ''' when ArchivedDate has a value, leaving "" for a missing contact or an unarchived one.
  ''' </summary>
  Public ReadOnly Property Owner_ArchivedDate_Formatted As String
    Get
      Dim useFormat As String = ""
      If Not UserGetFormattedValue("Owner_ArchivedDate", useFormat) Then
        If Owner_ArchivedDate.HasValue Then useFormat = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Owner_ArchivedDate)
      End If
      Return useFormat
    End Get
  End Property

  Public ReadOnly Property Owner_ArchivedDate_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("Owner_ArchivedDate", useLabel) Then useLabel = GetTextString("ArchivedDate", "Archived Date")
      Return useLabel
    End Get
  End Property

  Public ReadOnly Property Owner_ArchivedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Owner_ArchivedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleWhenEmpty
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyUseDefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewView Then
            ' In ViewView, the field is hidden when no archive date is stored or the contact is
            ' missing.
            If Owner_ArchivedDate Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' AnonymisedDate follows the nullable date pattern, returning Nothing both without a contact and
  ''' when the contact holds no date.
  ''' </summary>
  <VSEditor("tblContact", "AnonymisedDate")>
  Public ReadOnly Property Owner_AnonymisedDate As Date?
    Get
      If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
      If Me.Owner_ContactLK Is Nothing Then Return Nothing
      Return Me.Owner_ContactLK.AnonymisedDate
    End Get
  End Property

  Public ReadOnly Property Owner_AnonymisedDate_Formatted As String
    Get
      Dim useFormat As String = ""
      If Not UserGetFormattedValue("Owner_AnonymisedDate", useFormat) Then
        ' The HasValue guard keeps a missing or unset anonymised date as "" instead of formatted
        ' text.
        If Owner_AnonymisedDate.HasValue Then useFormat = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Owner_AnonymisedDate)
      End If
      Return useFormat
    End Get
  End Property

  Public ReadOnly Property Owner_AnonymisedDate_Label As String
    Get
      Dim useLabel As String = ""
      If Not UserGetLabelDsc("Owner_AnonymisedDate", useLabel) Then useLabel = GetTextString("AnonymisedDate", "Anonymised Date")
      Return useLabel
    End Get
  End Property

  Public ReadOnly Property Owner_AnonymisedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Owner_AnonymisedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleWhenEmpty
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyVisibleAlways
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.PropertyUseDefaultVisibility
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewView Then
            ' Default visibility hides this date in ViewView whenever it has no value. Outside
            ' ViewView it is shown even when empty.
            If Owner_AnonymisedDate Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#End Region

End Class
