Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel
  Inherits ContactLedgerViewModel

  ''' <summary>
  ''' Each field in this partial class follows one pattern: a value read from the debtor or discount
  ''' code lookup, a label, and a visibility flag. FalseAlways and TrueAlways from the user settings
  ''' override everything. Custom falls back to the rules below. Any other setting hides the field.
  ''' </summary>
  Public ReadOnly Property Debtor_Town_Visible As Boolean
    Get
      ' Under Custom, Normal view mode hides an empty value and every other view mode shows it. In
      ' VB, comparing a string with "" is also true for Nothing, so a missing debtor and a blank
      ' town are both hidden.
      Select Case Me.UserCodeCheckVisibility("Debtor_Town")
        Case CheckVisibilityEnum.FalseAlways
          Return False
        Case CheckVisibilityEnum.TrueAlways
          Return True
        Case CheckVisibilityEnum.Custom
          Select Case Me.ViewMode
            Case ViewModeEnum.Normal
              If Me.Debtor_Town = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property

  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property Debtor_County As String
    Get
      ' Design mode returns placeholder text so the designer shows something without a loaded
      ' debtor. At run time the value is Nothing when Debtor_DebtorLK is Nothing.
      If Bootstrapper.IsDesignMode Then Return "(County Value)"
      Return Me.Debtor_DebtorLK?.County
    End Get
  End Property
  Public ReadOnly Property Debtor_County_Label As String
    Get
      Dim s As String = ""
      ' A user-defined label wins. Only when UserGetLabelDsc returns False is the language string
      ' for the key "County" used.
      If Me.UserGetLabelDsc("Debtor_County", s) = False Then
        s = XperiosLanguage.GetLanguageString("County", "County")
      End If
      Return s

    End Get
  End Property
  Public ReadOnly Property Debtor_County_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_County")
        Case CheckVisibilityEnum.FalseAlways
          Return False
        Case CheckVisibilityEnum.TrueAlways
          Return True
        Case CheckVisibilityEnum.Custom
          Select Case Me.ViewMode
            Case ViewModeEnum.Normal
              If Me.Debtor_County = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property

  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property Debtor_PostCode As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
      Return Me.Debtor_DebtorLK?.PostCode
    End Get
  End Property
  Public ReadOnly Property Debtor_PostCode_Label As String
    Get
      Dim s As String = ""
      If Me.UserGetLabelDsc("Debtor_PostCode", s) = False Then
        s = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
      End If
      Return s

    End Get
  End Property
  Public ReadOnly Property Debtor_PostCode_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_PostCode")
        Case CheckVisibilityEnum.FalseAlways
          Return False
        Case CheckVisibilityEnum.TrueAlways
          Return True
        Case CheckVisibilityEnum.Custom
          Select Case Me.ViewMode
            Case ViewModeEnum.Normal
              If Me.Debtor_PostCode = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property

  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property Debtor_Email As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Email Value)"
      Return Me.Debtor_DebtorLK?.Email
    End Get
  End Property
  Public ReadOnly Property Debtor_Email_Label As String
    Get
      Dim s As String = ""
      If Me.UserGetLabelDsc("Debtor_Email", s) = False Then
        s = XperiosLanguage.GetLanguageString("Email", "Email")
      End If
      Return s

    End Get
  End Property
  Public ReadOnly Property Debtor_Email_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_Email")
        Case CheckVisibilityEnum.FalseAlways
          Return False
        Case CheckVisibilityEnum.TrueAlways
          Return True
        Case CheckVisibilityEnum.Custom
          Select Case Me.ViewMode
            Case ViewModeEnum.Normal
              If Me.Debtor_Email = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property

  <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
  Public ReadOnly Property Debtor_FinanceEmail As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(FinanceEmail Value)"
      Return Me.Debtor_DebtorLK?.FinanceEmail
    End Get
  End Property
  Public ReadOnly Property Debtor_FinanceEmail_Label As String
    Get
      Dim s As String = ""
      If Me.UserGetLabelDsc("Debtor_FinanceEmail", s) = False Then
        s = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
      End If
      Return s

    End Get
  End Property
  Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_FinanceEmail")
        Case CheckVisibilityEnum.FalseAlways
          Return False
        Case CheckVisibilityEnum.TrueAlways
          Return True
        Case CheckVisibilityEnum.Custom
          Select Case Me.ViewMode
            Case ViewModeEnum.Normal
              If Me.Debtor_FinanceEmail = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property

  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property Debtor_Mobile1 As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
      Return Me.Debtor_DebtorLK?.Mobile1
    End Get
  End Property
  Public ReadOnly Property Debtor_Mobile1_Label As String
    Get
      Dim s As String = ""
      If Me.UserGetLabelDsc("Debtor_Mobile1", s) = False Then
        s = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
      End If
      Return s

    End Get
  End Property
  Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_Mobile1")
        Case CheckVisibilityEnum.FalseAlways
          Return False
        Case CheckVisibilityEnum.TrueAlways
          Return True
        Case CheckVisibilityEnum.Custom
          Select Case Me.ViewMode
            Case ViewModeEnum.Normal
              If Me.Debtor_Mobile1 = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property

  <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
  Public ReadOnly Property Debtor_LandLine1 As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
      Return Me.Debtor_DebtorLK?.LandLine1
    End Get
  End Property
  Public ReadOnly Property Debtor_LandLine1_Label As String
    Get
      Dim s As String = ""
      If Me.UserGetLabelDsc("Debtor_LandLine1", s) = False Then
        s = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
      End If
      Return s

    End Get
  End Property
  Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_LandLine1")
        Case CheckVisibilityEnum.FalseAlways
          Return False
        Case CheckVisibilityEnum.TrueAlways
          Return True
        Case CheckVisibilityEnum.Custom
          Select Case Me.ViewMode
            Case ViewModeEnum.Normal
              If Me.Debtor_LandLine1 = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property

  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property Debtor_ZendevioContactID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return Me.Debtor_DebtorLK?.ZendevioContactID
    End Get
  End Property
  Public ReadOnly Property Debtor_ZendevioContactID_Label As String
    Get
      Dim s As String = ""
      If Me.UserGetLabelDsc("Debtor_ZendevioContactID", s) = False Then
        s = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
      End If
      Return s

    End Get
  End Property
  Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_ZendevioContactID")
        Case CheckVisibilityEnum.FalseAlways
          Return False
        Case CheckVisibilityEnum.TrueAlways
          Return True
        Case CheckVisibilityEnum.Custom
          Select Case Me.ViewMode
            Case ViewModeEnum.Normal
              ' This is a nullable Guid, so only Nothing hides it in Normal mode. A present Guid
              ' of any value stays visible.
              If Me.Debtor_ZendevioContactID Is Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property

  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return Me.Debtor_DebtorLK?.BlockAllCommunication
    End Get
  End Property
  Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
    Get
      Dim s As String = ""
      If Me.UserGetLabelDsc("Debtor_BlockAllCommunication", s) = False Then
        s = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
      End If
      Return s

    End Get
  End Property
  Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_BlockAllCommunication")
        Case CheckVisibilityEnum.FalseAlways
          Return False
        Case CheckVisibilityEnum.TrueAlways
          Return True
        Case CheckVisibilityEnum.Custom
          Select Case Me.ViewMode
            Case ViewModeEnum.Normal
              ' Both view modes return True, so under Custom this Boolean is always shown. It
              ' never has an empty state to hide on.
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property

  <VSEditor("tblDebtor", "Archive")>
  Public ReadOnly Property Debtor_Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then Return False
      Return Me.Debtor_DebtorLK?.Archive
    End Get
  End Property
  Public ReadOnly Property Debtor_Archive_Label As String
    Get
      Dim s As String = ""
      If Me.UserGetLabelDsc("Debtor_Archive", s) = False Then
        s = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return s

    End Get
  End Property
  Public ReadOnly Property Debtor_Archive_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("Debtor_Archive")
        Case CheckVisibilityEnum.FalseAlways
          Return False
        Case CheckVisibilityEnum.TrueAlways
          Return True
        Case CheckVisibilityEnum.Custom
          Select Case Me.ViewMode
            Case ViewModeEnum.Normal
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property

#Region "LK Properties"
#Region "DiscountCodeLK"
  ''' <summary>
  ''' Resolves the lookup entry for DiscountCodeID. Returns Nothing when DiscountCodeID is Nothing,
  ''' or when the list the entry would come from is Nothing. The parent collection's list is used
  ''' when there is a parent collection, otherwise this model's own DiscountCodeLK.
  ''' </summary>
  Public Property DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel
    Get
      If Me.DiscountCodeID Is Nothing Then Return Nothing
      ' The owner check uses GetType Is, so it matches only an exact DiscountCodeViewModel, not a
      ' subclass. When it matches, the owner's own lookup model is returned directly, without the
      ' cache and without comparing IDs.
      If Me.ParentCollection IsNot Nothing AndAlso
                Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
                Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(DiscountCodeViewModel) Then
        Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, DiscountCodeViewModel).LKDiscountCodeViewModel
      ElseIf Me.ParentCollection IsNot Nothing AndAlso
                   Me.ParentCollection.DiscountCodeLK Is Nothing Then
        Return Nothing
      ElseIf Me.ParentCollection Is Nothing AndAlso
             Me.DiscountCodeLK Is Nothing Then
        Return Nothing
      Else
        ' The cached entry is only replaced when it exists and its ID no longer equals
        ' DiscountCodeID. When no list item matches, the previous cached entry is returned
        ' unchanged.
        If Me.m_DiscountCodeID_DiscountCodeLK IsNot Nothing Then
          ' DiscountCodeID was checked for Nothing above, so this comparison always gives True or
          ' False here rather than Nothing.
          If Me.m_DiscountCodeID_DiscountCodeLK.ID <> Me.DiscountCodeID Then
            If Me.ParentCollection IsNot Nothing Then
              ' Exit For stops at the first item with a matching ID, so duplicate IDs in the list
              ' resolve to the earliest one.
              For Each itm In Me.ParentCollection.DiscountCodeLK
                If itm.ID = Me.DiscountCodeID Then
                  Me.m_DiscountCodeID_DiscountCodeLK = itm
                  Exit For
                End If
              Next
            Else
              For Each itm In Me.DiscountCodeLK
                If itm.ID = Me.DiscountCodeID Then
                  Me.m_DiscountCodeID_DiscountCodeLK = itm
                  Exit For
                End If
              Next
            End If
          End If
        End If
        Return Me.m_DiscountCodeID_DiscountCodeLK
      End If
    End Get
    Set(value As LKDiscountCodeViewModel)
      ' The cache is set even when value is Nothing. A Nothing value leaves DiscountCodeID and the
      ' modified flags untouched.
      Me.m_DiscountCodeID_DiscountCodeLK = value
      If Me.m_DiscountCodeID_DiscountCodeLK IsNot Nothing Then
        ' The Is Nothing test is needed because comparing a Nothing DiscountCodeID with <> gives
        ' Nothing, which If treats as False. Without it, the first assignment would never set the
        ' ID or mark the record as changed. Picking the entry that is already current changes
        ' nothing.
        If Me.DiscountCodeID <> Me.m_DiscountCodeID_DiscountCodeLK.ID Or Me.DiscountCodeID Is Nothing Then
          Me.DiscountCodeID = Me.m_DiscountCodeID_DiscountCodeLK.ID
          ' When this model is attached, the change is flagged on ParentCollection instead of on
          ' this model, so the collection is what reports the edit.
          If Me.Attached = True Then
            Me.ParentCollection.Modified = True
          Else
            Me.Modified = True
          End If
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Returns Nothing when no discount code resolves.
  ''' </summary>
  Public ReadOnly Property DiscountCodeID_DisplayName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
      Return Me.DiscountCodeID_DiscountCodeLK?.DisplayName
    End Get
  End Property

#Region "DiscountCode"
  <VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)>
  Public ReadOnly Property DiscountCodeID_DiscountCode As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(DiscountCode Value)"
      Return Me.DiscountCodeID_DiscountCodeLK?.DiscountCode
    End Get
  End Property
  Public ReadOnly Property DiscountCodeID_DiscountCode_Label As String
    Get
      Dim s As String = ""
      If Me.UserGetLabelDsc("DiscountCodeID_DiscountCode", s) = False Then
        s = XperiosLanguage.GetLanguageString("DiscountCode", "Discount Code")
      End If
      Return s

    End Get
  End Property
  Public ReadOnly Property DiscountCodeID_DiscountCode_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCode")
        Case CheckVisibilityEnum.FalseAlways
          Return False
        Case CheckVisibilityEnum.TrueAlways
          Return True
        Case CheckVisibilityEnum.Custom
          Select Case Me.ViewMode
            Case ViewModeEnum.Normal
              If Me.DiscountCodeID_DiscountCode = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property
#End Region

  <VSEditor("tblDiscountCode", "DiscountCodeDsc", MaxLength:=255)>
  Public ReadOnly Property DiscountCodeID_DiscountCodeDsc As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(DiscountCodeDsc Value)"
      Return Me.DiscountCodeID_DiscountCodeLK?.DiscountCodeDsc
    End Get
  End Property
  Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Label As String
    Get
      Dim s As String = ""
      If Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeDsc", s) = False Then
        ' Uses the key "DiscountCodeDsc", separate from the DiscountCode label, so the two can be
        ' translated independently.
        s = XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")
      End If
      Return s

    End Get
  End Property
  Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeDsc")
        Case CheckVisibilityEnum.FalseAlways
          Return False
        Case CheckVisibilityEnum.TrueAlways
          Return True
        Case CheckVisibilityEnum.Custom
          Select Case Me.ViewMode
            Case ViewModeEnum.Normal
              If Me.DiscountCodeID_DiscountCodeDsc = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property

#Region "DiscountCodeType"

  <VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)>
  Public ReadOnly Property DiscountCodeID_DiscountCodeType As String
    Get
      If Bootstrapper.IsDesignMode Then Return "P"
      Return Me.DiscountCodeID_DiscountCodeLK?.DiscountCodeType
    End Get
  End Property
  ''' <summary>
  ''' A user-supplied formatted value wins. Otherwise "P" shows as "Percentage" and "V" as "Value".
  ''' Any other code, including Nothing, gives "". For example, "P" gives "Percentage" and "X" gives
  ''' "".
  ''' </summary>
  Public ReadOnly Property DiscountCodeID_DiscountCodeType_Formatted As String
    Get
      Dim s As String = ""
      If Me.UserGetFormattedValue("DiscountCodeID_DiscountCodeType", s) = False Then
        ' Select Case compares strings like =, so a Nothing type falls to Case Else.
        Select Case Me.DiscountCodeID_DiscountCodeType
          Case "P"
            Return "Percentage"
          Case "V"
            Return "Value"
          Case Else
            Return ""
        End Select
      End If
      Return s
    End Get
  End Property
  Public ReadOnly Property DiscountCodeID_DiscountCodeType_Label As String
    Get
      Dim s As String = ""
      If Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeType", s) = False Then
        s = XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")
      End If
      Return s

    End Get
  End Property
  Public ReadOnly Property DiscountCodeID_DiscountCodeType_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType")
        Case CheckVisibilityEnum.FalseAlways
          Return False
        Case CheckVisibilityEnum.TrueAlways
          Return True
        Case CheckVisibilityEnum.Custom
          Select Case Me.ViewMode
            Case ViewModeEnum.Normal
              If Me.DiscountCodeID_DiscountCodeType = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property
  ''' <summary>
  ''' The Percentage and Value options ignore the view mode and the current type. Under Custom they
  ''' are always shown.
  ''' </summary>
  Public ReadOnly Property DiscountCodeID_DiscountCodeType_Percentage_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Percentage")
        Case CheckVisibilityEnum.FalseAlways
          Return False
        Case CheckVisibilityEnum.TrueAlways
          Return True
        Case CheckVisibilityEnum.Custom
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property
  Public ReadOnly Property DiscountCodeID_DiscountCodeType_Value_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeType_Value")
        Case CheckVisibilityEnum.FalseAlways
          Return False
        Case CheckVisibilityEnum.TrueAlways
          Return True
        Case CheckVisibilityEnum.Custom
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property
#End Region

