' Adds read-only display properties to the hire billing row. They cover a related hire contact and
' resource group, an academic year and two bursary slots, and each is reached through a lookup
' record resolved from the row's own key. The Hire properties all go through HireID_HireLK. The
' AcademicYear, Bursary1 and Bursary2 properties go through their own resolver properties. Each
' resolver finds its record in the parent collection's lookup list, or in the row's own list when
' the row has no parent collection, and caches the match in a backing field. Value properties show
' placeholders in design mode, label properties let a user hook override localized text, and
' visibility properties combine a user override with the current view mode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels

Partial Public Class HireBillingViewModel
  Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "Lookups"

#Region "Reference Records (remember to initialize in New())"

#Region "HireID_HireLK"

  ''' <summary>
  ''' In Auto mode a list view hides the column when the first name is empty, and every other view
  ''' mode shows it. ForceToFalse and ForceToTrue override that, and any other answer from the hook
  ''' falls through to the final Return False.
  ''' </summary>
  Public ReadOnly Property HireID_FirstName_Visible As Boolean
    Get
      ' UserCodeCheckVisibility is asked first with the property's own name, so custom code can
      ' pin the field on or off before the view-mode rule is applied.
      Select Case UserCodeCheckVisibility("HireID_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' VB's string = operator treats Nothing as equal to "", so a missing lookup record
            ' hides the field just like an empty name does.
            If HireID_FirstName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      ' This line is reached only when the hook returns a value other than the three handled
      ' cases.
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property HireID_LastName As String
    Get
      ' In design mode a fixed placeholder is returned so a designer can render the field without
      ' any lookup data.
      If Bootstrapper.isDesignMode Then
        Return "(LastName Value)"
      Else
        ' The ?. operator yields Nothing instead of failing when HireID_HireLK is Nothing or is
        ' not yet resolved.
        Return DirectCast(HireID_HireLK, LKHireViewModel)?.LastName
      End If
    End Get
  End Property

  Public ReadOnly Property HireID_LastName_Label As String
    Get
      Dim result As String = ""
      ' UserGetLabelDsc gets the first chance at the caption. If it returns True, result is
      ' returned as it stands after that call.
      If Not UserGetLabelDsc("HireID_LastName", result) Then
        ' The fallback asks the text store for the bare column key, with the English caption as
        ' the default text.
        result = EnsembleViewModel.GetTextString("LastName", "Last Name")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Follows the same pattern as HireID_FirstName_Visible. In a list view, a last name that is
  ''' Nothing or "" hides the field.
  ''' </summary>
  Public ReadOnly Property HireID_LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireID_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If HireID_LastName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The value comes from the hire lookup record, and design mode shows False.
  ''' </summary>
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property HireID_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Return DirectCast(HireID_HireLK, LKHireViewModel)?.BlockAllCommunication
      End If
    End Get
  End Property

  Public ReadOnly Property HireID_BlockAllCommunication_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("HireID_BlockAllCommunication", result) Then
        result = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Under Auto both branches return True. The field is therefore hidden only when the hook answers
  ''' ForceToFalse or returns a value the Select does not handle.
  ''' </summary>
  Public ReadOnly Property HireID_BlockAllCommunication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireID_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Reads the resource group description from the same hire lookup record as the contact fields
  ''' above.
  ''' </summary>
  <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
  Public ReadOnly Property HireID_ResourceGroupDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ResourceGroupDsc Value)"
      Else
        Return DirectCast(HireID_HireLK, LKHireViewModel)?.ResourceGroupDsc
      End If
    End Get
  End Property

  Public ReadOnly Property HireID_ResourceGroupDsc_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("HireID_ResourceGroupDsc", result) Then
        result = EnsembleViewModel.GetTextString("ResourceGroupDsc", "Resource Group")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' In a list view the field is hidden when the resource group description is Nothing or empty.
  ''' Other view modes show it.
  ''' </summary>
  Public ReadOnly Property HireID_ResourceGroupDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireID_ResourceGroupDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If HireID_ResourceGroupDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

