' Exposes lookup-backed properties on TuitionApplicantViewModel for three foreign keys:
' AdditionalInformationForm and HireInformationForm, which both resolve to LKTortenixFormViewModel
' items, and TeacherID, which resolves to an LKTeacherViewModel. Each key has a read-write lookup
' property that turns the stored ID into a lookup object. It prefers the parent record card when
' that card has the matching type, then a cached field, then a scan of the lookup list held by the
' parent collection or by the record itself. Setting that property writes the ID back and raises a
' Modified flag. Every other property reads one column through the lookup property and pairs it
' with _Label, _Visible and sometimes _Formatted properties, which first ask the User* hooks for
' an override before using built-in text or rules.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class TuitionApplicantViewModel
  Inherits PupilActivityViewModel

#Region "Extended Properties"

#Region "Lookups"

#Region "Lookups - Selected"

#Region "Lookup - AdditionalInformationForm_TortenixFormLK"

  ''' <summary>
  ''' Resolves the AdditionalInformationForm ID to its LKTortenixFormViewModel. Every _DisplayName,
  ''' _TortenixFormDsc, _TortenixFormCSS and _Archive property in this region reads through this
  ''' getter, so any change to how the item is found changes all of them at once.
  ''' </summary>
  Public Property AdditionalInformationForm_TortenixFormLK() As LKTortenixFormViewModel
    Get
      'If no ID for a foreign key, the value must be nothing
      If Me.AdditionalInformationForm Is Nothing Then Return Nothing

      ' When the owning collection belongs to a TortenixFormViewModel card, that card's own
      ' lookup object is returned at once. The cache is neither read nor updated on this path.
      If Not (Me.ParentCollection Is Nothing) Then
        If Not (Me.ParentCollection.ParentRecordCardViewModel Is Nothing) Then
          ' GetType Is GetType compares exact runtime types, so a parent card whose type only
          ' derives from TortenixFormViewModel does not take this shortcut and falls through to
          ' the list search below.
          If (Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(TortenixFormViewModel)) Then
            Return DirectCast(Me.ParentCollection.ParentRecordCardViewModel, TortenixFormViewModel).LKTortenixFormViewModel
          End If
        End If
      End If
      ' A standalone record searches its own TortenixFormLK list. If that list is missing, it
      ' returns Nothing here so the For Each below never runs over Nothing.
      If (Me.ParentCollection Is Nothing) AndAlso (Me.TortenixFormLK Is Nothing) Then
        Return Nothing
      End If
      ' An attached record reads the parent collection's shared TortenixFormLK list, never its
      ' own, so a missing shared list yields Nothing even when Me.TortenixFormLK is populated.
      If (Me.ParentCollection IsNot Nothing) AndAlso (Me.ParentCollection.TortenixFormLK Is Nothing) Then
        Return Nothing
      End If


      'Try and retrieve the associated LK object, from the full list if required
      If (Me.m_AdditionalInformationForm_TortenixFormLK Is Nothing) OrElse (Me.m_AdditionalInformationForm_TortenixFormLK.ID <> Me.AdditionalInformationForm) Then
        If (Me.ParentCollection IsNot Nothing) Then
          ' This is a linear scan. The first item whose ID equals the key is cached, and Exit For
          ' stops the loop, so if the list held duplicate IDs the earliest one would win.
          For Each itmLK As LKTortenixFormViewModel In Me.ParentCollection.TortenixFormLK
            If (itmLK.ID = Me.AdditionalInformationForm) Then
              Me.m_AdditionalInformationForm_TortenixFormLK = itmLK
              Exit For
            End If
          Next
        Else
          For Each itmLK As LKTortenixFormViewModel In Me.TortenixFormLK
            If (itmLK.ID = Me.AdditionalInformationForm) Then
              Me.m_AdditionalInformationForm_TortenixFormLK = itmLK
              Exit For
            End If
          Next
        End If
      End If

      Return Me.m_AdditionalInformationForm_TortenixFormLK
    End Get
    Set(value As LKTortenixFormViewModel)
      ' The supplied object is cached before any comparison, so later reads return it while its ID
      ' matches the key. Assigning Nothing clears the cache but leaves AdditionalInformationForm
      ' and both Modified flags untouched, so the next read resolves the item from the list again.
      Me.m_AdditionalInformationForm_TortenixFormLK = value

      ' When the key is still Nothing, the <> comparison does not produce True, so the Is Nothing
      ' test is what lets a first assignment through. When the new ID already equals the key,
      ' nothing is written and no Modified flag is raised.
      If (Me.m_AdditionalInformationForm_TortenixFormLK IsNot Nothing) AndAlso (Me.AdditionalInformationForm <> Me.m_AdditionalInformationForm_TortenixFormLK.ID OrElse Me.AdditionalInformationForm Is Nothing) Then
        Me.AdditionalInformationForm = Me.m_AdditionalInformationForm_TortenixFormLK.ID
        ' The change is flagged on ParentCollection when the record is Attached and on the record
        ' itself otherwise. The Attached branch dereferences ParentCollection, so it relies on an
        ' attached record having one.
        If (Me.Attached) Then
          Me.ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property AdditionalInformationForm_DisplayName As String
    Get
      ' In design mode a fixed placeholder is returned before the lookup property is touched, so a
      ' designer can render the field with no ParentCollection or lookup list present.
      If (Bootstrapper.isDesignMode) Then Return "(DisplayName)"

      Dim og As LKTortenixFormViewModel = Me.AdditionalInformationForm_TortenixFormLK
      ' With no key, no matching item, or no lookup list available, the lookup property returns
      ' Nothing, and so does this property.
      If (og Is Nothing) Then Return Nothing
      Return og.DisplayName
    End Get
  End Property

  <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc As String
    Get
      If (Bootstrapper.isDesignMode) Then Return "(TortenixFormDsc Value)"

      Dim og As LKTortenixFormViewModel = Me.AdditionalInformationForm_TortenixFormLK
      If (og Is Nothing) Then Return Nothing
      Return og.TortenixFormDsc
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Label As String
    Get
      Dim Result As String = ""
      ' UserGetLabelDsc gets first chance to supply the caption under this property's own key.
      ' Only when it returns False is the shared text "TortenixFormDsc" looked up, with "Tortenix
      ' Form" as the default passed to GetTextString. When the hook returns True, Result is
      ' returned as the hook left it.
      If Not Me.UserGetLabelDsc("AdditionalInformationForm_TortenixFormDsc", Result) Then
        Result = EnsembleViewModel.GetTextString("TortenixFormDsc", "Tortenix Form")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormDsc_Visible As Boolean
    Get
      ' UserCodeCheckVisibility decides per property key. ShowHide returns False and Show returns
      ' True. ShowIfNotBlank hides the field only in a ReadOnly view with a blank value, and any
      ' other enum value hides it.
      Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
          ' In VB a Nothing string compares equal to "", so an unresolved lookup counts as blank
          ' and the field is hidden in ReadOnly mode. In editable modes the field stays visible
          ' even when it is blank.
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) AndAlso (Me.AdditionalInformationForm_TortenixFormDsc = "") Then
            Return False
          End If
          Return True

        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' VSEditor ties this property to the TortenixFormCSS column of tblTortenixForm with a MaxLength
  ''' of 10000, while the description above uses 100.
  ''' </summary>
  <VSEditor("tblTortenixForm", "TortenixFormCSS", MaxLength:=10000)>
  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS As String
    Get
      If (Bootstrapper.isDesignMode) Then Return "(TortenixFormCSS Value)"

      Dim og As LKTortenixFormViewModel = Me.AdditionalInformationForm_TortenixFormLK
      If (og Is Nothing) Then Return Nothing
      Return og.TortenixFormCSS
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Label As String
    Get
      Dim Result As String = ""
      If Not Me.UserGetLabelDsc("AdditionalInformationForm_TortenixFormCSS", Result) Then
        Result = EnsembleViewModel.GetTextString("TortenixFormCSS", "Tortenix Form CSS")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_TortenixFormCSS_Visible As Boolean
    Get
      ' Uses the same mapping as the description field, keyed on
      ' AdditionalInformationForm_TortenixFormCSS, so each can be overridden separately.
      Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormCSS")
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) AndAlso (Me.AdditionalInformationForm_TortenixFormCSS = "") Then
            Return False
          End If
          Return True

        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblTortenixForm", "Archive")>
  Public ReadOnly Property AdditionalInformationForm_Archive As Boolean
    Get
      ' Design mode and an unresolved lookup both give False, so a form that cannot be found reads
      ' the same as one that is not archived.
      If (Bootstrapper.isDesignMode) Then Return False

      Dim og As LKTortenixFormViewModel = Me.AdditionalInformationForm_TortenixFormLK
      If (og Is Nothing) Then Return False
      Return og.Archive
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
    Get
      Dim Result As String = ""
      ' The caption falls back to the generic "Archive" text, which is the same text the
      ' HireInformationForm archive flag uses unless the property-specific hook overrides it.
      If Not Me.UserGetLabelDsc("AdditionalInformationForm_Archive", Result) Then
        Result = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
          ' A Boolean has no blank value, so ShowIfNotBlank shows the flag in ReadOnly and
          ' editable modes alike. Only ShowHide and unmatched values hide it.
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then Return True
          Return True

        Case Else : Return False
      End Select
    End Get
  End Property

#End Region
#Region "Lookup - HireInformationForm_TortenixFormLK"

  ''' <summary>
  ''' Same resolution rules as AdditionalInformationForm_TortenixFormLK, applied to the
  ''' HireInformationForm ID with its own cache.
  ''' </summary>
  Public Property HireInformationForm_TortenixFormLK() As LKTortenixFormViewModel
    Get
      'If no ID for a foreign key, the value must be nothing
      If Me.HireInformationForm Is Nothing Then Return Nothing

      If Not (Me.ParentCollection Is Nothing) Then
        If Not (Me.ParentCollection.ParentRecordCardViewModel Is Nothing) Then
          ' A TortenixFormViewModel parent card supplies its own lookup object directly, without
          ' searching or caching.
          If (Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(TortenixFormViewModel)) Then
            Return DirectCast(Me.ParentCollection.ParentRecordCardViewModel, TortenixFormViewModel).LKTortenixFormViewModel
          End If
        End If
      End If
      If (Me.ParentCollection Is Nothing) AndAlso (Me.TortenixFormLK Is Nothing) Then
        Return Nothing
      End If
      ' As with the other form key, an attached record never falls back to its own TortenixFormLK
      ' list, even when that list is populated.
      If (Me.ParentCollection IsNot Nothing) AndAlso (Me.ParentCollection.TortenixFormLK Is Nothing) Then
        Return Nothing
      End If


      'Try and retrieve the associated LK object, from the full list if required
      If (Me.m_HireInformationForm_TortenixFormLK Is Nothing) OrElse (Me.m_HireInformationForm_TortenixFormLK.ID <> Me.HireInformationForm) Then
        If (Me.ParentCollection IsNot Nothing) Then
          ' The first item with a matching ID is cached and the scan stops there.
          For Each itmLK As LKTortenixFormViewModel In Me.ParentCollection.TortenixFormLK
            If (itmLK.ID = Me.HireInformationForm) Then
              Me.m_HireInformationForm_TortenixFormLK = itmLK
              Exit For
            End If
          Next
        Else
          For Each itmLK As LKTortenixFormViewModel In Me.TortenixFormLK
            If (itmLK.ID = Me.HireInformationForm) Then
              Me.m_HireInformationForm_TortenixFormLK = itmLK
              Exit For
            End If
          Next
        End If
      End If

      Return Me.m_HireInformationForm_TortenixFormLK
    End Get
    Set(value As LKTortenixFormViewModel)
      ' Assigning Nothing only clears this cache. HireInformationForm keeps its ID, and the next
      ' read resolves it from the list again.
      Me.m_HireInformationForm_TortenixFormLK = value

      ' The Is Nothing test admits the first assignment to an empty key. An unchanged ID skips the
      ' write and the Modified flag.
      If (Me.m_HireInformationForm_TortenixFormLK IsNot Nothing) AndAlso (Me.HireInformationForm <> Me.m_HireInformationForm_TortenixFormLK.ID OrElse Me.HireInformationForm Is Nothing) Then
        Me.HireInformationForm = Me.m_HireInformationForm_TortenixFormLK.ID
        ' The same Attached rule applies here: the parent collection is flagged when the record is
        ' attached, and otherwise the record itself is flagged.
        If (Me.Attached) Then
          Me.ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property HireInformationForm_DisplayName As String
    Get
      ' All Hire display and column properties read through HireInformationForm_TortenixFormLK, so
      ' they share its placeholder, Nothing and caching behaviour.
      If (Bootstrapper.isDesignMode) Then Return "(DisplayName)"

      Dim og As LKTortenixFormViewModel = Me.HireInformationForm_TortenixFormLK
      If (og Is Nothing) Then Return Nothing
      Return og.DisplayName
    End Get
  End Property

  <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
  Public ReadOnly Property HireInformationForm_TortenixFormDsc As String
    Get
      If (Bootstrapper.isDesignMode) Then Return "(TortenixFormDsc Value)"

      Dim og As LKTortenixFormViewModel = Me.HireInformationForm_TortenixFormLK
      If (og Is Nothing) Then Return Nothing
      Return og.TortenixFormDsc
    End Get
  End Property

  Public ReadOnly Property HireInformationForm_TortenixFormDsc_Label As String
    Get
      Dim Result As String = ""
      ' Label keys carry the HireInformationForm_ prefix, so an override can caption this field
      ' differently from its AdditionalInformationForm twin, even though both fall back to the
      ' same "TortenixFormDsc" text.
      If Not Me.UserGetLabelDsc("HireInformationForm_TortenixFormDsc", Result) Then
        Result = EnsembleViewModel.GetTextString("TortenixFormDsc", "Tortenix Form")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property HireInformationForm_TortenixFormDsc_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("HireInformationForm_TortenixFormDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
          ' A description that is Nothing because the form did not resolve counts as blank, so the
          ' field is hidden in a ReadOnly view.
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) AndAlso (Me.HireInformationForm_TortenixFormDsc = "") Then
            Return False
          End If
          Return True

        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblTortenixForm", "TortenixFormCSS", MaxLength:=10000)>
  Public ReadOnly Property HireInformationForm_TortenixFormCSS As String
    Get
      If (Bootstrapper.isDesignMode) Then Return "(TortenixFormCSS Value)"

      Dim og As LKTortenixFormViewModel = Me.HireInformationForm_TortenixFormLK
      If (og Is Nothing) Then Return Nothing
      Return og.TortenixFormCSS
    End Get
  End Property

  Public ReadOnly Property HireInformationForm_TortenixFormCSS_Label As String
    Get
      Dim Result As String = ""
      If Not Me.UserGetLabelDsc("HireInformationForm_TortenixFormCSS", Result) Then
        Result = EnsembleViewModel.GetTextString("TortenixFormCSS", "Tortenix Form CSS")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property HireInformationForm_TortenixFormCSS_Visible As Boolean
    Get
      ' The CSS visibility check is keyed on HireInformationForm_TortenixFormCSS and follows the
      ' same blank rule as the description.
      Select Case Me.UserCodeCheckVisibility("HireInformationForm_TortenixFormCSS")
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) AndAlso (Me.HireInformationForm_TortenixFormCSS = "") Then
            Return False
          End If
          Return True

        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblTortenixForm", "Archive")>
  Public ReadOnly Property HireInformationForm_Archive As Boolean
    Get
      If (Bootstrapper.isDesignMode) Then Return False

      Dim og As LKTortenixFormViewModel = Me.HireInformationForm_TortenixFormLK
      ' Unresolved lookups read as False, the same value as a form that is not archived.
      If (og Is Nothing) Then Return False
      Return og.Archive
    End Get
  End Property

  Public ReadOnly Property HireInformationForm_Archive_Label As String
    Get
      Dim Result As String = ""
      If Not Me.UserGetLabelDsc("HireInformationForm_Archive", Result) Then
        Result = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property HireInformationForm_Archive_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("HireInformationForm_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
          ' Both branches return True, so ShowIfNotBlank never hides this Boolean flag.
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) Then Return True
          Return True

        Case Else : Return False
      End Select
    End Get
  End Property

#End Region
#Region "Lookup - TeacherID_TeacherLK"

  ''' <summary>
  ''' Resolves TeacherID to an LKTeacherViewModel. A parent card of exactly type TeacherViewModel
  ''' supplies its own LKTeacherViewModel. Otherwise the cached m_TeacherID_TeacherLK is reused
  ''' while its ID matches, or the TeacherLK list is scanned: the parent collection's list for an
  ''' attached record, and the record's own list when it is detached.
  ''' </summary>
  Public Property TeacherID_TeacherLK() As LKTeacherViewModel
    Get
      'If no ID for a foreign key, the value must be nothing
      If Me.TeacherID Is Nothing Then Return Nothing

      If Not (Me.ParentCollection Is Nothing) Then
        If Not (Me.ParentCollection.ParentRecordCardViewModel Is Nothing) Then
          If (Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(TeacherViewModel)) Then
            Return DirectCast(Me.ParentCollection.ParentRecordCardViewModel, TeacherViewModel).LKTeacherViewModel
          End If
        End If
      End If
      If (Me.ParentCollection Is Nothing) AndAlso (Me.TeacherLK Is Nothing) Then
        Return Nothing
      End If
      ' A missing shared TeacherLK on the parent collection ends the search with Nothing. The
      ' record's own TeacherLK is not consulted.
      If (Me.ParentCollection IsNot Nothing) AndAlso (Me.ParentCollection.TeacherLK Is Nothing) Then
        Return Nothing
      End If


      'Try and retrieve the associated LK object, from the full list if required
      If (Me.m_TeacherID_TeacherLK Is Nothing) OrElse (Me.m_TeacherID_TeacherLK.ID <> Me.TeacherID) Then
        If (Me.ParentCollection IsNot Nothing) Then
          For Each itmLK As LKTeacherViewModel In Me.ParentCollection.TeacherLK
            If (itmLK.ID = Me.TeacherID) Then
              Me.m_TeacherID_TeacherLK = itmLK
              Exit For
            End If
          Next
        Else
          For Each itmLK As LKTeacherViewModel In Me.TeacherLK
            If (itmLK.ID = Me.TeacherID) Then
              Me.m_TeacherID_TeacherLK = itmLK
              Exit For
            End If
          Next
        End If
      End If

      Return Me.m_TeacherID_TeacherLK
    End Get
    Set(value As LKTeacherViewModel)
      ' Assigning Nothing clears the cached teacher without touching TeacherID or any Modified
      ' flag.
      Me.m_TeacherID_TeacherLK = value

      ' The Is Nothing test admits the first assignment when TeacherID is still empty. An
      ' unchanged ID writes nothing and raises no flag.
      If (Me.m_TeacherID_TeacherLK IsNot Nothing) AndAlso (Me.TeacherID <> Me.m_TeacherID_TeacherLK.ID OrElse Me.TeacherID Is Nothing) Then
        Me.TeacherID = Me.m_TeacherID_TeacherLK.ID
        If (Me.Attached) Then
          Me.ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property TeacherID_DisplayName As String
    Get
      If (Bootstrapper.isDesignMode) Then Return "(DisplayName)"

      Dim og As LKTeacherViewModel = Me.TeacherID_TeacherLK
      If (og Is Nothing) Then Return Nothing
      Return og.DisplayName
    End Get
  End Property

  ''' <summary>
  ''' LastName is tagged with tblContact, while the other teacher columns name tblTeacher. All of
  ''' them are still read from the same LKTeacherViewModel object.
  ''' </summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property TeacherID_LastName As String
    Get
      If (Bootstrapper.isDesignMode) Then Return "(LastName Value)"

      Dim og As LKTeacherViewModel = Me.TeacherID_TeacherLK
      If (og Is Nothing) Then Return Nothing
      ' Returns Nothing when no teacher resolves, which the visibility check below treats as
      ' blank.
      Return og.LastName
    End Get
  End Property

  Public ReadOnly Property TeacherID_LastName_Label As String
    Get
      Dim Result As String = ""
      If Not Me.UserGetLabelDsc("TeacherID_LastName", Result) Then
        Result = EnsembleViewModel.GetTextString("LastName", "Last Name")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property TeacherID_LastName_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
          ' A Nothing last name equals "" in this comparison, so an unresolved teacher hides the
          ' field in a ReadOnly view.
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) AndAlso (Me.TeacherID_LastName = "") Then
            Return False
          End If
          Return True

        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblTeacher", "DateStarted")>
  Public ReadOnly Property TeacherID_DateStarted As Date?
    Get
      If (Bootstrapper.isDesignMode) Then Return CDate("01-Jan-2000")

      Dim og As LKTeacherViewModel = Me.TeacherID_TeacherLK
      ' For this nullable Date, Nothing means no value, and the _Formatted and _Visible properties
      ' test for it with IsNot and Is Nothing.
      If (og Is Nothing) Then Return Nothing
      Return og.DateStarted
    End Get
  End Property

  Public ReadOnly Property TeacherID_DateStarted_Formatted As String
    Get
      Dim Result As String = ""
      ' UserGetFormattedValue may supply the text. Otherwise a present date is formatted as
      ' "dd-MMM-yy" under CurrentUICulture: a two-digit day, the culture's abbreviated month name
      ' and a two-digit year, joined by hyphens. When there is no override and no date, Result
      ' stays "".
      If Not Me.UserGetFormattedValue("TeacherID_DateStarted", Result) Then
        If Me.TeacherID_DateStarted IsNot Nothing Then
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DateStarted)
        End If
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property TeacherID_DateStarted_Label As String
    Get
      Dim Result As String = ""
      If Not Me.UserGetLabelDsc("TeacherID_DateStarted", Result) Then
        Result = EnsembleViewModel.GetTextString("DateStarted", "Date Started")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property TeacherID_DateStarted_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_DateStarted")
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
          ' For dates, blank means Nothing rather than an empty string. The field is hidden only
          ' when the view is ReadOnly and the date has no value.
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) AndAlso (Me.TeacherID_DateStarted Is Nothing) Then
            Return False
          End If
          Return True

        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblTeacher", "DateFinished")>
  Public ReadOnly Property TeacherID_DateFinished As Date?
    Get
      If (Bootstrapper.isDesignMode) Then Return CDate("01-Jan-2000")

      Dim og As LKTeacherViewModel = Me.TeacherID_TeacherLK
      If (og Is Nothing) Then Return Nothing
      ' Returns Nothing when no teacher resolves, so DateFinished has no value both for a teacher
      ' without an end date and for a missing teacher.
      Return og.DateFinished
    End Get
  End Property

  Public ReadOnly Property TeacherID_DateFinished_Formatted As String
    Get
      Dim Result As String = ""
      If Not Me.UserGetFormattedValue("TeacherID_DateFinished", Result) Then
        If Me.TeacherID_DateFinished IsNot Nothing Then
          ' Uses the same format and culture as DateStarted, so both dates display alike unless
          ' the hook overrides one of them.
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DateFinished)
        End If
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property TeacherID_DateFinished_Label As String
    Get
      Dim Result As String = ""
      If Not Me.UserGetLabelDsc("TeacherID_DateFinished", Result) Then
        Result = EnsembleViewModel.GetTextString("DateFinished", "Date Finished")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property TeacherID_DateFinished_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_DateFinished")
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
          ' The field is hidden only in ReadOnly mode and only when DateFinished has no value.
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) AndAlso (Me.TeacherID_DateFinished Is Nothing) Then
            Return False
          End If
          Return True

        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
  Public ReadOnly Property TeacherID_PayReference As String
    Get
      If (Bootstrapper.isDesignMode) Then Return "(PayReference Value)"

      Dim og As LKTeacherViewModel = Me.TeacherID_TeacherLK
      If (og Is Nothing) Then Return Nothing
      ' Returns Nothing for an unresolved teacher, and the visibility check below treats that as
      ' blank.
      Return og.PayReference
    End Get
  End Property

  Public ReadOnly Property TeacherID_PayReference_Label As String
    Get
      Dim Result As String = ""
      If Not Me.UserGetLabelDsc("TeacherID_PayReference", Result) Then
        Result = EnsembleViewModel.GetTextString("PayReference", "Pay Reference")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property TeacherID_PayReference_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_PayReference")
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
          ' A Nothing pay reference equals "" here, so the field hides in a ReadOnly view when no
          ' teacher resolves.
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) AndAlso (Me.TeacherID_PayReference = "") Then
            Return False
          End If
          Return True

        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblTeacher", "ContractBasis")>
  Public ReadOnly Property TeacherID_ContractBasis As Integer
    Get
      If (Bootstrapper.isDesignMode) Then Return CInt(0)

      Dim og As LKTeacherViewModel = Me.TeacherID_TeacherLK
      ' ContractBasis is a plain Integer, so Return Nothing yields 0. A record with no resolvable
      ' teacher therefore reads as basis 0.
      If (og Is Nothing) Then Return Nothing
      Return og.ContractBasis
    End Get
  End Property

  Public ReadOnly Property TeacherID_ContractBasis_Formatted As String
    Get
      Dim Result As String = ""
      If Not Me.UserGetFormattedValue("TeacherID_ContractBasis", Result) Then
        ' Without an override, the built-in mapping is 0 to "Claims", 1 to "Contract" and 2 to
        ' "Sub Contract", and any other number gives "". Example: an unresolved teacher gives 0,
        ' which formats as "Claims".
        Select Case Me.TeacherID_ContractBasis
          Case 0 : Return "Claims"
          Case 1 : Return "Contract"
          Case 2 : Return "Sub Contract"

          Case Else : Return ""
        End Select
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property TeacherID_ContractBasis_Label As String
    Get
      Dim Result As String = ""
      If Not Me.UserGetLabelDsc("TeacherID_ContractBasis", Result) Then
        Result = EnsembleViewModel.GetTextString("ContractBasis", "Contract Basis")
      End If
      Return Result
    End Get
  End Property

  Public ReadOnly Property TeacherID_ContractBasis_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("TeacherID_ContractBasis")
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowHide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfNotBlank
          ' Here 0 is treated as the blank value, so in a ReadOnly view a Claims basis is hidden
          ' in the same way as a missing teacher.
          If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly) AndAlso (Me.TeacherID_ContractBasis = 0) Then
            Return False
          End If
          Return True

        Case Else : Return False
      End Select
    End Get
  End Property

  <VSEditor("tblTeacher", "QualifiedTeacher")>
  Public ReadOnly Property TeacherID_QualifiedTeacher As Boolean
    Get
      If (Bootstrapper.isDesignMode) Then Return CBool(False)

      Dim og As LKTeacherViewModel = Me.TeacherID_TeacherLK
      ' Return Nothing in a Boolean property yields False, so an unresolved teacher reads as not
      ' qualified.
      If (og Is Nothing) Then Return Nothing
      Return og.QualifiedTeacher
    End Get
  End Property


#End Region

#End Region

#End Region

#End Region

End Class