#Region "DiscountCodeValue"
  <VSEditor("tblDiscountCode", "DiscountCodeValue")>
  Public ReadOnly Property DiscountCodeID_DiscountCodeValue As Single
    Get
      ' Design mode returns 1 so the value and its formatted text are not empty in the designer.
      If Bootstrapper.IsDesignMode Then Return 1
      Return Me.DiscountCodeID_DiscountCodeLK?.DiscountCodeValue
    End Get
  End Property
  Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Formatted As String
    Get
      Dim s As String = ""
      If Me.UserGetFormattedValue("DiscountCodeID_DiscountCodeValue", s) = False Then
        ' String.Format uses the current culture, so 12.5 shows as "12.5" or "12,5" depending on
        ' the user's settings.
        s = String.Format("{0}", DiscountCodeID_DiscountCodeValue)
      End If
      Return s

    End Get
  End Property
  Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Label As String
    Get
      Dim s As String = ""
      If Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeValue", s) = False Then
        s = XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
      End If
      Return s

    End Get
  End Property
  Public ReadOnly Property DiscountCodeID_DiscountCodeValue_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeValue")
        Case CheckVisibilityEnum.FalseAlways
          Return False
        Case CheckVisibilityEnum.TrueAlways
          Return True
        Case CheckVisibilityEnum.Custom
          Select Case Me.ViewMode
            Case ViewModeEnum.Normal
              ' For a Single, Nothing means 0, so a discount value of exactly 0 is hidden in
              ' Normal view mode just like a missing code. A value of 0.5 is shown.
              If Me.DiscountCodeID_DiscountCodeValue = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select

    End Get
  End Property
#End Region

#Region "NoOfUses"
  <VSEditor("tblDiscountCode", "NoOfUses")>
  Public ReadOnly Property DiscountCodeID_NoOfUses As Integer
    Get
      ' Design mode returns 1 as a placeholder.
      If Bootstrapper.IsDesignMode Then Return 1
      Return Me.DiscountCodeID_DiscountCodeLK?.NoOfUses
    End Get
  End Property
  Public ReadOnly Property DiscountCodeID_NoOfUses_Label As String
    Get
      Dim s As String = ""
      If Me.UserGetLabelDsc("DiscountCodeID_NoOfUses", s) = False Then
        s = XperiosLanguage.GetLanguageString("NoOfUses", "No Of Uses")
      End If
      Return s

    End Get
  End Property
#End Region
#End Region


#End Region


End Class