#End Region
#Region "AcademicYear_AcademicYearLK"

  ''' <summary>
  ''' Resolves the academic year lookup record for the AcademicYear key. The getter picks a source
  ''' in a fixed order: the parent record card when it is an AcademicYearViewModel, then the parent
  ''' collection's list, then the row's own list. The setter writes the chosen record's ID back into
  ''' the key.
  ''' </summary>
  Public Property AcademicYear_AcademicYearLK() As LKAcademicYearViewModel
    Get
      ' A key of Nothing always yields Nothing, and the cache is not touched.
      If AcademicYear IsNot Nothing Then
        ' GetType Is compares the exact runtime type, so a card of a derived type does not match
        ' and falls through to the list search. On a match the card's own lookup is returned
        ' without comparing its ID with the key.
        If ParentCollection IsNot Nothing AndAlso
           ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso
           ParentCollection.ParentRecordCardViewModel.GetType Is GetType(AcademicYearViewModel) Then
          Return CType(ParentCollection.ParentRecordCardViewModel, AcademicYearViewModel).LKAcademicYearViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso
                 ParentCollection.AcademicYearLK Is Nothing Then
          ' A parent collection that has no academic year list means nothing can be resolved. The
          ' row's own list is not tried in this case.
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso AcademicYearLK Is Nothing Then
          ' A detached row with no list of its own also resolves to Nothing.
          Return Nothing
        Else
          ' The list is searched again only when nothing is cached or the cached record's ID
          ' differs from the key. For example, with a key of 5 and a cached ID of 3, the list is
          ' scanned for ID 5.
          If m_AcademicYear_AcademicYearLK Is Nothing OrElse
             m_AcademicYear_AcademicYearLK.ID <> AcademicYear Then
            If ParentCollection IsNot Nothing Then
              ' The loop stops at the first entry whose ID equals the key, so a duplicate ID later
              ' in the list is never picked.
              For Each lk In ParentCollection.AcademicYearLK
                If lk.ID = AcademicYear Then
                  m_AcademicYear_AcademicYearLK = lk
                  Exit For
                End If
              Next
            Else
              ' A row without a parent collection searches its own AcademicYearLK list instead.
              For Each lk In AcademicYearLK
                If lk.ID = AcademicYear Then
                  m_AcademicYear_AcademicYearLK = lk
                  Exit For
                End If
              Next
            End If
          End If
          ' The cached record is returned, whether it was just found or reused from an earlier
          ' call.
          Return m_AcademicYear_AcademicYearLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKAcademicYearViewModel)
      ' The backing field always takes the new value, even Nothing. Setting Nothing only clears
      ' the cache, so the next get searches the list again and leaves the key unchanged.
      m_AcademicYear_AcademicYearLK = value
      ' The key is written only for a non-null record whose ID differs from the key, or when the
      ' key is still Nothing. Assigning the record that is already selected therefore does not
      ' mark anything as modified.
      If m_AcademicYear_AcademicYearLK IsNot Nothing AndAlso
          (AcademicYear <> m_AcademicYear_AcademicYearLK.ID OrElse
          AcademicYear Is Nothing) Then
        AcademicYear = m_AcademicYear_AcademicYearLK.ID
        ' An attached row flags its parent collection as modified. A detached row flags only
        ' itself.
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' All AcademicYear_* value properties read from AcademicYear_AcademicYearLK, so they follow the
  ''' key as soon as it changes.
  ''' </summary>
  Public ReadOnly Property AcademicYear_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        Return DirectCast(AcademicYear_AcademicYearLK, LKAcademicYearViewModel)?.DisplayName
      End If
    End Get
  End Property

  ''' <summary>
  ''' The VSEditor attribute names the tblAcademicYear table and AcademicYearDsc column, with a
  ''' MaxLength of 50.
  ''' </summary>
  <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
  Public ReadOnly Property AcademicYear_AcademicYearDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AcademicYearDsc Value)"
      Else
        Return DirectCast(AcademicYear_AcademicYearLK, LKAcademicYearViewModel)?.AcademicYearDsc
      End If
    End Get
  End Property

  Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("AcademicYear_AcademicYearDsc", result) Then
        result = EnsembleViewModel.GetTextString("AcademicYearDsc", "Academic Year")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' In a list view the description is hidden when it is Nothing or empty, and it is always shown
  ''' in other modes.
  ''' </summary>
  Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If AcademicYear_AcademicYearDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Design mode returns 1 so an integer field shows a non-zero sample.
  ''' </summary>
  <VSEditor("tblAcademicYear", "AcademicYearNo")>
  Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        Return DirectCast(AcademicYear_AcademicYearLK, LKAcademicYearViewModel)?.AcademicYearNo
      End If
    End Get
  End Property

  Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", result) Then
        result = EnsembleViewModel.GetTextString("AcademicYearNo", "Academic Year No")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' For this integer field the empty test is a value of 0, so a year number of 0 is
            ' hidden in list views.
            If AcademicYear_AcademicYearNo = 0 Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' In design mode the string literal is converted to Date by VB's implicit conversion.
  ''' </summary>
  <VSEditor("tblAcademicYear", "DefaultFirstSession")>
  Public ReadOnly Property AcademicYear_DefaultFirstSession As Date
    Get
      If Bootstrapper.isDesignMode Then
        Return "01-Jan-2000"
      Else
        Return DirectCast(AcademicYear_AcademicYearLK, LKAcademicYearViewModel)?.DefaultFirstSession
      End If
    End Get
  End Property

  ''' <summary>
  ''' Gives the text form of DefaultFirstSession. A user hook is tried first, and otherwise the
  ''' value is formatted with the current UI culture.
  ''' </summary>
  Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
    Get
      Dim result As String = ""
      If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", result) Then
        ' The dd-MMM-yy pattern gives a two-digit day, the UI culture's abbreviated month name and
        ' a two-digit year, joined by hyphens.
        result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYear_DefaultFirstSession)
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", result) Then
        result = EnsembleViewModel.GetTextString("DefaultFirstSession", "Default First Session")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' Comparing a Date to Nothing tests it against Date's default value, so only an unset
            ' date is hidden in list views.
            If AcademicYear_DefaultFirstSession = Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' DefaultSessions is typed as Byte, so its values stay within 0 to 255.
  ''' </summary>
  <VSEditor("tblAcademicYear", "DefaultSessions")>
  Public ReadOnly Property AcademicYear_DefaultSessions As Byte
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        Return DirectCast(AcademicYear_AcademicYearLK, LKAcademicYearViewModel)?.DefaultSessions
      End If
    End Get
  End Property

  Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("AcademicYear_DefaultSessions", result) Then
        result = EnsembleViewModel.GetTextString("DefaultSessions", "Default Sessions")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Under Auto both branches return True, so in any view mode only the user hook can hide
  ''' DefaultSessions.
  ''' </summary>
  Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Design mode returns 1, and the real value comes from the academic year lookup record.
  ''' </summary>
  <VSEditor("tblAcademicYear", "DefaultMaxSessions")>
  Public ReadOnly Property AcademicYear_DefaultMaxSessions As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        Return DirectCast(AcademicYear_AcademicYearLK, LKAcademicYearViewModel)?.DefaultMaxSessions
      End If
    End Get
  End Property

  Public ReadOnly Property AcademicYear_DefaultMaxSessions_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("AcademicYear_DefaultMaxSessions", result) Then
        result = EnsembleViewModel.GetTextString("DefaultMaxSessions", "Default Max Sessions")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property AcademicYear_DefaultMaxSessions_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_DefaultMaxSessions")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' In a list view a value of 0 hides the max-sessions field. Any other value, and any
            ' other view mode, shows it.
            If AcademicYear_DefaultMaxSessions = 0 Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The Archive flag comes from the academic year record, and design mode shows False.
  ''' </summary>
  <VSEditor("tblAcademicYear", "Archive")>
  Public ReadOnly Property AcademicYear_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Return DirectCast(AcademicYear_AcademicYearLK, LKAcademicYearViewModel)?.Archive
      End If
    End Get
  End Property

  Public ReadOnly Property AcademicYear_Archive_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("AcademicYear_Archive", result) Then
        result = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' As with the other Boolean fields, Auto always shows the field, so only the hook can hide it.
  ''' </summary>
  Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYear_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

