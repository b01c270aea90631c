' Exposes the lookup lists a school record card binds to and turns the school's stored ID fields
' (Area, SchoolType, SchoolCategory, LocalAuthority, Ward) into the matching lookup rows. Each raw
' list property has an Available counterpart that drops archived rows. Each X_XLK property
' resolves its ID to a row by searching the lookup list, and caches the hit in an m_ field until
' the ID changes. Setting a row writes its ID back and sets Modified. Display properties read
' columns from the resolved row and come in triples with _Label and _Visible, which consult user
' overrides before built-in defaults. In design mode they return fixed values instead.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports Tortenix.ViewModels.DisciplineEnums
Imports Zendevio.Models.ZendevioCoreEnums
Imports Zendevio.ViewModels

Partial Public Class SchoolViewModel
  Inherits RecordCardBaseViewModel(Of SchoolModel)
  Implements IContactTypeViewModel
  Implements IScheduleParentViewModel

#Region "Lookups"
  ''' <summary>
  ''' Builds a new list of only the rows whose Archive flag is False on every read, so callers never
  ''' mutate SubjectLK through it; rebinding a picker after SubjectLK changes picks up the new
  ''' contents.
  ''' </summary>
  Public ReadOnly Property AvailableSubjectLK() As List(Of LKSubjectViewModel)
    Get
      ' An unloaded lookup yields Nothing rather than an empty list, so bound controls can tell
      ' "not loaded" from "no active rows".
      If SubjectLK Is Nothing Then Return Nothing

      Return (From x In SubjectLK
              Where x.Archive = False).ToList
    End Get
  End Property

  ''' <summary>
  ''' Full list, archived rows included; the Available property below is the filtered view used for
  ''' new choices.
  ''' </summary>
  Public Property LedgerCodeLK() As List(Of LKLedgerCodeViewModel)
  Public ReadOnly Property AvailableLedgerCodeLK() As List(Of LKLedgerCodeViewModel)
    Get
      If LedgerCodeLK Is Nothing Then Return Nothing

      Return (From x In LedgerCodeLK
              Where x.Archive = False).ToList
    End Get
  End Property

  ''' <summary>
  ''' Same pattern as the other lookups: the raw list is kept whole so records pointing at an
  ''' archived reason can still resolve it, while the Available list offers only active ones.
  ''' </summary>
  Public Property ActivityCancelReasonLK() As List(Of LKActivityCancelReasonViewModel)
  Public ReadOnly Property AvailableActivityCancelReasonLK() As List(Of LKActivityCancelReasonViewModel)
    Get
      If ActivityCancelReasonLK Is Nothing Then Return Nothing

      Return (From x In ActivityCancelReasonLK
              Where x.Archive = False).ToList
    End Get
  End Property

  Public Property GroupLK() As List(Of LKGroupViewModel)
  Public ReadOnly Property AvailableGroupLK() As List(Of LKGroupViewModel)
    Get
      If GroupLK Is Nothing Then Return Nothing

      Return (From x In GroupLK
              Where x.Archive = False).ToList
    End Get
  End Property

  Public Property ActivitySectionLK() As List(Of LKActivitySectionViewModel)
  Public ReadOnly Property AvailableActivitySectionLK() As List(Of LKActivitySectionViewModel)
    Get
      If ActivitySectionLK Is Nothing Then Return Nothing

      Return (From x In ActivitySectionLK
              Where x.Archive = False).ToList
    End Get
  End Property

  Public Property ActivityLevelLK() As List(Of LKActivityLevelViewModel)
  Public ReadOnly Property AvailableActivityLevelLK() As List(Of LKActivityLevelViewModel)
    Get
      If ActivityLevelLK Is Nothing Then Return Nothing

      Return (From x In ActivityLevelLK
              Where x.Archive = False).ToList
    End Get
  End Property

  Public Property UserLK() As List(Of LKUserViewModel)
  Public ReadOnly Property AvailableUserLK() As List(Of LKUserViewModel)
    Get
      If UserLK Is Nothing Then Return Nothing

      Return (From x In UserLK
              Where x.Archive = False).ToList
    End Get
  End Property

  Public Property VenueRoomLK() As List(Of LKVenueRoomViewModel)
  Public ReadOnly Property AvailableVenueRoomLK() As List(Of LKVenueRoomViewModel)
    Get
      If VenueRoomLK Is Nothing Then Return Nothing

      Return (From x In VenueRoomLK
              Where x.Archive = False).ToList
    End Get
  End Property

  ''' <summary>
  ''' Resolves the Area ID to its lookup row; a Nothing Area or an unloaded AreaLK gives Nothing
  ''' without touching the cache.
  ''' </summary>
  Public Property Area_AreaLK() As LKAreaViewModel
    Get
      If Area Is Nothing Then Return Nothing
      If AreaLK Is Nothing Then Return Nothing
      ' The cache is reused only while it still matches Area. For example, if Area now holds A but
      ' the cache holds row B, the cache is cleared and AreaLK is scanned; if no row has ID A, the
      ' getter returns Nothing.
      If m_Area_AreaLK Is Nothing OrElse
        m_Area_AreaLK.ID <> Area Then
        m_Area_AreaLK = Nothing
        ' Linear scan that stops at the first match, so with duplicate IDs in AreaLK the earliest
        ' row wins.
        For Each x In AreaLK
          If x.ID = Area Then
            m_Area_AreaLK = x
            Exit For
          End If
        Next
      End If

      Return m_Area_AreaLK
    End Get
    Set(value As LKAreaViewModel)
      ' The cache is stored before the check, so assigning Nothing clears it but leaves Area
      ' unchanged; the next get then re-resolves the same row from Area.
      m_Area_AreaLK = value
      ' If Area is Nothing, the lifted <> comparison yields Nothing, which OrElse treats as False;
      ' the Is Nothing test is what lets a first assignment through. Modified is raised only when
      ' the ID actually changes.
      If m_Area_AreaLK IsNot Nothing AndAlso
        (Area <> m_Area_AreaLK.ID OrElse Area Is Nothing) Then
        Area = m_Area_AreaLK.ID
        Modified = True
      End If
    End Set
  End Property
  ''' <summary>
  ''' Every column property below goes through Area_AreaLK, so they all follow the current Area ID
  ''' and return Nothing when no row resolves.
  ''' </summary>
  Public ReadOnly Property Area_DisplayName() As String
    Get
      ' Design mode returns literal text so the designer shows something without any lookup data
      ' loaded.
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"

      Return Area_AreaLK?.DisplayName
    End Get
  End Property

  <VSEditor("tblArea",
    "AreaDsc",
    MaxLength:=30)>
  Public ReadOnly Property Area_AreaDsc() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(AreaDsc Value)"

      Return Area_AreaLK?.AreaDsc
    End Get
  End Property
  Public ReadOnly Property Area_AreaDsc_Label() As String
    Get
      Dim _label As String = ""
      ' A user-defined caption for this field key takes priority; only when UserGetLabelDsc
      ' reports none is the text fetched from EnsembleViewModel with a key and a literal caption.
      If Not UserGetLabelDsc("Area_AreaDsc", _label) Then
        _label = EnsembleViewModel.GetTextString("AreaDsc", "Area")
      End If
      Return _label
    End Get
  End Property
  Public ReadOnly Property Area_AreaDsc_Visible() As Boolean
    Get
      ' Hidden and Visible are taken as given; any value not listed also hides the field.
      Select Case UserCodeCheckVisibility("Area_AreaDsc")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        ' Auto shows the field except in DetailView when it has nothing to show.
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = ViewModeEnum.DetailView Then
            ' In VB a Nothing string compares equal to "", so an unresolved Area hides the
            ' description just as an empty one does.
            If Area_AreaDsc = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblArea", "Archive")>
  Public ReadOnly Property Area_Archive() As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      Return Area_AreaLK?.Archive
    End Get
  End Property
  Public ReadOnly Property Area_Archive_Label() As String
    Get
      Dim _label As String = ""
      If Not UserGetLabelDsc("Area_Archive", _label) Then
        _label = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return _label
    End Get
  End Property
  ''' <summary>
  ''' Auto returns True in every view mode here, because the DetailView branch contains no test.
  ''' </summary>
  Public ReadOnly Property Area_Archive_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Area_Archive")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = ViewModeEnum.DetailView Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Unlike Area, there is no early exit on the ID itself, only on SchoolTypeLK being unloaded;
  ''' otherwise it uses the same cache-and-scan lookup.
  ''' </summary>
  Public Property SchoolType_SchoolTypeLK() As LKSchoolTypeViewModel
    Get
      If SchoolTypeLK Is Nothing Then Return Nothing
      If m_SchoolType_SchoolTypeLK Is Nothing OrElse m_SchoolType_SchoolTypeLK.ID <> SchoolType Then
        m_SchoolType_SchoolTypeLK = Nothing
        For Each x In SchoolTypeLK
          If x.ID = SchoolType Then
            m_SchoolType_SchoolTypeLK = x
            Exit For
          End If
        Next
      End If

      Return m_SchoolType_SchoolTypeLK
    End Get
    Set(value As LKSchoolTypeViewModel)
      m_SchoolType_SchoolTypeLK = value
      ' The setter has no separate Is Nothing test on SchoolType, so Modified depends only on the
      ' <> comparison.
      If m_SchoolType_SchoolTypeLK IsNot Nothing AndAlso
        SchoolType <> m_SchoolType_SchoolTypeLK.ID Then
        SchoolType = m_SchoolType_SchoolTypeLK.ID
        Modified = True
      End If
    End Set
  End Property

  ''' <summary>
  ''' The school category lookup row for SchoolCategory; the same rules as SchoolType_SchoolTypeLK.
  ''' </summary>
  Public Property SchoolCategory_SchoolCategoryLK() As LKSchoolCategoryViewModel
    Get
      If SchoolCategoryLK Is Nothing Then Return Nothing
      If m_SchoolCategory_SchoolCategoryLK Is Nothing OrElse m_SchoolCategory_SchoolCategoryLK.ID <> SchoolCategory Then
        ' FirstOrDefault does the same first-match search as the loops elsewhere and yields
        ' Nothing when no ID matches.
        m_SchoolCategory_SchoolCategoryLK = SchoolCategoryLK.FirstOrDefault(Function(x) x.ID = SchoolCategory)
      End If
      Return m_SchoolCategory_SchoolCategoryLK
    End Get
    Set(value As LKSchoolCategoryViewModel)
      m_SchoolCategory_SchoolCategoryLK = value
      ' The Nothing check comes first so an unset SchoolCategory is overwritten and flagged
      ' Modified without relying on a lifted comparison.
      If m_SchoolCategory_SchoolCategoryLK IsNot Nothing AndAlso
        (SchoolCategory Is Nothing OrElse SchoolCategory <> m_SchoolCategory_SchoolCategoryLK.ID) Then
        SchoolCategory = m_SchoolCategory_SchoolCategoryLK.ID
        Modified = True
      End If
    End Set
  End Property
  ''' <summary>
  ''' Reads through SchoolType_SchoolTypeLK, so it is re-resolved whenever SchoolType changes.
  ''' </summary>
  Public ReadOnly Property SchoolType_DisplayName() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"

      Return SchoolType_SchoolTypeLK?.DisplayName
    End Get
  End Property

  <VSEditor("tblSchoolType",
    "SchoolTypeDsc",
    MaxLength:=50)>
  Public ReadOnly Property SchoolType_SchoolTypeDsc() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(SchoolTypeDsc Value)"

      Return SchoolType_SchoolTypeLK?.SchoolTypeDsc
    End Get
  End Property
  Public ReadOnly Property SchoolType_SchoolTypeDsc_Label() As String
    Get
      Dim _label As String = ""
      If Not UserGetLabelDsc("SchoolType_SchoolTypeDsc", _label) Then
        _label = EnsembleViewModel.GetTextString("SchoolTypeDsc", "School Type")
      End If
      Return _label
    End Get
  End Property
  ''' <summary>
  ''' The same visibility rules as Area_AreaDsc_Visible, keyed by "SchoolType_SchoolTypeDsc" for
  ''' user overrides.
  ''' </summary>
  Public ReadOnly Property SchoolType_SchoolTypeDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SchoolType_SchoolTypeDsc")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = ViewModeEnum.DetailView Then
            ' An unresolved school type gives Nothing, which equals "" here, so the field is
            ' hidden in DetailView.
            If SchoolType_SchoolTypeDsc = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblSchoolType", "Archive")>
  Public ReadOnly Property SchoolType_Archive() As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      Return SchoolType_SchoolTypeLK?.Archive
    End Get
  End Property
  Public ReadOnly Property SchoolType_Archive_Label() As String
    Get
      Dim _label As String = ""
      If Not UserGetLabelDsc("SchoolType_Archive", _label) Then
        _label = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return _label
    End Get
  End Property
  ''' <summary>
  ''' As with the other Archive fields, Auto shows the flag in all view modes.
  ''' </summary>
  Public ReadOnly Property SchoolType_Archive_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SchoolType_Archive")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = ViewModeEnum.DetailView Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Resolves LocalAuthority to its row with the same null guards, cache check and first-match scan
  ''' as Area_AreaLK.
  ''' </summary>
  Public Property LocalAuthority_LocalAuthorityLK() As LKLocalAuthorityViewModel
    Get
      If LocalAuthority Is Nothing Then Return Nothing
      If LocalAuthorityLK Is Nothing Then Return Nothing
      If m_LocalAuthority_LocalAuthorityLK Is Nothing OrElse
        m_LocalAuthority_LocalAuthorityLK.ID <> LocalAuthority Then
        m_LocalAuthority_LocalAuthorityLK = Nothing
        For Each x In LocalAuthorityLK
          If x.ID = LocalAuthority Then
            m_LocalAuthority_LocalAuthorityLK = x
            Exit For
          End If
        Next
      End If

      Return m_LocalAuthority_LocalAuthorityLK
    End Get
    Set(value As LKLocalAuthorityViewModel)
      m_LocalAuthority_LocalAuthorityLK = value
      ' The Is Nothing test covers the first assignment, when the lifted <> on a Nothing
      ' LocalAuthority yields Nothing and would not pass OrElse alone.
      If m_LocalAuthority_LocalAuthorityLK IsNot Nothing AndAlso
        (LocalAuthority <> m_LocalAuthority_LocalAuthorityLK.ID OrElse LocalAuthority Is Nothing) Then
        LocalAuthority = m_LocalAuthority_LocalAuthorityLK.ID
        Modified = True
      End If
    End Set
  End Property
  ''' <summary>
  ''' Follows LocalAuthority_LocalAuthorityLK, so it is Nothing whenever that resolves to Nothing.
  ''' </summary>
  Public ReadOnly Property LocalAuthority_DisplayName() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"

      Return LocalAuthority_LocalAuthorityLK?.DisplayName
    End Get
  End Property

  <VSEditor("tblLocalAuthority",
    "LocalAuthorityDsc",
    MaxLength:=50)>
  Public ReadOnly Property LocalAuthority_LocalAuthorityDsc() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LocalAuthorityDsc Value)"

      Return LocalAuthority_LocalAuthorityLK?.LocalAuthorityDsc
    End Get
  End Property
  Public ReadOnly Property LocalAuthority_LocalAuthorityDsc_Label() As String
    Get
      Dim _label As String = ""
      If Not UserGetLabelDsc("LocalAuthority_LocalAuthorityDsc", _label) Then
        _label = EnsembleViewModel.GetTextString("LocalAuthorityDsc", "Local Authority")
      End If
      Return _label
    End Get
  End Property
  Public ReadOnly Property LocalAuthority_LocalAuthorityDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("LocalAuthority_LocalAuthorityDsc")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = ViewModeEnum.DetailView Then
            ' An empty or unresolved description hides the field only in DetailView; other view
            ' modes still show it under Auto.
            If LocalAuthority_LocalAuthorityDsc = "" Then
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
  ''' A second column of the same resolved row; it shares the cached lookup with the description, so
  ''' no extra search is made.
  ''' </summary>
  <VSEditor("tblLocalAuthority",
    "LocalAuthorityNo",
    MaxLength:=10)>
  Public ReadOnly Property LocalAuthority_LocalAuthorityNo() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(LocalAuthorityNo Value)"

      Return LocalAuthority_LocalAuthorityLK?.LocalAuthorityNo
    End Get
  End Property
  Public ReadOnly Property LocalAuthority_LocalAuthorityNo_Label() As String
    Get
      Dim _label As String = ""
      If Not UserGetLabelDsc("LocalAuthority_LocalAuthorityNo", _label) Then
        _label = EnsembleViewModel.GetTextString("LocalAuthorityNo", "Local Authority No")
      End If
      Return _label
    End Get
  End Property
  ''' <summary>
  ''' Uses its own override key, so a user can hide the number while still showing the description.
  ''' </summary>
  Public ReadOnly Property LocalAuthority_LocalAuthorityNo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("LocalAuthority_LocalAuthorityNo")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = ViewModeEnum.DetailView Then
            ' As for the description, a Nothing number compares equal to "" and hides the field in
            ' DetailView.
            If LocalAuthority_LocalAuthorityNo = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblLocalAuthority", "Archive")>
  Public ReadOnly Property LocalAuthority_Archive() As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      Return LocalAuthority_LocalAuthorityLK?.Archive
    End Get
  End Property
  Public ReadOnly Property LocalAuthority_Archive_Label() As String
    Get
      Dim _label As String = ""
      If Not UserGetLabelDsc("LocalAuthority_Archive", _label) Then
        _label = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return _label
    End Get
  End Property
  ''' <summary>
  ''' Auto returns True whatever the view mode, matching the other Archive fields.
  ''' </summary>
  Public ReadOnly Property LocalAuthority_Archive_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("LocalAuthority_Archive")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = ViewModeEnum.DetailView Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The Ward lookup follows the same rules: Nothing on a Nothing Ward or an unloaded WardLK, and
  ''' re-resolution when the cached row's ID differs from Ward.
  ''' </summary>
  Public Property Ward_WardLK() As LKWardViewModel
    Get
      If Ward Is Nothing Then Return Nothing
      If WardLK Is Nothing Then Return Nothing
      If m_Ward_WardLK Is Nothing OrElse
        m_Ward_WardLK.ID <> Ward Then
        m_Ward_WardLK = Nothing
        For Each x In WardLK
          If x.ID = Ward Then
            m_Ward_WardLK = x
            Exit For
          End If
        Next
      End If

      Return m_Ward_WardLK
    End Get
    Set(value As LKWardViewModel)
      ' Assigning Nothing clears only the cache; Ward keeps its value and the next read finds the
      ' same row again.
      m_Ward_WardLK = value
      If m_Ward_WardLK IsNot Nothing AndAlso
        (Ward <> m_Ward_WardLK.ID OrElse Ward Is Nothing) Then
        Ward = m_Ward_WardLK.ID
        Modified = True
      End If
    End Set
  End Property
  ''' <summary>
  ''' Design mode text aside, this is Nothing whenever Ward_WardLK cannot resolve a row.
  ''' </summary>
  Public ReadOnly Property Ward_DisplayName() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(DisplayName)"

      Return Ward_WardLK?.DisplayName
    End Get
  End Property

  <VSEditor("tblWard",
    "WardDsc",
    MaxLength:=100)>
  Public ReadOnly Property Ward_WardDsc() As String
    Get
      If Bootstrapper.isDesignMode Then Return "(WardDsc Value)"

      Return Ward_WardLK?.WardDsc
    End Get
  End Property
  Public ReadOnly Property Ward_WardDsc_Label() As String
    Get
      Dim _label As String = ""
      If Not UserGetLabelDsc("Ward_WardDsc", _label) Then
        _label = EnsembleViewModel.GetTextString("WardDsc", "Ward")
      End If
      Return _label
    End Get
  End Property
  ''' <summary>
  ''' Hidden, Visible and Auto behave as for the other description fields, keyed by "Ward_WardDsc".
  ''' </summary>
  Public ReadOnly Property Ward_WardDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Ward_WardDsc")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.Auto
          If Me.ViewMode = ViewModeEnum.DetailView Then
            If Ward_WardDsc = "" Then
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
  ''' Exposes the ward row's own LocalAuthority ID, read through Ward_WardLK; it is separate from
  ''' the school's LocalAuthority property.
  ''' </summary>
  <VSEditor("tblWard", "LocalAuthority")>
  Public ReadOnly Property Ward_LocalAuthority() As Guid?
    Get
      ' In design mode a fixed Guid is parsed and returned, so no lookup list is needed.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

      ' The ?. operator gives Nothing when no ward row resolves, which the nullable Guid return
      ' type can carry.
      Return Ward_WardLK?.LocalAuthority
    End Get
  End Property
  Public ReadOnly Property Ward_LocalAuthority_Label() As String
    Get
      Dim _label As String = ""
      ' The override key is "Ward_LocalAuthority", distinct from the school's own local authority
      ' label keys, so each can be captioned separately.
      If Not UserGetLabelDsc("Ward_LocalAuthority", _label) Then
        _label = EnsembleViewModel.GetTextString("LocalAuthority", "Local Authority")
      End If
      Return _label
    End Get
  End Property


#End Region
End Class
