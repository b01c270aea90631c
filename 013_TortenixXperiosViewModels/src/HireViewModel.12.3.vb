Option Strict On
Option Explicit On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels


''' <summary>
''' Provides the HireViewModel view model class.
''' </summary>
Partial Public Class HireViewModel
  Inherits PupilActivityViewModel

  ' ActivityRate_FreeIfPupilInCentreTuition Properties for ViewModelField
  Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Label As String
    Get
      Dim result As String = ""
      ' UserGetLabelDsc fills result and returns True when a user-defined label exists for this
      ' field name. Otherwise the language string is looked up by key, with the English text
      ' passed alongside it.
      If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInCentreTuition", result) Then result = XperiosLanguage.GetLanguageString("FreeIfPupilInCentreTuition", "Free If Pupil In Centre Tuition")

      Return result
    End Get
  End Property
  Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Visible As Boolean
    Get
      ' Hide and Show are absolute user settings. Smart has no per-mode rule for this flag, so
      ' it always shows; the other activity rate flags behave the same way.
      Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInCentreTuition")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
          End Select
          Return True

      End Select

      ' Reached only for a visibility value other than Hide, Show or Smart.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets ActivityRate_FreeIfPupilInDirectSchoolTuition
  ''' </summary>
  <VSEditor("tblActivityRate", "FreeIfPupilInDirectSchoolTuition")>
  Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition As Boolean
    Get
      ' In the designer a fixed False is returned without touching the rate lookup.
      If Bootstrapper.IsDesignMode Then _
        Return False
      ' The lookup is read once into a local so the null test and the member read use the same
      ' instance.
      Dim lk As LKActivityRateViewModel = ActivityRate_ActivityRateLK
      If lk Is Nothing Then
        ' With no rate lookup loaded every flag reads False, which cannot be told apart from a
        ' rate whose flag is genuinely False.
        Return False

      End If

      Return lk.FreeIfPupilInDirectSchoolTuition
    End Get
  End Property

  Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInDirectSchoolTuition", result) Then result = XperiosLanguage.GetLanguageString("FreeIfPupilInDirectSchoolTuition", "Free If Pupil In Direct School Tuition")

      Return result
    End Get
  End Property
  Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInDirectSchoolTuition")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
          End Select
          Return True

      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets ActivityRate_FreeIfPupilInIndirectSchoolTuition
  ''' </summary>
  <VSEditor("tblActivityRate", "FreeIfPupilInIndirectSchoolTuition")>
  Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition As Boolean
    Get
      If Bootstrapper.IsDesignMode Then _
        Return False
      Dim lk As LKActivityRateViewModel = ActivityRate_ActivityRateLK
      If lk Is Nothing Then
        Return False

      End If

      Return lk.FreeIfPupilInIndirectSchoolTuition
    End Get
  End Property

  Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInIndirectSchoolTuition", result) Then result = XperiosLanguage.GetLanguageString("FreeIfPupilInIndirectSchoolTuition", "Free If Pupil In Indirect School Tuition")

      Return result
    End Get
  End Property
  Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInIndirectSchoolTuition")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
          End Select
          Return True

      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets ActivityRate_FreeIfPupilInGroup
  ''' </summary>
  <VSEditor("tblActivityRate", "FreeIfPupilInGroup")>
  Public ReadOnly Property ActivityRate_FreeIfPupilInGroup As Boolean
    Get
      If Bootstrapper.IsDesignMode Then _
        Return False
      Dim lk As LKActivityRateViewModel = ActivityRate_ActivityRateLK
      If lk Is Nothing Then
        Return False

      End If

      Return lk.FreeIfPupilInGroup
    End Get
  End Property

  Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInGroup", result) Then result = XperiosLanguage.GetLanguageString("FreeIfPupilInGroup", "Free If Pupil In Group")

      Return result
    End Get
  End Property
  Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInGroup")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
          End Select
          Return True

      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets ActivityRate_Archive
  ''' </summary>
  <VSEditor("tblActivityRate", "Archive")>
  Public ReadOnly Property ActivityRate_Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then _
        Return False
      Dim lk As LKActivityRateViewModel = ActivityRate_ActivityRateLK
      If lk Is Nothing Then
        Return False

      End If

      Return lk.Archive
    End Get
  End Property

  Public ReadOnly Property ActivityRate_Archive_Label As String
    Get
      Dim result As String = ""
      ' The language key is Archive without the ActivityRate prefix, so a translation for that
      ' key applies to every label that uses it. The user label is still looked up under
      ' ActivityRate_Archive.
      If Not UserGetLabelDsc("ActivityRate_Archive", result) Then result = XperiosLanguage.GetLanguageString("Archive", "Archive")

      Return result
    End Get
  End Property
  Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRate_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
          End Select
          Return True

      End Select

      Return False
    End Get
  End Property


  ''' <summary>
  ''' Called by the Booker_BookerLK getter without being awaited, possibly several times at once
  ''' for the same ID, so whatever it does must tolerate repeats and overlap.
  ''' </summary>
  Public Async Function EnsureBooker_BookerLKLoadedAsync() As Task
  End Function

  ''' <summary>
  ''' gets or sets  Booker_BookerLK
  ''' </summary>
  Public Property Booker_BookerLK As LKBookerViewModel
    Get
      ' Reading this property can start a load. When Booker holds an ID and the cached lookup is
      ' missing or belongs to another ID, a background load is queued and the current cached
      ' value is returned at once. That value may be Nothing or the previous booker's record, so
      ' callers must treat Nothing as "not loaded yet" rather than "no booker".
      If Booker IsNot Nothing Then
        If m_Booker_BookerLK Is Nothing OrElse m_Booker_BookerLK.ID <> Booker Then
          ' The task runs on the thread pool and is discarded, not awaited, so its exceptions
          ' never reach this getter. Every read made before the load completes queues another
          ' load for the same ID.
          Task.Run(AddressOf EnsureBooker_BookerLKLoadedAsync)
        End If
      Else
        ' With no Booker ID the cached lookup is dropped, so a later ID is never matched against
        ' a stale record.
        m_Booker_BookerLK = Nothing
      End If

      Return m_Booker_BookerLK
    End Get
    Set(value As LKBookerViewModel)
      ' The field is always overwritten, even with Nothing. Assigning Nothing leaves Booker
      ' unchanged, so the next read sees the old ID with no cached record and queues a load.
      m_Booker_BookerLK = value

      If m_Booker_BookerLK IsNot Nothing Then
        ' Booker is nullable, so when it is Nothing the comparison yields Nothing rather than
        ' True, and the HasValue test is what lets the first assignment through. When the ID
        ' already matches, nothing is written and no modified flag is raised, so reassigning the
        ' same record does not dirty the item.
        If Booker <> m_Booker_BookerLK.ID OrElse Not Booker.HasValue Then
          Booker = m_Booker_BookerLK.ID

          ' An attached item reports its change through the collection it belongs to, and a
          ' detached one marks itself.
          If [Attached] Then
            ParentCollection.Modified = True

          Else
            Modified = True

          End If
        End If
      End If

    End Set
  End Property

  Public ReadOnly Property Booker_DisplayName As String
    Get
      ' In design mode a placeholder text is returned so layouts show something without a booker
      ' being loaded. The other booker fields follow the same rule.
      If Bootstrapper.IsDesignMode Then _
        Return "(DisplayName)"

      ' Going through Booker_BookerLK means this read can itself queue a background load, and
      ' Nothing is returned until the record arrives.
      Dim lk As LKBookerViewModel = Booker_BookerLK
      If lk Is Nothing Then
        Return Nothing

      End If

      Return lk.DisplayName
    End Get
  End Property

  ''' <summary>
  ''' gets Booker_ContactName
  ''' </summary>
  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public ReadOnly Property Booker_ContactName As String
    Get
      If Bootstrapper.IsDesignMode Then _
        Return "(ContactName Value)"
      Dim lk As LKBookerViewModel = Booker_BookerLK
      If lk Is Nothing Then
        ' Nothing is returned rather than "" when no record is loaded. The View-mode Smart
        ' checks treat the two alike.
        Return Nothing

      End If

      Return lk.ContactName
    End Get
  End Property

  Public ReadOnly Property Booker_ContactName_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_ContactName", result) Then result = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")

      Return result
    End Get
  End Property
  Public ReadOnly Property Booker_ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          ' In View mode Smart hides an empty contact name. VB string comparison treats Nothing
          ' as equal to "", so the field is also hidden while the booker record is not loaded,
          ' and reading the value here may queue that load. In every other view mode the field
          ' is shown. The other booker text fields follow the same rule.
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return Booker_ContactName <> ""

            Case Else
              Return True

          End Select

      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets Booker_Individual
  ''' </summary>
  <VSEditor("tblContact", "Individual")>
  Public ReadOnly Property Booker_Individual As Boolean
    Get
      If Bootstrapper.IsDesignMode Then _
        Return False
      Dim lk As LKBookerViewModel = Booker_BookerLK
      If lk Is Nothing Then
        ' Without a loaded booker record Individual reads False.
        Return False

      End If

      Return lk.Individual
    End Get
  End Property

  Public ReadOnly Property Booker_Individual_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_Individual", result) Then result = XperiosLanguage.GetLanguageString("Individual", "Individual")

      Return result
    End Get
  End Property
  Public ReadOnly Property Booker_Individual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Individual")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          ' Smart has no View-mode rule for this Boolean, so it is shown even when False.
          Select Case ViewMode
          End Select
          Return True

      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets Booker_ContactCategory
  ''' </summary>
  <VSEditor("tblContact", "ContactCategory")>
  Public ReadOnly Property Booker_ContactCategory As Integer
    Get
      ' The designer gets 1 rather than 0, so the category passes the View-mode Smart check and
      ' is shown.
      If Bootstrapper.IsDesignMode Then _
        Return 1
      Dim lk As LKBookerViewModel = Booker_BookerLK
      If lk Is Nothing Then
        ' A missing booker record reads as category 0.
        Return 0

      End If

      Return lk.ContactCategory
    End Get
  End Property

  Public ReadOnly Property Booker_ContactCategory_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_ContactCategory", result) Then result = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")

      Return result
    End Get
  End Property
  Public ReadOnly Property Booker_ContactCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_ContactCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' A zero category hides the field in View mode. This includes the 0 returned while
              ' no booker record is loaded.
              Return Booker_ContactCategory <> 0

            Case Else
              Return True

          End Select

      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets Booker_Title
  ''' </summary>
  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public ReadOnly Property Booker_Title As String
    Get
      If Bootstrapper.IsDesignMode Then _
        Return "(Title Value)"
      Dim lk As LKBookerViewModel = Booker_BookerLK
      If lk Is Nothing Then
        Return Nothing

      End If

      Return lk.Title
    End Get
  End Property

  Public ReadOnly Property Booker_Title_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_Title", result) Then result = XperiosLanguage.GetLanguageString("Title", "Title")

      Return result
    End Get
  End Property
  Public ReadOnly Property Booker_Title_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return Booker_Title <> ""

            Case Else
              Return True

          End Select

      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets Booker_FirstName
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property Booker_FirstName As String
    Get
      If Bootstrapper.IsDesignMode Then _
        Return "(FirstName Value)"
      Dim lk As LKBookerViewModel = Booker_BookerLK
      If lk Is Nothing Then
        Return Nothing

      End If

      Return lk.FirstName
    End Get
  End Property

  Public ReadOnly Property Booker_FirstName_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_FirstName", result) Then result = XperiosLanguage.GetLanguageString("FirstName", "First Name")

      Return result
    End Get
  End Property
  Public ReadOnly Property Booker_FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return Booker_FirstName <> ""

            Case Else
              Return True

          End Select

      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets Booker_LastName
  ''' </summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property Booker_LastName As String
    Get
      If Bootstrapper.IsDesignMode Then _
        Return "(LastName Value)"
      Dim lk As LKBookerViewModel = Booker_BookerLK
      If lk Is Nothing Then
        Return Nothing

      End If

      Return lk.LastName
    End Get
  End Property

  Public ReadOnly Property Booker_LastName_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_LastName", result) Then result = XperiosLanguage.GetLanguageString("LastName", "Last Name")

      Return result
    End Get
  End Property
  Public ReadOnly Property Booker_LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return Booker_LastName <> ""

            Case Else
              Return True

          End Select

      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets Booker_AddressLine1
  ''' </summary>
  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
  Public ReadOnly Property Booker_AddressLine1 As String
    Get
      If Bootstrapper.IsDesignMode Then _
        Return "(AddressLine1 Value)"
      Dim lk As LKBookerViewModel = Booker_BookerLK
      If lk Is Nothing Then
        Return Nothing

      End If

      Return lk.AddressLine1
    End Get
  End Property

  Public ReadOnly Property Booker_AddressLine1_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_AddressLine1", result) Then result = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")

      Return result
    End Get
  End Property
  Public ReadOnly Property Booker_AddressLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return Booker_AddressLine1 <> ""

            Case Else
              Return True

          End Select

      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets Booker_AddressLine2
  ''' </summary>
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property Booker_AddressLine2 As String
    Get
      If Bootstrapper.IsDesignMode Then _
        Return "(AddressLine2 Value)"
      Dim lk As LKBookerViewModel = Booker_BookerLK
      If lk Is Nothing Then
        Return Nothing

      End If

      Return lk.AddressLine2
    End Get
  End Property

  Public ReadOnly Property Booker_AddressLine2_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_AddressLine2", result) Then result = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")

      Return result
    End Get
  End Property
  Public ReadOnly Property Booker_AddressLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return Booker_AddressLine2 <> ""

            Case Else
              Return True

          End Select

      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets Booker_Town
  ''' </summary>
  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property Booker_Town As String
    Get
      If Bootstrapper.IsDesignMode Then _
        Return "(Town Value)"
      Dim lk As LKBookerViewModel = Booker_BookerLK
      If lk Is Nothing Then
        Return Nothing

      End If

      Return lk.Town
    End Get
  End Property

  Public ReadOnly Property Booker_Town_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_Town", result) Then result = XperiosLanguage.GetLanguageString("Town", "Town")

      Return result
    End Get
  End Property
  Public ReadOnly Property Booker_Town_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return Booker_Town <> ""

            Case Else
              Return True

          End Select

      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets Booker_County
  ''' </summary>
  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property Booker_County As String
    Get
      If Bootstrapper.IsDesignMode Then _
        Return "(County Value)"
      Dim lk As LKBookerViewModel = Booker_BookerLK
      If lk Is Nothing Then
        Return Nothing

      End If

      Return lk.County
    End Get
  End Property

  Public ReadOnly Property Booker_County_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_County", result) Then result = XperiosLanguage.GetLanguageString("County", "County")

      Return result
    End Get
  End Property
  Public ReadOnly Property Booker_County_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return Booker_County <> ""

            Case Else
              Return True

          End Select

      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets Booker_PostCode
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property Booker_PostCode As String
    Get
      If Bootstrapper.IsDesignMode Then _
        Return "(PostCode Value)"
      Dim lk As LKBookerViewModel = Booker_BookerLK
      If lk Is Nothing Then
        Return Nothing

      End If

      Return lk.PostCode
    End Get
  End Property

  Public ReadOnly Property Booker_PostCode_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_PostCode", result) Then result = XperiosLanguage.GetLanguageString("PostCode", "Post Code")

      Return result
    End Get
  End Property
  Public ReadOnly Property Booker_PostCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return Booker_PostCode <> ""

            Case Else
              Return True

          End Select

      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets Booker_Email
  ''' </summary>
  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property Booker_Email As String
    Get
      If Bootstrapper.IsDesignMode Then _
        Return "(Email Value)"
      Dim lk As LKBookerViewModel = Booker_BookerLK
      If lk Is Nothing Then
        Return Nothing

      End If

      Return lk.Email
    End Get
  End Property

  Public ReadOnly Property Booker_Email_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_Email", result) Then result = XperiosLanguage.GetLanguageString("Email", "Email")

      Return result
    End Get
  End Property
  Public ReadOnly Property Booker_Email_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Booker_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.Smart
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return Booker_Email <> ""

            Case Else
              Return True

          End Select

      End Select

      Return False
    End Get
  End Property

  ''' <summary>
  ''' gets Booker_Mobile1
  ''' </summary>
  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property Booker_Mobile1 As String
    Get
      If Bootstrapper.IsDesignMode Then _
        Return "(Mobile1 Value)"
      Dim lk As LKBookerViewModel = Booker_BookerLK
      If lk Is Nothing Then
        Return Nothing

      End If

      Return lk.Mobile1
    End Get
  End Property

  Public ReadOnly Property Booker_Mobile1_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("Booker_Mobile1", result) Then result = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")

      Return result
    End Get
  End Property

  'File End
End Class
