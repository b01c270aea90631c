Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.Models
Partial Public Class DLInvoiceViewModel
  Inherits ContactLedgerViewModel


  ''' <summary>
  ''' Each CreatedBy_ value reads through CreatedBy_UserLK, the lookup of the user who created the
  ''' invoice. The VSEditor attribute gives the source table and column and, for text, the maximum
  ''' length in characters.
  ''' </summary>
  <VSEditor("tblUser", "Theme", MaxLength:=50)>
  Public ReadOnly Property CreatedBy_Theme As String
    Get
      ' In design mode a fixed placeholder is returned, so the designer shows text without loading
      ' any user.
      If Bootstrapper.IsDesignMode Then Return "(Theme Value)"
      Dim _CreatedBy_UserLK = Me.CreatedBy_UserLK
      ' With no creator loaded the value is Nothing rather than an error, so every CreatedBy_
      ' getter tolerates an unset lookup.
      If _CreatedBy_UserLK Is Nothing Then Return Nothing
      Return _CreatedBy_UserLK.Theme
    End Get
  End Property

  ''' <summary>
  ''' A label set in the user's settings wins. Otherwise the language string for the key is used,
  ''' with the second argument as its fallback text.
  ''' </summary>
  Public ReadOnly Property CreatedBy_Theme_Label As String
    Get
      ' Starts empty so the ByRef call can fill it; when the call returns False the value is
      ' replaced by the language string.
      Dim RVal As String = ""
      If Not UserGetLabelDsc("CreatedBy_Theme", RVal) Then RVal = XperiosLanguage.GetLanguageString("Theme", "Theme")
      Return RVal
    End Get
  End Property

  ''' <summary>
  ''' A user setting of CVE_TRUE or CVE_FALSE overrides everything. Under CVE_DEFAULT the field
  ''' shows in every view mode except NewViewMode, where it shows only if it has a value.
  ''' </summary>
  Public ReadOnly Property CreatedBy_Theme_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CreatedBy_Theme")
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_FALSE : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_TRUE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_DEFAULT
          Select Case Me.ViewMode
            ' Visual Basic string equality treats Nothing as equal to "", so a missing creator
            ' also hides the field here.
            Case TortenixCoreEnums.ViewModeEnum.NewViewMode : If CreatedBy_Theme = "" Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      ' Reached only if the visibility check returns a value outside the three handled cases, in
      ' which case the field is hidden.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' The remaining fields follow the same three-part pattern as Theme: value, label and visibility.
  ''' Only the key names, fallback labels and maximum lengths differ.
  ''' </summary>
  <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
  Public ReadOnly Property CreatedBy_WorkEmail As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
      Dim _CreatedBy_UserLK = Me.CreatedBy_UserLK
      If _CreatedBy_UserLK Is Nothing Then Return Nothing
      Return _CreatedBy_UserLK.WorkEmail
    End Get
  End Property

  Public ReadOnly Property CreatedBy_WorkEmail_Label As String
    Get
      Dim RVal As String = ""
      If Not UserGetLabelDsc("CreatedBy_WorkEmail", RVal) Then RVal = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
      Return RVal
    End Get
  End Property

  Public ReadOnly Property CreatedBy_WorkEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CreatedBy_WorkEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_FALSE : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_TRUE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_DEFAULT
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.NewViewMode : If CreatedBy_WorkEmail = "" Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property CreatedBy_Email As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Email Value)"
      Dim _CreatedBy_UserLK = Me.CreatedBy_UserLK
      If _CreatedBy_UserLK Is Nothing Then Return Nothing
      Return _CreatedBy_UserLK.Email
    End Get
  End Property

  Public ReadOnly Property CreatedBy_Email_Label As String
    Get
      Dim RVal As String = ""
      If Not UserGetLabelDsc("CreatedBy_Email", RVal) Then RVal = XperiosLanguage.GetLanguageString("Email", "Email")
      Return RVal
    End Get
  End Property

  Public ReadOnly Property CreatedBy_Email_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CreatedBy_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_FALSE : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_TRUE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_DEFAULT
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.NewViewMode : If CreatedBy_Email = "" Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public ReadOnly Property CreatedBy_Title As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Title Value)"
      Dim _CreatedBy_UserLK = Me.CreatedBy_UserLK
      If _CreatedBy_UserLK Is Nothing Then Return Nothing
      Return _CreatedBy_UserLK.Title
    End Get
  End Property

  Public ReadOnly Property CreatedBy_Title_Label As String
    Get
      Dim RVal As String = ""
      If Not UserGetLabelDsc("CreatedBy_Title", RVal) Then RVal = XperiosLanguage.GetLanguageString("Title", "Title")
      Return RVal
    End Get
  End Property

  Public ReadOnly Property CreatedBy_Title_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CreatedBy_Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_FALSE : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_TRUE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_DEFAULT
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.NewViewMode : If CreatedBy_Title = "" Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property CreatedBy_FirstName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
      Dim _CreatedBy_UserLK = Me.CreatedBy_UserLK
      If _CreatedBy_UserLK Is Nothing Then Return Nothing
      Return _CreatedBy_UserLK.FirstName
    End Get
  End Property

  Public ReadOnly Property CreatedBy_FirstName_Label As String
    Get
      Dim RVal As String = ""
      If Not UserGetLabelDsc("CreatedBy_FirstName", RVal) Then RVal = XperiosLanguage.GetLanguageString("FirstName", "First Name")
      Return RVal
    End Get
  End Property

  Public ReadOnly Property CreatedBy_FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CreatedBy_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_FALSE : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_TRUE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_DEFAULT
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.NewViewMode : If CreatedBy_FirstName = "" Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property CreatedBy_LastName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
      Dim _CreatedBy_UserLK = Me.CreatedBy_UserLK
      If _CreatedBy_UserLK Is Nothing Then Return Nothing
      Return _CreatedBy_UserLK.LastName
    End Get
  End Property

  Public ReadOnly Property CreatedBy_LastName_Label As String
    Get
      Dim RVal As String = ""
      If Not UserGetLabelDsc("CreatedBy_LastName", RVal) Then RVal = XperiosLanguage.GetLanguageString("LastName", "Last Name")
      Return RVal
    End Get
  End Property

  Public ReadOnly Property CreatedBy_LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CreatedBy_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_FALSE : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_TRUE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_DEFAULT
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.NewViewMode : If CreatedBy_LastName = "" Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property CreatedBy_Mobile1 As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
      Dim _CreatedBy_UserLK = Me.CreatedBy_UserLK
      If _CreatedBy_UserLK Is Nothing Then Return Nothing
      Return _CreatedBy_UserLK.Mobile1
    End Get
  End Property

  Public ReadOnly Property CreatedBy_Mobile1_Label As String
    Get
      Dim RVal As String = ""
      If Not UserGetLabelDsc("CreatedBy_Mobile1", RVal) Then RVal = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
      Return RVal
    End Get
  End Property

  Public ReadOnly Property CreatedBy_Mobile1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CreatedBy_Mobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_FALSE : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_TRUE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_DEFAULT
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.NewViewMode : If CreatedBy_Mobile1 = "" Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property CreatedBy_ZendevioContactID As System.Nullable(Of System.Guid)
    Get
      ' In design mode a fixed Guid is returned rather than Nothing, so the designer always has a
      ' value to bind.
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim _CreatedBy_UserLK = Me.CreatedBy_UserLK
      If _CreatedBy_UserLK Is Nothing Then Return Nothing
      Return _CreatedBy_UserLK.ZendevioContactID
    End Get
  End Property

  Public ReadOnly Property CreatedBy_ZendevioContactID_Label As String
    Get
      Dim RVal As String = ""
      If Not UserGetLabelDsc("CreatedBy_ZendevioContactID", RVal) Then RVal = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
      Return RVal
    End Get
  End Property

  Public ReadOnly Property CreatedBy_ZendevioContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CreatedBy_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_FALSE : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_TRUE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_DEFAULT
          Select Case Me.ViewMode
            ' A nullable Guid has no empty-string form, so emptiness in new mode is tested with Is
            ' Nothing.
            Case TortenixCoreEnums.ViewModeEnum.NewViewMode : If CreatedBy_ZendevioContactID Is Nothing Then Return False Else Return True
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property CreatedBy_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim _CreatedBy_UserLK = Me.CreatedBy_UserLK
      ' Nothing converts to False for a Boolean, so a missing creator reads as not blocked.
      If _CreatedBy_UserLK Is Nothing Then Return Nothing
      Return _CreatedBy_UserLK.BlockAllCommunication
    End Get
  End Property

  Public ReadOnly Property CreatedBy_BlockAllCommunication_Label As String
    Get
      Dim RVal As String = ""
      If Not UserGetLabelDsc("CreatedBy_BlockAllCommunication", RVal) Then RVal = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
      Return RVal
    End Get
  End Property

  Public ReadOnly Property CreatedBy_BlockAllCommunication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CreatedBy_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_FALSE : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_TRUE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_DEFAULT
          ' Boolean fields have no empty state, so under CVE_DEFAULT they show in every view mode,
          ' including new.
          Select Case Me.ViewMode
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property

  <VSEditor("tblUser", "Archive")>
  Public ReadOnly Property CreatedBy_Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Dim _CreatedBy_UserLK = Me.CreatedBy_UserLK
      ' As with BlockAllCommunication, a missing creator reads as False.
      If _CreatedBy_UserLK Is Nothing Then Return Nothing
      Return _CreatedBy_UserLK.Archive
    End Get
  End Property

  Public ReadOnly Property CreatedBy_Archive_Label As String
    Get
      Dim RVal As String = ""
      If Not UserGetLabelDsc("CreatedBy_Archive", RVal) Then RVal = XperiosLanguage.GetLanguageString("Archive", "Archive")
      Return RVal
    End Get
  End Property

  Public ReadOnly Property CreatedBy_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CreatedBy_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_FALSE : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_TRUE : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.CVE_DEFAULT
          Select Case Me.ViewMode
            Case Else : Return True
          End Select
      End Select
      Return False
    End Get
  End Property


End Class
