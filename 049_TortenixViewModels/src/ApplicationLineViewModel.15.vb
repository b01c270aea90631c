' Exposes fields of an application line's related records (a venue contact, a VAT code and a
' pupil) as read-only properties a view can bind to, each value read through a lookup view model.
' Most fields come as a value property plus Label and Visible companions, and dates and XML also
' get a Formatted one. Each companion first asks a user-code hook (UserGetLabelDsc,
' UserGetFormattedValue or UserCodeCheckVisibility) and falls back to a standard rule only when
' that hook declines. The VAT code and pupil lookups are held in backing fields, and their setters
' write the foreign key back and flag the record as modified. In design mode each field value
' property returns a fixed placeholder and never touches the lookups.
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels

Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core

Partial Public Class ApplicationLineViewModel
  Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "Relationships"

#End Region

#Region "Properties"

  ''' <summary>
  ''' Read from the venue contact lookup; the null-conditional yields Nothing when there is no
  ''' contact lookup, so downstream HasValue checks treat a missing contact the same as a missing
  ''' date.
  ''' </summary>
  <VSEditor("tblContact", "ArchivedDate")>
  Public ReadOnly Property VenueContactID_ArchivedDate As Date?
    Get
      ' The designer gets a constant so the form can be previewed without loaded data or a
      ' resolved contact.
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        Return VenueContactID_ContactLK?.ArchivedDate
      End If
    End Get
  End Property

  ''' <summary>
  ''' Display text for the archived date, which is an empty string rather than Nothing when there is
  ''' no date.
  ''' </summary>
  Public ReadOnly Property VenueContactID_ArchivedDate_Formatted As String
    Get
      Dim result As String = ""
      ' The hook returns True when it has filled result itself, and only when it returns False is
      ' the standard date format applied.
      If Not UserGetFormattedValue("VenueContactID_ArchivedDate", result) Then
        ' Formats as two-digit day, abbreviated month name and two-digit year using the current UI
        ' culture, so the month abbreviation follows the user's language. When there is no date,
        ' result stays empty.
        If VenueContactID_ArchivedDate.HasValue Then result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VenueContactID_ArchivedDate)
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property VenueContactID_ArchivedDate_Label As String
    Get
      Dim result As String = ""
      ' A user-code label wins; otherwise the localised text for the key "ArchivedDate" is used,
      ' with the English default when no translation exists.
      If Not UserGetLabelDsc("VenueContactID_ArchivedDate", result) Then result = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
      Return result
    End Get
  End Property

  Public ReadOnly Property VenueContactID_ArchivedDate_Visible As Boolean
    Get
      ' The same visibility rule is repeated for every field below. Hidden and Visible from the
      ' hook are final, and Standard applies the built-in rule.
      Select Case UserCodeCheckVisibility("VenueContactID_ArchivedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          ' In View mode an empty value is hidden to save space, while in any other mode the field
          ' stays visible even when empty so the user can see it.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not VenueContactID_ArchivedDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          ' Any enum value not handled above hides the field.
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Works like the archived date above and reads from the same venue contact lookup, returning
  ''' Nothing when the contact lookup is absent.
  ''' </summary>
  <VSEditor("tblContact", "AnonymisedDate")>
  Public ReadOnly Property VenueContactID_AnonymisedDate As Date?
    Get
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        Return VenueContactID_ContactLK?.AnonymisedDate
      End If
    End Get
  End Property

  Public ReadOnly Property VenueContactID_AnonymisedDate_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("VenueContactID_AnonymisedDate", result) Then
        ' Same format and culture as the archived date; an empty string when there is no
        ' anonymised date.
        If VenueContactID_AnonymisedDate.HasValue Then result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VenueContactID_AnonymisedDate)
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property VenueContactID_AnonymisedDate_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("VenueContactID_AnonymisedDate", result) Then result = EnsembleViewModel.GetTextString("AnonymisedDate", "Anonymised Date")
      Return result
    End Get
  End Property

  Public ReadOnly Property VenueContactID_AnonymisedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VenueContactID_AnonymisedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A contact without an anonymised date hides this field in View mode only.
            If Not VenueContactID_AnonymisedDate.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Resolves the VAT code record for VATCode. When the line sits under a VATCode record card, that
  ''' card's own lookup view model is returned without searching. Otherwise the list from the parent
  ''' collection (or the line's own list when detached) is searched by ID, and the match is cached
  ''' in m_VATCode_VATCodeLK.
  ''' </summary>
  Public Property VATCode_VATCodeLK As LKVATCodeViewModel
    Get
      If VATCode.HasValue Then
        ' The type test is exact, so a subclass of VATCodeViewModel as the parent card does not
        ' take this shortcut and falls through to the list search.
        If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(VATCodeViewModel) Then
          Return CType(ParentCollection.ParentRecordCardViewModel, VATCodeViewModel).LKVATCodeViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.VATCodeLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso VATCodeLK Is Nothing Then
          Return Nothing
        Else
          ' The cached item is reused while its ID still equals VATCode, so the linear search runs
          ' only after the key changes or on first access.
          If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
            ' Cleared before searching so that an ID with no match returns Nothing rather than the
            ' previously cached code.
            m_VATCode_VATCodeLK = Nothing
            If ParentCollection IsNot Nothing Then
              ' Takes the first item whose ID matches; a duplicate ID later in the list is never
              ' reached.
              For Each item As LKVATCodeViewModel In ParentCollection.VATCodeLK
                If item.ID = VATCode Then
                  m_VATCode_VATCodeLK = item
                  Exit For
                End If
              Next
            Else
              ' A detached line searches its own VATCodeLK list in the same way.
              For Each item As LKVATCodeViewModel In VATCodeLK
                If item.ID = VATCode Then
                  m_VATCode_VATCodeLK = item
                  Exit For
                End If
              Next
            End If
          End If
          Return m_VATCode_VATCodeLK
        End If
      Else
        ' With no VATCode the result is Nothing, and the cache is left as it was for the next
        ' lookup.
        Return Nothing
      End If
    End Get
    Set(value As LKVATCodeViewModel)
      ' Setting Nothing clears the cache but leaves VATCode unchanged, so the line keeps its key.
      m_VATCode_VATCodeLK = value
      ' The explicit HasValue test is needed because comparing against a null VATCode yields
      ' Nothing, not True. Without it, a line with no code yet would never receive the new ID.
      If m_VATCode_VATCodeLK IsNot Nothing AndAlso (VATCode <> m_VATCode_VATCodeLK.ID OrElse Not VATCode.HasValue) Then
        VATCode = m_VATCode_VATCodeLK.ID
        ' An attached line reports the change on its parent collection, so the collection as a
        ' whole is saved; a detached line marks itself instead.
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property VATCode_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        ' Nothing when no VAT code resolves, as with the other VAT fields below.
        Return VATCode_VATCodeLK?.DisplayName
      End If
    End Get
  End Property

  <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
  Public ReadOnly Property VATCode_VATCodeDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(VATCodeDsc Value)"
      Else
        Return VATCode_VATCodeLK?.VATCodeDsc
      End If
    End Get
  End Property

  Public ReadOnly Property VATCode_VATCodeDsc_Label As String
    Get
      Dim result As String = ""
      ' The label falls back to the localised "VATCodeDsc" text with "VATCode" as the default.
      If Not UserGetLabelDsc("VATCode_VATCodeDsc", result) Then result = EnsembleViewModel.GetTextString("VATCodeDsc", "VATCode")
      Return result
    End Get
  End Property

  Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATCode_VATCodeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In VB, a Nothing string compares equal to "", so a missing VAT code hides the
            ' description in View mode as well.
            If VATCode_VATCodeDsc = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblVATCode", "VATRate")>
  Public ReadOnly Property VATCode_VATRate As Single
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        ' Falls back to 0 when no VAT code resolves, so a missing code and a zero rate look the
        ' same to callers.
        Return If(VATCode_VATCodeLK?.VATRate, 0)
      End If
    End Get
  End Property

  Public ReadOnly Property VATCode_VATRate_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("VATCode_VATRate", result) Then result = EnsembleViewModel.GetTextString("VATRate", "VATRate")
      Return result
    End Get
  End Property

  Public ReadOnly Property VATCode_VATRate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATCode_VATRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Because of that fallback, a genuine zero rate is hidden in View mode just like a
            ' missing code.
            If VATCode_VATRate = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblVATCode", "Archive")>
  Public ReadOnly Property VATCode_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' A missing VAT code reads as not archived.
        Return If(VATCode_VATCodeLK?.Archive, False)
      End If
    End Get
  End Property

  Public ReadOnly Property VATCode_Archive_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("VATCode_Archive", result) Then result = EnsembleViewModel.GetTextString("Archive", "Archive")
      Return result
    End Get
  End Property

  Public ReadOnly Property VATCode_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATCode_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          ' A Boolean always has a value, so under Standard this field is visible in every view
          ' mode.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns whatever is held in m_PupilID_PupilLK. Unlike the VAT code lookup, the getter does no
  ''' list search and does not itself replace the field when the ID differs.
  ''' </summary>
  Public Property PupilID_PupilLK As LKPupilViewModel
    Get
      If PupilID.HasValue Then
        If m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> PupilID Then
          Task.Run(Async Function()
                   End Function)
        End If
      End If
      Return m_PupilID_PupilLK
    End Get
    Set(value As LKPupilViewModel)
      ' The setter follows the same rules as the VAT code setter: Nothing clears only the cache,
      ' and a differing or missing PupilID is overwritten and the change flagged.
      m_PupilID_PupilLK = value
      ' The explicit HasValue test covers a null PupilID, whose comparison would yield Nothing
      ' instead of True.
      If m_PupilID_PupilLK IsNot Nothing AndAlso (PupilID <> m_PupilID_PupilLK.ID OrElse Not PupilID.HasValue) Then
        PupilID = m_PupilID_PupilLK.ID
        ' Flags the parent collection when attached and the line itself when detached.
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property PupilID_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        ' Nothing when no pupil lookup is held, as with every pupil field below.
        Return PupilID_PupilLK?.DisplayName
      End If
    End Get
  End Property

  <VSEditor("tblPupil", "PupilNo")>
  Public ReadOnly Property PupilID_PupilNo As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        ' Falls back to 0 without a pupil lookup.
        Return If(PupilID_PupilLK?.PupilNo, 0)
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_PupilNo_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("PupilID_PupilNo", result) Then result = EnsembleViewModel.GetTextString("PupilNo", "Pupil No")
      Return result
    End Get
  End Property

  Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_PupilNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A pupil number of 0, including the fallback for a missing pupil, hides the field in
            ' View mode.
            If PupilID_PupilNo = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The editor attribute names the tblContact table for this column, while the value itself comes
  ''' from the pupil lookup.
  ''' </summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property PupilID_LastName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LastName Value)"
      Else
        Return PupilID_PupilLK?.LastName
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_LastName_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("PupilID_LastName", result) Then result = EnsembleViewModel.GetTextString("LastName", "Last Name")
      Return result
    End Get
  End Property

  Public ReadOnly Property PupilID_LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A missing pupil gives Nothing, which equals "" here, so the last name is hidden in
            ' View mode.
            If PupilID_LastName = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Free-text field of up to 10000 characters per its editor attribute, returning Nothing when no
  ''' pupil lookup is held.
  ''' </summary>
  <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
  Public ReadOnly Property PupilID_DietaryNeeds As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DietaryNeeds Value)"
      Else
        Return PupilID_PupilLK?.DietaryNeeds
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_DietaryNeeds_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("PupilID_DietaryNeeds", result) Then result = EnsembleViewModel.GetTextString("DietaryNeeds", "Dietary Needs")
      Return result
    End Get
  End Property

  Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hidden in View mode when empty or when no pupil is held.
            If PupilID_DietaryNeeds = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Same pattern as dietary needs: Nothing without a pupil lookup, and hidden in View mode when
  ''' empty.
  ''' </summary>
  <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
  Public ReadOnly Property PupilID_MedicalNotes As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(MedicalNotes Value)"
      Else
        Return PupilID_PupilLK?.MedicalNotes
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_MedicalNotes_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("PupilID_MedicalNotes", result) Then result = EnsembleViewModel.GetTextString("MedicalNotes", "Medical Notes")
      Return result
    End Get
  End Property

  Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_MedicalNotes = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Raw XML text from the pupil lookup; the Formatted companion below is meant for display.
  ''' </summary>
  <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
  Public ReadOnly Property PupilID_MedicalInformationXML As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(MedicalInformationXML Value)"
      Else
        Return PupilID_PupilLK?.MedicalInformationXML
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
    Get
      Dim result As String = ""
      ' Unlike the date formats, the standard formatter is called whenever the hook declines, even
      ' for an empty or Nothing value.
      If Not UserGetFormattedValue("PupilID_MedicalInformationXML", result) Then result = CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
      Return result
    End Get
  End Property

  Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("PupilID_MedicalInformationXML", result) Then result = EnsembleViewModel.GetTextString("MedicalInformationXML", "Medical Information XML")
      Return result
    End Get
  End Property

  Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' View-mode visibility tests the raw XML, not its formatted text.
            If PupilID_MedicalInformationXML = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Limited to 50 characters by its editor attribute; Nothing without a pupil lookup.
  ''' </summary>
  <VSEditor("tblPupil", "UPID", MaxLength:=50)>
  Public ReadOnly Property PupilID_UPID As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(UPID Value)"
      Else
        Return PupilID_PupilLK?.UPID
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_UPID_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("PupilID_UPID", result) Then result = EnsembleViewModel.GetTextString("UPID", "UPID")
      Return result
    End Get
  End Property

  Public ReadOnly Property PupilID_UPID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_UPID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_UPID = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblPupil", "FreeSchoolMeals")>
  Public ReadOnly Property PupilID_FreeSchoolMeals As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' A missing pupil reads as False, which cannot be told apart from a pupil without free
        ' school meals.
        Return If(PupilID_PupilLK?.FreeSchoolMeals, False)
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_FreeSchoolMeals_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("PupilID_FreeSchoolMeals", result) Then result = EnsembleViewModel.GetTextString("FreeSchoolMeals", "Free School Meals")
      Return result
    End Get
  End Property

  Public ReadOnly Property PupilID_FreeSchoolMeals_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_FreeSchoolMeals")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          ' As a Boolean, this field is visible under Standard in every view mode, even when no
          ' pupil is held.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' A short code of at most 4 characters per its editor attribute, hidden in View mode when empty.
  ''' </summary>
  <VSEditor("tblPupil", "SEN", MaxLength:=4)>
  Public ReadOnly Property PupilID_SEN As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(SEN Value)"
      Else
        Return PupilID_PupilLK?.SEN
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_SEN_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("PupilID_SEN", result) Then result = EnsembleViewModel.GetTextString("SEN", "SEN")
      Return result
    End Get
  End Property

  Public ReadOnly Property PupilID_SEN_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_SEN")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_SEN = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblPupil", "LookedAfterChild")>
  Public ReadOnly Property PupilID_LookedAfterChild As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' A missing pupil reads as False.
        Return If(PupilID_PupilLK?.LookedAfterChild, False)
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_LookedAfterChild_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("PupilID_LookedAfterChild", result) Then result = EnsembleViewModel.GetTextString("LookedAfterChild", "Looked After Child")
      Return result
    End Get
  End Property

  Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          ' Always visible under Standard, like the other Boolean fields.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblPupil", "Adult")>
  Public ReadOnly Property PupilID_Adult As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        ' A missing pupil reads as False.
        Return If(PupilID_PupilLK?.Adult, False)
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_Adult_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("PupilID_Adult", result) Then result = EnsembleViewModel.GetTextString("Adult", "Adult")
      Return result
    End Get
  End Property

  Public ReadOnly Property PupilID_Adult_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_Adult")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          ' Always visible under Standard, like the other Boolean fields.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Free-text note of up to 10000 characters; Nothing without a pupil lookup.
  ''' </summary>
  <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
  Public ReadOnly Property PupilID_DisabilityNote As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisabilityNote Value)"
      Else
        Return PupilID_PupilLK?.DisabilityNote
      End If
    End Get
  End Property

  Public ReadOnly Property PupilID_DisabilityNote_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("PupilID_DisabilityNote", result) Then result = EnsembleViewModel.GetTextString("DisabilityNote", "Disability Note")
      Return result
    End Get
  End Property

  Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Standard
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hidden in View mode when the note is empty or no pupil is held.
            If PupilID_DisabilityNote = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

End Class
