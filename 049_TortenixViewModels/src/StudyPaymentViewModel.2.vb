' Exposes the columns of one payment record, held in ItemModel, as bindable view-model properties.
' Each column gets a value property plus Label, Visible and ToolTip companions, and two columns
' also get an IsChecked toggle. Value getters return placeholders in design mode and otherwise
' read through to ItemModel. Setters write back through ChangePropertyValue, raise change
' notifications, then flag the item, its parent collection (when attached) and this view model as
' modified before reporting the old value to PropertyModified. The setters read ItemModel without
' a Nothing test, so ItemModel must be assigned before any value is set.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class StudyPaymentViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Properties"

  ''' <summary>
  ''' Turns the UserCodeCheckVisibility result into a Boolean. Hidden gives False and Visible gives
  ''' True. All_At_Once shows the field in any non-View mode so it can be edited, but in View mode
  ''' shows it only when it holds text. Any other result hides the field.
  ''' </summary>
  Public ReadOnly Property CardFirstName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardFirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.All_At_Once
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' VB string = treats Nothing and "" as equal. So in View mode under All_At_Once, a
            ' record with no first name (Nothing) hides the field just as an empty string does.
            If CardFirstName = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' A tooltip from UserDefinedToolTip takes priority. When none is returned, a generic prompt
  ''' built from the column name is used.
  ''' </summary>
  Public ReadOnly Property CardFirstName_ToolTip() As String
    Get
      Dim sToolTip As String
      sToolTip = UserDefinedToolTip("CardFirstName")
      ' Because Nothing = "" is True in VB, a Nothing result from UserDefinedToolTip also falls
      ' back to the generic prompt.
      If sToolTip = "" Then sToolTip = "Enter CardFirstName"
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' The attribute binds this property to the CardLastName column of tblStudyPayment with a
  ''' 30-character limit; the setter below does not check length itself.
  ''' </summary>
  <VSEditor("tblStudyPayment", "CardLastName", MaxLength:=30)>
  Public Property CardLastName() As String
    Get
      ' In design mode no record is loaded, so fixed placeholder text is returned for the designer
      ' to display.
      If Bootstrapper.isDesignMode Then
        Return "(CardLastName Value)"
      Else
        ' Without an item model the getter returns Nothing, which bindings show as empty and the
        ' Visible test treats as "".
        If ItemModel IsNot Nothing Then
          Return ItemModel.CardLastName
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored entirely: no value change, no modified flags and no
      ' PropertyModified call. To clear the field, assign "" rather than Nothing.
      If value IsNot Nothing Then
        ' The prior value is captured before ChangePropertyValue runs so that PropertyModified
        ' receives what the column held before this assignment.
        Dim sOldValue As String
        sOldValue = ItemModel.CardLastName
        ' PropertyChanged for the column is raised only when ChangePropertyValue returns True.
        If ChangePropertyValue(ItemModel.CardLastName, value, "CardLastName") Then
          RaisePropertyChanged("CardLastName")
        End If
        ' These steps run whatever ChangePropertyValue returned. Assigning the same non-Nothing
        ' text again still marks the item, collection and view model modified and still calls
        ' PropertyModified.
        ItemModel.MarkAsModified()
        ' The parent collection's Modified flag is touched only while this item is Attached, so a
        ' detached item dirties only itself.
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' The column name, the captured old value and True are passed on for whatever change
        ' tracking PropertyModified performs.
        PropertyModified(Of String)("CardLastName", sOldValue, True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' UserGetLabelDsc fills sDesc and returns True when a custom label exists. Otherwise the text
  ''' comes from EnsembleViewModel.GetTextString by key, with the spaced column name as the default.
  ''' </summary>
  Public ReadOnly Property CardLastName_Label() As String
    Get
      Dim sDesc As String = ""
      If Not UserGetLabelDsc("CardLastName", sDesc) Then sDesc = EnsembleViewModel.GetTextString("CardLastName", "Card Last Name")
      Return sDesc
    End Get
  End Property

  ''' <summary>
  ''' Same visibility rules as CardFirstName_Visible, here tested against CardLastName, so an empty
  ''' last name hides the field in View mode under All_At_Once.
  ''' </summary>
  Public ReadOnly Property CardLastName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardLastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.All_At_Once
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If CardLastName = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Custom tooltip first, otherwise the generic column prompt.
  ''' </summary>
  Public ReadOnly Property CardLastName_ToolTip() As String
    Get
      Dim sToolTip As String
      sToolTip = UserDefinedToolTip("CardLastName")
      If sToolTip = "" Then sToolTip = "Enter CardLastName"
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' Same pass-through pattern as CardLastName, with a 50-character column limit.
  ''' </summary>
  <VSEditor("tblStudyPayment", "Provider", MaxLength:=50)>
  Public Property Provider() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Provider Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.Provider
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' Nothing is ignored here too; only non-Nothing text reaches ItemModel.Provider.
      If value IsNot Nothing Then
        Dim sOldValue As String
        sOldValue = ItemModel.Provider
        If ChangePropertyValue(ItemModel.Provider, value, "Provider") Then
          RaisePropertyChanged("Provider")
        End If
        ItemModel.MarkAsModified()
        ' A collection-level Modified flag lets the containing list detect an unsaved change
        ' without inspecting each item.
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("Provider", sOldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Provider_Label() As String
    Get
      Dim sDesc As String = ""
      If Not UserGetLabelDsc("Provider", sDesc) Then sDesc = EnsembleViewModel.GetTextString("Provider", "Provider")
      Return sDesc
    End Get
  End Property

  ''' <summary>
  ''' In View mode under All_At_Once an empty Provider hides the field; edit modes always show it.
  ''' </summary>
  Public ReadOnly Property Provider_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Provider")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.All_At_Once
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Provider = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Provider_ToolTip() As String
    Get
      Dim sToolTip As String
      sToolTip = UserDefinedToolTip("Provider")
      If sToolTip = "" Then sToolTip = "Enter Provider"
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' Same pass-through pattern with a 50-character limit on the SecurityKey column.
  ''' </summary>
  <VSEditor("tblStudyPayment", "SecurityKey", MaxLength:=50)>
  Public Property SecurityKey() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(SecurityKey Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.SecurityKey
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' As with the other string columns, a Nothing assignment leaves both the value and every
      ' modified flag untouched.
      If value IsNot Nothing Then
        Dim sOldValue As String
        sOldValue = ItemModel.SecurityKey
        If ChangePropertyValue(ItemModel.SecurityKey, value, "SecurityKey") Then
          RaisePropertyChanged("SecurityKey")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("SecurityKey", sOldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property SecurityKey_Label() As String
    Get
      Dim sDesc As String = ""
      If Not UserGetLabelDsc("SecurityKey", sDesc) Then sDesc = EnsembleViewModel.GetTextString("SecurityKey", "Security Key")
      Return sDesc
    End Get
  End Property

  ''' <summary>
  ''' All_At_Once in View mode hides this field when SecurityKey is Nothing or "".
  ''' </summary>
  Public ReadOnly Property SecurityKey_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SecurityKey")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.All_At_Once
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If SecurityKey = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property SecurityKey_ToolTip() As String
    Get
      Dim sToolTip As String
      sToolTip = UserDefinedToolTip("SecurityKey")
      If sToolTip = "" Then sToolTip = "Enter SecurityKey"
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' Same pass-through pattern with a 50-character limit on the AuthorisationCode column.
  ''' </summary>
  <VSEditor("tblStudyPayment", "AuthorisationCode", MaxLength:=50)>
  Public Property AuthorisationCode() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AuthorisationCode Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.AuthorisationCode
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim sOldValue As String
        sOldValue = ItemModel.AuthorisationCode
        ' ChangePropertyValue receives the column name as well, so it can identify which field it
        ' is changing.
        If ChangePropertyValue(ItemModel.AuthorisationCode, value, "AuthorisationCode") Then
          RaisePropertyChanged("AuthorisationCode")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("AuthorisationCode", sOldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property AuthorisationCode_Label() As String
    Get
      Dim sDesc As String = ""
      If Not UserGetLabelDsc("AuthorisationCode", sDesc) Then sDesc = EnsembleViewModel.GetTextString("AuthorisationCode", "Authorisation Code")
      Return sDesc
    End Get
  End Property

  ''' <summary>
  ''' Visibility follows the shared rules; only the All_At_Once View-mode case depends on
  ''' AuthorisationCode being non-empty.
  ''' </summary>
  Public ReadOnly Property AuthorisationCode_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("AuthorisationCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.All_At_Once
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If AuthorisationCode = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property AuthorisationCode_ToolTip() As String
    Get
      Dim sToolTip As String
      sToolTip = UserDefinedToolTip("AuthorisationCode")
      If sToolTip = "" Then sToolTip = "Enter AuthorisationCode"
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' The column limit here is 4 characters, matching the four digits the name implies. The setter
  ''' does not enforce it.
  ''' </summary>
  <VSEditor("tblStudyPayment", "Last4Digits", MaxLength:=4)>
  Public Property Last4Digits() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Last4Digits Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.Last4Digits
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' Nothing is skipped; any other string, including one longer than 4 characters, goes to
      ' ChangePropertyValue unchanged.
      If value IsNot Nothing Then
        Dim sOldValue As String
        sOldValue = ItemModel.Last4Digits
        If ChangePropertyValue(ItemModel.Last4Digits, value, "Last4Digits") Then
          RaisePropertyChanged("Last4Digits")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("Last4Digits", sOldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Last4Digits_Label() As String
    Get
      Dim sDesc As String = ""
      ' The default label text comes from GetTextString's fallback argument when no custom label
      ' is found.
      If Not UserGetLabelDsc("Last4Digits", sDesc) Then sDesc = EnsembleViewModel.GetTextString("Last4Digits", "Last 4Digits")
      Return sDesc
    End Get
  End Property

  ''' <summary>
  ''' In View mode under All_At_Once an empty Last4Digits hides the field.
  ''' </summary>
  Public ReadOnly Property Last4Digits_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Last4Digits")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.All_At_Once
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Last4Digits = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Last4Digits_ToolTip() As String
    Get
      Dim sToolTip As String
      sToolTip = UserDefinedToolTip("Last4Digits")
      If sToolTip = "" Then sToolTip = "Enter Last4Digits"
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' Same pass-through pattern with a 50-character limit on the CardType column.
  ''' </summary>
  <VSEditor("tblStudyPayment", "CardType", MaxLength:=50)>
  Public Property CardType() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CardType Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.CardType
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim sOldValue As String
        sOldValue = ItemModel.CardType
        If ChangePropertyValue(ItemModel.CardType, value, "CardType") Then
          RaisePropertyChanged("CardType")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("CardType", sOldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property CardType_Label() As String
    Get
      Dim sDesc As String = ""
      If Not UserGetLabelDsc("CardType", sDesc) Then sDesc = EnsembleViewModel.GetTextString("CardType", "Card Type")
      Return sDesc
    End Get
  End Property

  ''' <summary>
  ''' Shared visibility rules, with the All_At_Once View-mode case testing CardType for empty text.
  ''' </summary>
  Public ReadOnly Property CardType_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.All_At_Once
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If CardType = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property CardType_ToolTip() As String
    Get
      Dim sToolTip As String
      sToolTip = UserDefinedToolTip("CardType")
      If sToolTip = "" Then sToolTip = "Enter CardType"
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' Expires is stored as text with a 5-character limit rather than as a date, so no date parsing
  ''' or formatting happens here.
  ''' </summary>
  <VSEditor("tblStudyPayment", "Expires", MaxLength:=5)>
  Public Property Expires() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Expires Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.Expires
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' Nothing is ignored; any non-Nothing string is written as given.
      If value IsNot Nothing Then
        Dim sOldValue As String
        sOldValue = ItemModel.Expires
        If ChangePropertyValue(ItemModel.Expires, value, "Expires") Then
          RaisePropertyChanged("Expires")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("Expires", sOldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Expires_Label() As String
    Get
      Dim sDesc As String = ""
      If Not UserGetLabelDsc("Expires", sDesc) Then sDesc = EnsembleViewModel.GetTextString("Expires", "Expires")
      Return sDesc
    End Get
  End Property

  ''' <summary>
  ''' An empty Expires string hides the field in View mode under All_At_Once.
  ''' </summary>
  Public ReadOnly Property Expires_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Expires")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.All_At_Once
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Expires = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Expires_ToolTip() As String
    Get
      Dim sToolTip As String
      sToolTip = UserDefinedToolTip("Expires")
      If sToolTip = "" Then sToolTip = "Enter Expires"
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' Same pass-through pattern with the widest string limit in this class, 100 characters.
  ''' </summary>
  <VSEditor("tblStudyPayment", "PaymentTransactionRef", MaxLength:=100)>
  Public Property PaymentTransactionRef() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(PaymentTransactionRef Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.PaymentTransactionRef
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      If value IsNot Nothing Then
        Dim sOldValue As String
        sOldValue = ItemModel.PaymentTransactionRef
        If ChangePropertyValue(ItemModel.PaymentTransactionRef, value, "PaymentTransactionRef") Then
          RaisePropertyChanged("PaymentTransactionRef")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(Of String)("PaymentTransactionRef", sOldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property PaymentTransactionRef_Label() As String
    Get
      Dim sDesc As String = ""
      If Not UserGetLabelDsc("PaymentTransactionRef", sDesc) Then sDesc = EnsembleViewModel.GetTextString("PaymentTransactionRef", "Payment Transaction Ref")
      Return sDesc
    End Get
  End Property

  ''' <summary>
  ''' Shared visibility rules, testing PaymentTransactionRef for empty text in the All_At_Once
  ''' View-mode case.
  ''' </summary>
  Public ReadOnly Property PaymentTransactionRef_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PaymentTransactionRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.All_At_Once
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PaymentTransactionRef = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PaymentTransactionRef_ToolTip() As String
    Get
      Dim sToolTip As String
      sToolTip = UserDefinedToolTip("PaymentTransactionRef")
      If sToolTip = "" Then sToolTip = "Enter PaymentTransactionRef"
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' A nullable Guid column. Unlike the string columns, Nothing is a real value here that the
  ''' setter writes through.
  ''' </summary>
  <VSEditor("tblStudyPayment", "PaymentTransaction")>
  Public Property PaymentTransaction() As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        ' Design mode returns a fixed Guid parsed from a constant so the designer has a non-null
        ' value to show.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          ' Both the empty-column branch and the no-item branch return Nothing, so callers cannot
          ' tell a missing record from an unset Guid.
          If ItemModel.PaymentTransaction IsNot Nothing Then
            Return ItemModel.PaymentTransaction
          Else
            Return Nothing
          End If
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Guid?)
      ' There is no Nothing guard. Assigning Nothing clears the column and still runs every
      ' modified step, which PaymentTransaction_IsChecked relies on to clear it.
      Dim oldvalue As Guid? = ItemModel.PaymentTransaction
      If ChangePropertyValue(ItemModel.PaymentTransaction, value, "PaymentTransaction") Then RaisePropertyChanged("PaymentTransaction")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Guid?)("PaymentTransaction", oldvalue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentTransaction_Label() As String
    Get
      Dim sDesc As String = ""
      If Not UserGetLabelDsc("PaymentTransaction", sDesc) Then sDesc = EnsembleViewModel.GetTextString("PaymentTransaction", "Payment Transaction")
      Return sDesc
    End Get
  End Property

  ''' <summary>
  ''' Exposes whether a Guid is present as a Boolean for a checkbox. Setting False clears the Guid
  ''' through the PaymentTransaction setter. Setting True assigns no Guid, so the value stays as it
  ''' was.
  ''' </summary>
  Public Property PaymentTransaction_IsChecked() As Boolean
    Get
      Return PaymentTransaction IsNot Nothing
    End Get
    Set(value As Boolean)
      ' The prior checked state is recorded before any change. For example, with a Guid stored and
      ' value False, the Guid becomes Nothing and True is passed to PropertyModified as the old
      ' state.
      Dim bCurrentChecked As Boolean = PaymentTransaction IsNot Nothing
      If value = False Then
        PaymentTransaction = Nothing
      Else
      End If
      RaisePropertyChanged("PaymentTransaction_IsChecked")
      ' Visible is re-raised because, in View mode under All_At_Once, this field's visibility
      ' depends on whether a Guid is present.
      RaisePropertyChanged("PaymentTransaction_Visible")
      PropertyModified(Of Boolean)("PaymentTransaction_IsChecked", bCurrentChecked, True)
    End Set
  End Property

  Public ReadOnly Property PaymentTransaction_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PaymentTransaction")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.All_At_Once
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A nullable value has no empty-string form, so emptiness here means the Guid is
            ' Nothing.
            If PaymentTransaction Is Nothing Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PaymentTransaction_ToolTip() As String
    Get
      Dim sToolTip As String
      sToolTip = UserDefinedToolTip("PaymentTransaction")
      If sToolTip = "" Then sToolTip = "Enter PaymentTransaction"
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' A non-nullable Integer column. Design mode shows 1, and a missing item model reads as 0.
  ''' </summary>
  <VSEditor("tblStudyPayment", "PaymentOptionNo")>
  Public Property PaymentOptionNo() As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.PaymentOptionNo
        Else
          Return 0
        End If
      End If
    End Get
    Set(value As Integer)
      ' There is no Nothing guard because Integer cannot be Nothing. Every assignment, including
      ' an unchanged one, marks the item and view model modified.
      Dim oldvalue As Integer = ItemModel.PaymentOptionNo
      If ChangePropertyValue(ItemModel.PaymentOptionNo, value, "PaymentOptionNo") Then RaisePropertyChanged("PaymentOptionNo")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Integer)("PaymentOptionNo", oldvalue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentOptionNo_Label() As String
    Get
      Dim sDesc As String = ""
      If Not UserGetLabelDsc("PaymentOptionNo", sDesc) Then sDesc = EnsembleViewModel.GetTextString("PaymentOptionNo", "Payment Option No")
      Return sDesc
    End Get
  End Property

  ''' <summary>
  ''' Visible for PaymentOptionNo, using the shared rules with 0 as the empty value.
  ''' </summary>
  Public ReadOnly Property PaymentOptionNo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PaymentOptionNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.All_At_Once
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' 0 counts as empty, so in View mode under All_At_Once a stored 0 hides the field just
            ' as a missing item model does.
            If PaymentOptionNo = 0 Then Return False
            Return True
          Else
            Return True
          End If
        Case Else : Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PaymentOptionNo_ToolTip() As String
    Get
      Dim sToolTip As String
      sToolTip = UserDefinedToolTip("PaymentOptionNo")
      If sToolTip = "" Then sToolTip = "Enter PaymentOptionNo"
      Return sToolTip
    End Get
  End Property

  ''' <summary>
  ''' Display text for PaymentDate2. A UserGetFormattedValue override wins. Otherwise a present date
  ''' is formatted with the current thread's UI culture as two-digit day, abbreviated month name and
  ''' two-digit year, and a Nothing date yields "".
  ''' </summary>
  Public ReadOnly Property PaymentDate2_Formatted() As String
    Get
      Dim sFormatted As String = ""
      If Not UserGetFormattedValue("PaymentDate2", sFormatted) Then
        If PaymentDate2 IsNot Nothing Then
          ' The UI culture supplies the month abbreviation, so the same date renders with
          ' different month text under different cultures.
          sFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate2)
        End If
      End If
      Return sFormatted
    End Get
  End Property

  ''' <summary>
  ''' A nullable date column with no length limit on its attribute.
  ''' </summary>
  <VSEditor("tblStudyPayment", "PaymentDate2")>
  Public Property PaymentDate2() As Date?
    Get
      If Bootstrapper.isDesignMode Then
        ' Design mode returns a fixed sample date so bound date controls and
        ' PaymentDate2_Formatted have something to show.
        Return CDate("01-Jan-2000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.PaymentDate2 IsNot Nothing Then
            Return ItemModel.PaymentDate2
          Else
            Return Nothing
          End If
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As Date?)
      ' As with PaymentTransaction, Nothing is written through here, which is how
      ' PaymentDate2_IsChecked clears the date.
      Dim oldvalue As Date? = ItemModel.PaymentDate2
      If ChangePropertyValue(ItemModel.PaymentDate2, value, "PaymentDate2") Then
        RaisePropertyChanged("PaymentDate2")
        ' PaymentDate2_Formatted is derived from this value, so it is re-raised too. Without this,
        ' bound display text would keep showing the old date.
        RaisePropertyChanged("PaymentDate2_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(Of Date?)("PaymentDate2", oldvalue, True)
    End Set
  End Property

  Public ReadOnly Property PaymentDate2_Label() As String
    Get
      Dim sDesc As String = ""
      If Not UserGetLabelDsc("PaymentDate2", sDesc) Then sDesc = EnsembleViewModel.GetTextString("PaymentDate2", "Payment Date 2")
      Return sDesc
    End Get
  End Property

  ''' <summary>
  ''' Checkbox view of whether a date is present. False clears the date; True writes today's date
  ''' through the PaymentDate2 setter, replacing any date already stored.
  ''' </summary>
  Public Property PaymentDate2_IsChecked() As Boolean
    Get
      Return PaymentDate2 IsNot Nothing
    End Get
    Set(value As Boolean)
      Dim bCurrentChecked As Boolean = PaymentDate2 IsNot Nothing
      If value = False Then
        PaymentDate2 = Nothing
      Else
        ' Date.Now.Date drops the time part, so the stored value is midnight of the current local
        ' day.
        PaymentDate2 = Date.Now.Date
      End If
      RaisePropertyChanged("PaymentDate2_IsChecked")
      RaisePropertyChanged("PaymentDate2_Visible")
      ' The checked state from before the change is reported, not the new one. For example,
      ' turning an unset date on passes False as the old state.
      PropertyModified(Of Boolean)("PaymentDate2_IsChecked", bCurrentChecked, True)
    End Set
  End Property

#End Region

End Class
