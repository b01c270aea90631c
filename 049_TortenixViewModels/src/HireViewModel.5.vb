' Supplies the read-only display values for a hire record: fields of its additional information
' form, of a looked-up resource group and of a booker contact, each with a label and a visibility
' property. Labels come from a user override first and from a text lookup with an English default
' second. Visibility follows a per-field setting, where Auto hides empty values only in ViewForm
' mode. The resource group is found synchronously in a lookup list and cached by ID, while the
' booker is loaded in the background, so its values can read as defaults until it is cached.
' Setting either lookup writes its ID into the record's key and flags the change on the collection
' when attached, or on the record otherwise.
Option Strict Off
Option Explicit On
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports System.Threading.Tasks

Partial Public Class HireViewModel
  Inherits PupilActivityViewModel


#Region " Properties "

#Region " Reference Details "

#Region " AdditionalInformationForm_TortenixFormDsc "

  ''' <summary>
  ''' The label comes from UserGetLabelDsc when that call returns True, using whatever is then held
  ''' in strlabelDsc. When it returns False, the text lookup under "TortenixFormDsc" supplies the
  ''' text, with "Tortenix Form" as its default. Every _Label property here uses this two-step
  ''' order, so a user label takes precedence over the shared text.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
    Get
      ' Starts empty, so a True result that leaves the variable untouched yields an empty label
      ' rather than Nothing.
      Dim strlabelDsc As String = ""
      If UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", strlabelDsc) = False Then
        strlabelDsc = GetTextString("TortenixFormDsc", "Tortenix Form")
      End If

      Return strlabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Hide and Show from UserCodeCheckVisibility are final, and any unhandled setting hides the
  ''' field. Under Auto the field is shown except in ViewForm mode with an empty description. VB's =
  ''' "" also treats Nothing as empty, so a missing description hides the field in ViewForm just as
  ''' an empty one does.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm Then
            If AdditionalInformationForm_TortenixFormDsc = "" Then
              Return False
            End If
          End If
          Return True
        ' An unexpected enum value hides the field rather than showing it.
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " AdditionalInformationForm_TortenixFormCSS "

  ''' <summary>
  ''' In design mode a bracketed placeholder is returned so a designer sees text. At run time the
  ''' CSS comes from the looked-up form, and ?. yields Nothing when there is no form.
  ''' </summary>
  <VSEditor("tblTortenixForm", "TortenixFormCSS", maxLength:=10000)>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS As String
    Get
      If isDesignMode = True Then
        Return "(TortenixFormCSS Value)"
      End If

      Return AdditionalInformationForm_TortenixFormLK?.TortenixFormCSS
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Label As String
    Get
      Dim strlabelDsc As String = ""
      If UserGetLabelDsc("AdditionalInformationForm_TortenixFormCSS", strlabelDsc) = False Then
        strlabelDsc = GetTextString("TortenixFormCSS", "Tortenix Form CSS")
      End If

      Return strlabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Same rule as the description: under Auto in ViewForm, CSS that is Nothing or empty hides the
  ''' field, and in other view modes it is shown.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormCSS")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm Then
            If AdditionalInformationForm_TortenixFormCSS = "" Then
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

#Region " AdditionalInformationForm_Archive "

  ''' <summary>
  ''' Design mode returns False without touching the form lookup.
  ''' </summary>
  <VSEditor("tblTortenixForm", "Archive")>
  Public ReadOnly Property AdditionalInformationForm_Archive As Boolean
    Get
      If isDesignMode = True Then
        Return False
      End If

      ' A missing form reads as False.
      Return If(AdditionalInformationForm_TortenixFormLK?.Archive, False)
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
    Get
      Dim strlabelDsc As String = ""
      If UserGetLabelDsc("AdditionalInformationForm_Archive", strlabelDsc) = False Then
        strlabelDsc = GetTextString("Archive", "Archive")
      End If

      Return strlabelDsc
    End Get
  End Property

  ''' <summary>
  ''' For this Boolean field the ViewForm check has nothing inside it, so Auto shows the field in
  ''' every view mode. Only an explicit Hide or an unhandled setting hides it.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#End Region

#Region " Relationships "

#Region " LKs "

  ''' <summary>
  ''' Resolves the resource group lookup item for the ResourceGroup key. If the record's collection
  ''' belongs to a parent record card whose type is exactly ResourceGroupViewModel (GetType Is, so a
  ''' derived type does not match), that parent's item is returned directly, without checking
  ''' ResourceGroup or touching the cache. Otherwise the item is searched for in the lookup list of
  ''' the collection, or of the record itself when it has no collection, and cached in
  ''' m_ResourceGroup_ResourceGroupLK.
  ''' </summary>
  Public Property ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
    Get
      If ParentCollection IsNot Nothing Then
        If ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ResourceGroupViewModel) Then
          Return CType(ParentCollection.ParentRecordCardViewModel, ResourceGroupViewModel).LKResourceGroupViewModel
        End If
        ' Without a lookup list nothing can be resolved, so Nothing is returned and the cached
        ' item is left as it was.
        If ParentCollection.ResourceGroupLK Is Nothing Then
          Return Nothing
        End If
      Else
        If ResourceGroupLK Is Nothing Then
          Return Nothing
        End If
      End If
      ' The cache is reused only while its ID still equals ResourceGroup. For example, if
      ' ResourceGroup changes from group A to group B, the cached A fails the ID test, is cleared,
      ' and the list is scanned for B. If B is not in the list the result is Nothing, and the next
      ' read scans again.
      If m_ResourceGroup_ResourceGroupLK Is Nothing OrElse m_ResourceGroup_ResourceGroupLK.ID <> ResourceGroup Then
        m_ResourceGroup_ResourceGroupLK = Nothing
        'Find the reference object in the LK list
        If ParentCollection IsNot Nothing Then
          ' A linear scan in which the first matching ID wins, so duplicate IDs resolve to the
          ' earliest item in the list.
          For Each item As LKResourceGroupViewModel In ParentCollection.ResourceGroupLK
            If item.ID = ResourceGroup Then
              m_ResourceGroup_ResourceGroupLK = item
              Exit For
            End If
          Next
        Else
          For Each item As LKResourceGroupViewModel In ResourceGroupLK
            If item.ID = ResourceGroup Then
              m_ResourceGroup_ResourceGroupLK = item
              Exit For
            End If
          Next
        End If
      End If
      Return m_ResourceGroup_ResourceGroupLK
    End Get
    Set(ByVal value As LKResourceGroupViewModel)
      ' Assigning Nothing clears the cache but leaves ResourceGroup unchanged, so the next read
      ' looks the old key up in the list again.
      m_ResourceGroup_ResourceGroupLK = value
      If m_ResourceGroup_ResourceGroupLK IsNot Nothing Then
        'Set the related key for this relationship
        If ResourceGroup <> m_ResourceGroup_ResourceGroupLK.ID Then
          ResourceGroup = m_ResourceGroup_ResourceGroupLK.ID
          ' An attached record reports the change through ParentCollection.Modified, while a
          ' detached record flags itself. This branch dereferences ParentCollection, so an
          ' attached record needs one.
          If Me.Attached = True Then
            ParentCollection.Modified = True
          Else
            Modified = True
          End If
        End If
      End If
    End Set
  End Property

#End Region

#Region " Reference Details "

  ''' <summary>
  ''' Returns Nothing when no group resolves; design mode shows a placeholder instead.
  ''' </summary>
  Public ReadOnly Property ResourceGroup_DisplayName As String
    Get
      If isDesignMode = True Then
        Return "(DisplayName)"
      End If

      Return ResourceGroup_ResourceGroupLK?.DisplayName
    End Get
  End Property

#Region " ResourceGroup_ResourceGroupDsc "

  <VSEditor("tblResourceGroup", "ResourceGroupDsc", maxLength:=100)>
  Public ReadOnly Property ResourceGroup_ResourceGroupDsc As String
    Get
      If isDesignMode = True Then
        Return "(ResourceGroupDsc Value)"
      End If

      ' Reads through ResourceGroup_ResourceGroupLK on every call, so each read can trigger the
      ' list scan when the cached item no longer matches the key.
      Return ResourceGroup_ResourceGroupLK?.ResourceGroupDsc
    End Get
  End Property

  Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Label As String
    Get
      Dim strlabelDsc As String = ""
      If UserGetLabelDsc("ResourceGroup_ResourceGroupDsc", strlabelDsc) = False Then
        strlabelDsc = GetTextString("ResourceGroupDsc", "Resource Group")
      End If

      Return strlabelDsc
    End Get
  End Property

  ''' <summary>
  ''' For example, under Auto in ViewForm, a record whose key is absent from the lookup list reads a
  ''' Nothing description, which = "" counts as empty, so the field is hidden.
  ''' </summary>
  Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ResourceGroup_ResourceGroupDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm Then
            If ResourceGroup_ResourceGroupDsc = "" Then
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

#Region " ResourceGroup_ResourceCategory "

  <VSEditor("tblResourceGroup", "ResourceCategory")>
  Public ReadOnly Property ResourceGroup_ResourceCategory As Guid
    Get
      ' Design mode returns a fixed parsed Guid so no lookup runs.
      If isDesignMode = True Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' A missing resource group gives the empty Guid.
      Return If(ResourceGroup_ResourceGroupLK?.ResourceCategory, Guid.Empty)
    End Get
  End Property

  Public ReadOnly Property ResourceGroup_ResourceCategory_Label As String
    Get
      Dim strlabelDsc As String = ""
      If UserGetLabelDsc("ResourceGroup_ResourceCategory", strlabelDsc) = False Then
        strlabelDsc = GetTextString("ResourceCategory", "Resource Category")
      End If

      Return strlabelDsc
    End Get
  End Property

  ''' <summary>
  ''' As with the other Guid fields from the group, Auto yields True in every view mode, so a
  ''' Guid.Empty fallback is still shown.
  ''' </summary>
  Public ReadOnly Property ResourceGroup_ResourceCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ResourceGroup_ResourceCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " ResourceGroup_VATCode "

  <VSEditor("tblResourceGroup", "VATCode")>
  Public ReadOnly Property ResourceGroup_VATCode As Guid
    Get
      If isDesignMode = True Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' Nothing from the lookup becomes Guid.Empty, so this property never returns Nothing to its
      ' callers.
      Return If(ResourceGroup_ResourceGroupLK?.VATCode, Guid.Empty)
    End Get
  End Property

  Public ReadOnly Property ResourceGroup_VATCode_Label As String
    Get
      Dim strlabelDsc As String = ""
      If UserGetLabelDsc("ResourceGroup_VATCode", strlabelDsc) = False Then
        strlabelDsc = GetTextString("VATCode", "VATCode")
      End If

      Return strlabelDsc
    End Get
  End Property

  Public ReadOnly Property ResourceGroup_VATCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ResourceGroup_VATCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " ResourceGroup_LedgerCode "

  <VSEditor("tblResourceGroup", "LedgerCode")>
  Public ReadOnly Property ResourceGroup_LedgerCode As Guid
    Get
      If isDesignMode = True Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' Same fallback as VATCode: a missing group gives Guid.Empty.
      Return If(ResourceGroup_ResourceGroupLK?.LedgerCode, Guid.Empty)
    End Get
  End Property

  Public ReadOnly Property ResourceGroup_LedgerCode_Label As String
    Get
      Dim strlabelDsc As String = ""
      If UserGetLabelDsc("ResourceGroup_LedgerCode", strlabelDsc) = False Then
        strlabelDsc = GetTextString("LedgerCode", "Ledger Code")
      End If

      Return strlabelDsc
    End Get
  End Property

  Public ReadOnly Property ResourceGroup_LedgerCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ResourceGroup_LedgerCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region " ResourceGroup_ActivityRate "

  ''' <summary>
  ''' Unlike the Guid fields above, this one is Guid? and passes the lookup's value straight
  ''' through, so a missing group or an unset rate gives Nothing rather than Guid.Empty.
  ''' </summary>
  <VSEditor("tblResourceGroup", "ActivityRate")>
  Public ReadOnly Property ResourceGroup_ActivityRate As Guid?
    Get
      If isDesignMode = True Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      Return ResourceGroup_ResourceGroupLK?.ActivityRate
    End Get
  End Property

  Public ReadOnly Property ResourceGroup_ActivityRate_Label As String
    Get
      Dim strlabelDsc As String = ""
      If UserGetLabelDsc("ResourceGroup_ActivityRate", strlabelDsc) = False Then
        strlabelDsc = GetTextString("ActivityRate", "Activity Rate")
      End If

      Return strlabelDsc
    End Get
  End Property

  Public ReadOnly Property ResourceGroup_ActivityRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ResourceGroup_ActivityRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm Then
            ' The nullable test hides the field under Auto in ViewForm whenever no rate is
            ' present, including when no group resolves. Any actual Guid value, Guid.Empty
            ' included, counts as present.
            If ResourceGroup_ActivityRate Is Nothing Then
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

#Region " ResourceGroup_AdditionalInformationForm "

  <VSEditor("tblResourceGroup", "AdditionalInformationForm")>
  Public ReadOnly Property ResourceGroup_AdditionalInformationForm As Guid?
    Get
      If isDesignMode = True Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' Same pass-through as ActivityRate: Nothing when no group resolves or the group has no
      ' form.
      Return ResourceGroup_ResourceGroupLK?.AdditionalInformationForm
    End Get
  End Property

  Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Label As String
    Get
      Dim strlabelDsc As String = ""
      If UserGetLabelDsc("ResourceGroup_AdditionalInformationForm", strlabelDsc) = False Then
        strlabelDsc = GetTextString("AdditionalInformationForm", "Additional Information Form")
      End If

      Return strlabelDsc
    End Get
  End Property

  Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ResourceGroup_AdditionalInformationForm")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm Then
            ' Hidden under Auto in ViewForm only when no form Guid is present, whether because the
            ' group has none or because no group resolves.
            If ResourceGroup_AdditionalInformationForm Is Nothing Then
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

#Region " ResourceGroup_Archive "

  <VSEditor("tblResourceGroup", "Archive")>
  Public ReadOnly Property ResourceGroup_Archive As Boolean
    Get
      If isDesignMode = True Then
        Return False
      End If

      ' A missing resource group reads as False.
      Return If(ResourceGroup_ResourceGroupLK?.Archive, False)
    End Get
  End Property

  Public ReadOnly Property ResourceGroup_Archive_Label As String
    Get
      Dim strlabelDsc As String = ""
      If UserGetLabelDsc("ResourceGroup_Archive", strlabelDsc) = False Then
        strlabelDsc = GetTextString("Archive", "Archive")
      End If

      Return strlabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Auto shows this flag in every view mode, even when the False comes from a missing group.
  ''' </summary>
  Public ReadOnly Property ResourceGroup_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ResourceGroup_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#End Region

#End Region

#Region " Method Results "

  ''' <summary>
  ''' Unlike the resource group, the booker is not searched for here. When Booker has a value and
  ''' the cached item is missing or has another ID, EnsureBooker_BookerLKLoaded is started on the
  ''' thread pool, and the getter returns the current cache at once. The first read after Booker
  ''' changes therefore gives Nothing or the previous booker, and the right item is returned only
  ''' after m_Booker_BookerLK has been updated.
  ''' </summary>
  Public Property Booker_BookerLK As LKBookerViewModel
    Get
      ' With no booker key, no load starts and the cached item, possibly left from an earlier key,
      ' is returned as it is.
      If Me.Booker IsNot Nothing Then
        If m_Booker_BookerLK Is Nothing OrElse m_Booker_BookerLK.ID <> Booker Then
          ' The task is neither awaited nor kept, so this getter does not wait for the load or see
          ' its outcome. Each read made while the cache is still stale starts another call.
          Task.Run(Function() EnsureBooker_BookerLKLoaded())
        End If
      End If
      Return m_Booker_BookerLK
    End Get
    Set(ByVal value As LKBookerViewModel)
      ' An assigned item becomes the cache immediately, so later reads return it without a
      ' background load as long as its ID matches Booker.
      m_Booker_BookerLK = value
      If m_Booker_BookerLK IsNot Nothing Then
        'Set the related key for this relationship
        If Booker IsNot Nothing Then
          If Booker <> m_Booker_BookerLK.ID Then
            Booker = m_Booker_BookerLK.ID
            If Me.Attached = True Then
              ParentCollection.Modified = True
            Else
              Modified = True
            End If
          End If
        Else
          Booker = m_Booker_BookerLK.ID
          If Me.Attached = True Then
            ParentCollection.Modified = True
          Else
            Modified = True
          End If
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Each Booker_ value below reads Booker_BookerLK, so any of them can start the background load.
  ''' Until the booker is cached they return Nothing, False or 0.
  ''' </summary>
  Public ReadOnly Property Booker_DisplayName As String
    Get
      If isDesignMode = True Then
        Return "(DisplayName)"
      End If

      Return Booker_BookerLK?.DisplayName
    End Get
  End Property

  <VSEditor("tblContact", "ContactName", maxLength:=100)>
  Public ReadOnly Property Booker_ContactName As String
    Get
      If isDesignMode = True Then
        Return "(ContactName Value)"
      End If

      Return Booker_BookerLK?.ContactName
    End Get
  End Property

  Public ReadOnly Property Booker_ContactName_Label As String
    Get
      Dim strlabelDsc As String = ""
      If UserGetLabelDsc("Booker_ContactName", strlabelDsc) = False Then
        strlabelDsc = GetTextString("ContactName", "Contact Name")
      End If

      Return strlabelDsc
    End Get
  End Property

  ''' <summary>
  ''' While the booker is still loading, the name reads as Nothing. Under Auto this hides the field
  ''' in ViewForm and shows it in other view modes.
  ''' </summary>
  Public ReadOnly Property Booker_ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm Then
            If Booker_ContactName = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Individual")>
  Public ReadOnly Property Booker_Individual As Boolean
    Get
      If isDesignMode = True Then
        Return False
      End If

      ' A missing booker reads as False, the same as a booker who is not an individual.
      Return If(Booker_BookerLK?.Individual, False)
    End Get
  End Property

  Public ReadOnly Property Booker_Individual_Label As String
    Get
      Dim strlabelDsc As String = ""
      If UserGetLabelDsc("Booker_Individual", strlabelDsc) = False Then
        strlabelDsc = GetTextString("Individual", "Individual")
      End If

      Return strlabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Auto shows this flag in every view mode, including while the booker is not yet cached.
  ''' </summary>
  Public ReadOnly Property Booker_Individual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Individual")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "ContactCategory")>
  Public ReadOnly Property Booker_ContactCategory As Integer
    Get
      If isDesignMode = True Then
        ' Design mode returns 1, which is nonzero and so passes the test in
        ' Booker_ContactCategory_Visible. At run time a missing booker gives 0.
        Return 1
      End If

      Return If(Booker_BookerLK?.ContactCategory, 0)
    End Get
  End Property

  Public ReadOnly Property Booker_ContactCategory_Label As String
    Get
      Dim strlabelDsc As String = ""
      If UserGetLabelDsc("Booker_ContactCategory", strlabelDsc) = False Then
        strlabelDsc = GetTextString("ContactCategory", "Contact Category")
      End If

      Return strlabelDsc
    End Get
  End Property

  Public ReadOnly Property Booker_ContactCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_ContactCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm Then
            ' A category of 0 is also the value when no booker is cached. For example, opening a
            ' hire in ViewForm before the booker load finishes reads 0 and hides this field under
            ' Auto.
            If Booker_ContactCategory = 0 Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Title", maxLength:=10)>
  Public ReadOnly Property Booker_Title As String
    Get
      If isDesignMode = True Then
        Return "(Title Value)"
      End If

      ' Nothing when no booker is cached, which the visibility test below treats as empty.
      Return Booker_BookerLK?.Title
    End Get
  End Property

  Public ReadOnly Property Booker_Title_Label As String
    Get
      Dim strlabelDsc As String = ""
      If UserGetLabelDsc("Booker_Title", strlabelDsc) = False Then
        strlabelDsc = GetTextString("Title", "Title")
      End If

      Return strlabelDsc
    End Get
  End Property

  Public ReadOnly Property Booker_Title_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm Then
            ' Under Auto in ViewForm, a title that is empty or Nothing hides the field.
            If Booker_Title = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "FirstName", maxLength:=30)>
  Public ReadOnly Property Booker_FirstName As String
    Get
      If isDesignMode = True Then
        Return "(FirstName Value)"
      End If

      ' Follows the same Nothing-until-cached rule as the other booker strings.
      Return Booker_BookerLK?.FirstName
    End Get
  End Property

  Public ReadOnly Property Booker_FirstName_Label As String
    Get
      Dim strlabelDsc As String = ""
      If UserGetLabelDsc("Booker_FirstName", strlabelDsc) = False Then
        strlabelDsc = GetTextString("FirstName", "First Name")
      End If

      Return strlabelDsc
    End Get
  End Property

  Public ReadOnly Property Booker_FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm Then
            If Booker_FirstName = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "LastName", maxLength:=30)>
  Public ReadOnly Property Booker_LastName As String
    Get
      If isDesignMode = True Then
        Return "(LastName Value)"
      End If

      ' Returns Nothing while the booker is loading or after a key change, until the matching item
      ' is cached.
      Return Booker_BookerLK?.LastName
    End Get
  End Property

  Public ReadOnly Property Booker_LastName_Label As String
    Get
      Dim strlabelDsc As String = ""
      If UserGetLabelDsc("Booker_LastName", strlabelDsc) = False Then
        strlabelDsc = GetTextString("LastName", "Last Name")
      End If

      Return strlabelDsc
    End Get
  End Property

  Public ReadOnly Property Booker_LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm Then
            ' The = "" test covers both an empty last name and a booker that is not yet cached.
            If Booker_LastName = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "AddressLine1", maxLength:=50)>
  Public ReadOnly Property Booker_AddressLine1 As String
    Get
      If isDesignMode = True Then
        Return "(AddressLine1 Value)"
      End If

      ' Nothing when no booker is cached; design mode shows a placeholder instead.
      Return Booker_BookerLK?.AddressLine1
    End Get
  End Property

  Public ReadOnly Property Booker_AddressLine1_Label As String
    Get
      Dim strlabelDsc As String = ""
      If UserGetLabelDsc("Booker_AddressLine1", strlabelDsc) = False Then
        strlabelDsc = GetTextString("AddressLine1", "Address Line 1")
      End If

      Return strlabelDsc
    End Get
  End Property

  Public ReadOnly Property Booker_AddressLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm Then
            ' In ViewForm under Auto, an empty or missing first address line hides the field.
            If Booker_AddressLine1 = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "AddressLine2", maxLength:=50)>
  Public ReadOnly Property Booker_AddressLine2 As String
    Get
      If isDesignMode = True Then
        Return "(AddressLine2 Value)"
      End If

      ' Returns Nothing until a booker matching the Booker key is cached.
      Return Booker_BookerLK?.AddressLine2
    End Get
  End Property

  Public ReadOnly Property Booker_AddressLine2_Label As String
    Get
      Dim strlabelDsc As String = ""
      If UserGetLabelDsc("Booker_AddressLine2", strlabelDsc) = False Then
        strlabelDsc = GetTextString("AddressLine2", "Address Line 2")
      End If

      Return strlabelDsc
    End Get
  End Property

  Public ReadOnly Property Booker_AddressLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewForm Then
            ' As with the other booker strings, Auto hides this line in ViewForm when it is empty
            ' or Nothing, and shows it in every other view mode.
            If Booker_AddressLine2 = "" Then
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