#End Region
#Region "Bursary1_BursaryLK"

  ''' <summary>
  ''' Resolves the lookup record for the Bursary1 key. The rules match AcademicYear_AcademicYearLK,
  ''' but the source is the parent collection's BursaryLK list or the row's own BursaryLK list.
  ''' </summary>
  Public Property Bursary1_BursaryLK() As LKBursaryViewModel
    Get
      If Bursary1 IsNot Nothing Then
        ' When the parent card is exactly a BursaryViewModel, its lookup is returned without
        ' comparing its ID with Bursary1.
        If ParentCollection IsNot Nothing AndAlso
           ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso
           ParentCollection.ParentRecordCardViewModel.GetType Is GetType(BursaryViewModel) Then
          Return CType(ParentCollection.ParentRecordCardViewModel, BursaryViewModel).LKBursaryViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso
                 ParentCollection.BursaryLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
          Return Nothing
        Else
          ' The cache is checked against Bursary1 only. The Bursary2 resolver keeps a separate
          ' cache, so the two slots can hold different records from the same list.
          If m_Bursary1_BursaryLK Is Nothing OrElse
             m_Bursary1_BursaryLK.ID <> Bursary1 Then
            If ParentCollection IsNot Nothing Then
              For Each lk In ParentCollection.BursaryLK
                If lk.ID = Bursary1 Then
                  m_Bursary1_BursaryLK = lk
                  Exit For
                End If
              Next
            Else
              For Each lk In BursaryLK
                If lk.ID = Bursary1 Then
                  m_Bursary1_BursaryLK = lk
                  Exit For
                End If
              Next
            End If
          End If
          Return m_Bursary1_BursaryLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKBursaryViewModel)
      ' Setting Nothing clears the cached record but keeps Bursary1 as it is.
      m_Bursary1_BursaryLK = value
      If m_Bursary1_BursaryLK IsNot Nothing AndAlso
          (Bursary1 <> m_Bursary1_BursaryLK.ID OrElse
          Bursary1 Is Nothing) Then
        ' Writing the key here means the next get finds the cache already matching the key and
        ' skips the list scan.
        Bursary1 = m_Bursary1_BursaryLK.ID
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Returns the bursary record's DisplayName for slot 1, or Nothing when no record resolves.
  ''' </summary>
  Public ReadOnly Property Bursary1_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        Return DirectCast(Bursary1_BursaryLK, LKBursaryViewModel)?.DisplayName
      End If
    End Get
  End Property

  ''' <summary>
  ''' Returns the slot 1 bursary description. The attribute gives a MaxLength of 50.
  ''' </summary>
  <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
  Public ReadOnly Property Bursary1_BursaryDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(BursaryDsc Value)"
      Else
        Return DirectCast(Bursary1_BursaryLK, LKBursaryViewModel)?.BursaryDsc
      End If
    End Get
  End Property

  Public ReadOnly Property Bursary1_BursaryDsc_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Bursary1_BursaryDsc", result) Then
        result = EnsembleViewModel.GetTextString("BursaryDsc", "Bursary")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' In a list view a Nothing or empty description hides the slot 1 bursary field.
  ''' </summary>
  Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary1_BursaryDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If Bursary1_BursaryDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The Archive flag comes from the slot 1 bursary record.
  ''' </summary>
  <VSEditor("tblBursary", "Archive")>
  Public ReadOnly Property Bursary1_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      Else
        Return DirectCast(Bursary1_BursaryLK, LKBursaryViewModel)?.Archive
      End If
    End Get
  End Property

  Public ReadOnly Property Bursary1_Archive_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Bursary1_Archive", result) Then
        result = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Auto shows the field in every view mode, so only the hook can hide it.
  ''' </summary>
  Public ReadOnly Property Bursary1_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary1_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

#End Region
#Region "Bursary2_BursaryLK"

  ''' <summary>
  ''' Resolves the slot 2 bursary record from the same BursaryLK lists as slot 1, but against the
  ''' Bursary2 key and its own backing field.
  ''' </summary>
  Public Property Bursary2_BursaryLK() As LKBursaryViewModel
    Get
      If Bursary2 IsNot Nothing Then
        If ParentCollection IsNot Nothing AndAlso
           ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso
           ParentCollection.ParentRecordCardViewModel.GetType Is GetType(BursaryViewModel) Then
          Return CType(ParentCollection.ParentRecordCardViewModel, BursaryViewModel).LKBursaryViewModel
        ElseIf ParentCollection IsNot Nothing AndAlso
                 ParentCollection.BursaryLK Is Nothing Then
          Return Nothing
        ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
          Return Nothing
        Else
          ' The list is searched again only when the slot 2 cache is empty or holds an ID other
          ' than Bursary2.
          If m_Bursary2_BursaryLK Is Nothing OrElse
             m_Bursary2_BursaryLK.ID <> Bursary2 Then
            If ParentCollection IsNot Nothing Then
              For Each lk In ParentCollection.BursaryLK
                If lk.ID = Bursary2 Then
                  m_Bursary2_BursaryLK = lk
                  Exit For
                End If
              Next
            Else
              For Each lk In BursaryLK
                If lk.ID = Bursary2 Then
                  m_Bursary2_BursaryLK = lk
                  Exit For
                End If
              Next
            End If
          End If
          Return m_Bursary2_BursaryLK
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As LKBursaryViewModel)
      ' The setter follows the slot 1 rules. A new ID is written into Bursary2, and then the
      ' collection or the row is flagged as modified depending on Attached.
      m_Bursary2_BursaryLK = value
      If m_Bursary2_BursaryLK IsNot Nothing AndAlso
          (Bursary2 <> m_Bursary2_BursaryLK.ID OrElse
          Bursary2 Is Nothing) Then
        Bursary2 = m_Bursary2_BursaryLK.ID
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Returns the DisplayName of the record resolved through Bursary2_BursaryLK.
  ''' </summary>
  Public ReadOnly Property Bursary2_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        Return DirectCast(Bursary2_BursaryLK, LKBursaryViewModel)?.DisplayName
      End If
    End Get
  End Property

  ''' <summary>
  ''' Returns the slot 2 bursary description, and design mode shows a placeholder.
  ''' </summary>
  <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
  Public ReadOnly Property Bursary2_BursaryDsc As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(BursaryDsc Value)"
      Else
        Return DirectCast(Bursary2_BursaryLK, LKBursaryViewModel)?.BursaryDsc
      End If
    End Get
  End Property

  Public ReadOnly Property Bursary2_BursaryDsc_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Bursary2_BursaryDsc", result) Then
        result = EnsembleViewModel.GetTextString("BursaryDsc", "Bursary")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' In a list view a Nothing or empty slot 2 description hides the field. Other modes show it
  ''' unless the hook forces it off.
  ''' </summary>
  Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Bursary2_BursaryDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceToTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If Bursary2_BursaryDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

#End Region

#End Region

#End Region

End Class
