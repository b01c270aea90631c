' Exposes the card, payment-reference, proxy flag, payment option and three payment-date fields of
' the application record as bindable properties that read and write the shared ItemModel. Each
' field has a value property plus _Label, _Visible and _ToolTip companions, and each date field
' also has _Formatted and _IsChecked companions. A UI write goes to ChangePropertyValue and may
' raise a change notification. It then flags the item and its parent collection as modified and
' finally calls PropertyModified with the old value. The label, visibility, tooltip and formatting
' companions each ask an overridable hook first and fall back to a built-in default.
Imports Tortenix.Core
Imports Tortenix.Core.BaseMessages
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.Core.ViewModels
Imports Tortenix.Core.ServiceMessages
Imports Tortenix.Core.ViewModels.TortenixCoreEnums


Partial Public Class ApplicationViewModel
Inherits ListModifyItemBaseViewModel

#Region " Field Properties "

#Region " Last4Digits "

  ''' <summary>
  ''' The VSEditor attribute ties the property to its column and passes a maxlength of 4; the setter
  ''' below does no length check of its own.
  ''' </summary>
  <VSEditor("tblApplication", "Last4Digits", maxlength:=4)>
  Public Property Last4Digits As String
    Get
      ' In design mode a placeholder is shown so a designer has text without a loaded record; with
      ' no ItemModel the getter yields Nothing.
      If Bootstrapper.isDesignMode Then Return "(Last4Digits Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.Last4Digits
      Return Nothing
    End Get
    Set(ByVal Value As String)
      ' A Nothing assignment is ignored entirely, so this field cannot be reset to Nothing through
      ' the setter, while an empty string is stored normally.
      If Value IsNot Nothing Then
        ' The current model value is read before ChangePropertyValue runs, so PropertyModified
        ' later receives the value from before the edit.
        Dim vOrig = ItemModel.Last4Digits
        ' The change notification is raised only when ChangePropertyValue returns True.
        If Me.ChangePropertyValue(ItemModel.Last4Digits, Value, NameOf(Last4Digits)) Then RaisePropertyChanged(NameOf(Last4Digits))
        ' The model mark and both Modified flags are set whether or not ChangePropertyValue
        ' reported a change, so assigning the same value still flags the record as edited.
        ItemModel.MarkAsModified()
        ' The parent collection is flagged only while this item is attached, because
        ' ParentCollection is only touched under the Attached check.
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
        ' PropertyModified runs last, after the model and the flags are updated, and gets the
        ' field name and the old value.
        PropertyModified(NameOf(Last4Digits), vOrig)
      End If
    End Set
  End Property

  Public ReadOnly Property Last4Digits_Label As String
    Get
      Dim response As String = ""
      ' UserGetLabelDsc returns True and fills response when a custom label exists; otherwise
      ' GetTextString resolves the text by field name, with the quoted caption as the default.
      If Not UserGetLabelDsc(NameOf(Last4Digits), response) Then
        response = GetTextString(NameOf(Last4Digits), "Last 4Digits")
      End If
      Return response
    End Get
  End Property

  Public ReadOnly Property Last4Digits_Visible As Boolean
    Get
      ' The hook's answer maps NotVisible to hidden and Visible to shown; BlankInViewMode depends
      ' on the mode and the value; any other answer hides the field.
      Select Case UserCodeCheckVisibility(NameOf(Last4Digits))
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.BlankInViewMode
          If ViewMode = ViewModeEnum.ViewMode Then
            ' VB string equality treats Nothing as equal to "", so in view mode both an unset and
            ' an empty Last4Digits hide the field, while in edit mode it stays visible for input.
            If Last4Digits = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Last4Digits_ToolTip As String
    Get
      Dim response As String = UserDefinedToolTip(NameOf(Last4Digits))
      ' A Nothing or empty custom tooltip both compare equal to "", so either one falls back to
      ' the generic prompt.
      If response = "" Then response = "Enter Last4Digits"
      Return response
    End Get
  End Property

#End Region

#Region " CardType "

  ''' <summary>
  ''' A maxlength of 50 is passed to the editor attribute; as with the other text fields, the setter
  ''' stores any non-Nothing string unchecked.
  ''' </summary>
  <VSEditor("tblApplication", "CardType", maxlength:=50)>
  Public Property CardType As String
    Get
      If Bootstrapper.isDesignMode Then Return "(CardType Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.CardType
      Return Nothing
    End Get
    Set(ByVal Value As String)
      ' The same Nothing guard applies: null writes leave CardType and every modified flag
      ' untouched.
      If Value IsNot Nothing Then
        Dim vOrig = ItemModel.CardType
        If Me.ChangePropertyValue(ItemModel.CardType, Value, NameOf(CardType)) Then RaisePropertyChanged(NameOf(CardType))
        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(NameOf(CardType), vOrig)
      End If
    End Set
  End Property

  Public ReadOnly Property CardType_Label As String
    Get
      Dim response As String = ""
      If Not UserGetLabelDsc(NameOf(CardType), response) Then
        response = GetTextString(NameOf(CardType), "Card Type")
      End If
      Return response
    End Get
  End Property

  Public ReadOnly Property CardType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(CardType))
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.BlankInViewMode
          If ViewMode = ViewModeEnum.ViewMode Then
            ' For example, a record with CardType "" or Nothing in view mode returns False here,
            ' while "Visa" returns True.
            If CardType = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property CardType_ToolTip As String
    Get
      Dim response As String = UserDefinedToolTip(NameOf(CardType))
      If response = "" Then response = "Enter CardType"
      Return response
    End Get
  End Property

#End Region

#Region " Expires "

  ''' <summary>
  ''' The attribute passes a maxlength of 5; no format or length check is made on the stored text.
  ''' </summary>
  <VSEditor("tblApplication", "Expires", maxlength:=5)>
  Public Property Expires As String
    Get
      If Bootstrapper.isDesignMode Then Return "(Expires Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.Expires
      Return Nothing
    End Get
    Set(ByVal Value As String)
      ' A Nothing write is skipped, so no notification, model mark or PropertyModified call
      ' happens for it.
      If Value IsNot Nothing Then
        Dim vOrig = ItemModel.Expires
        If Me.ChangePropertyValue(ItemModel.Expires, Value, NameOf(Expires)) Then RaisePropertyChanged(NameOf(Expires))
        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(NameOf(Expires), vOrig)
      End If
    End Set
  End Property

  Public ReadOnly Property Expires_Label As String
    Get
      Dim response As String = ""
      If Not UserGetLabelDsc(NameOf(Expires), response) Then
        response = GetTextString(NameOf(Expires), "Expires")
      End If
      Return response
    End Get
  End Property

  Public ReadOnly Property Expires_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Expires))
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.BlankInViewMode
          If ViewMode = ViewModeEnum.ViewMode Then
            ' Blank or unset Expires text hides the field only in view mode.
            If Expires = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Expires_ToolTip As String
    Get
      Dim response As String = UserDefinedToolTip(NameOf(Expires))
      If response = "" Then response = "Enter Expires"
      Return response
    End Get
  End Property

#End Region

#Region " PaymentTransactionRef "

  ''' <summary>
  ''' The attribute passes a maxlength of 100 for the reference column.
  ''' </summary>
  <VSEditor("tblApplication", "PaymentTransactionRef", maxlength:=100)>
  Public Property PaymentTransactionRef As String
    Get
      If Bootstrapper.isDesignMode Then Return "(PaymentTransactionRef Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.PaymentTransactionRef
      Return Nothing
    End Get
    Set(ByVal Value As String)
      If Value IsNot Nothing Then
        Dim vOrig = ItemModel.PaymentTransactionRef
        ' The reference is stored as given; the notification fires only if ChangePropertyValue
        ' reports a change.
        If Me.ChangePropertyValue(ItemModel.PaymentTransactionRef, Value, NameOf(PaymentTransactionRef)) Then RaisePropertyChanged(NameOf(PaymentTransactionRef))
        ItemModel.MarkAsModified()
        If Me.Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified(NameOf(PaymentTransactionRef), vOrig)
      End If
    End Set
  End Property

  Public ReadOnly Property PaymentTransactionRef_Label As String
    Get
      Dim response As String = ""
      If Not UserGetLabelDsc(NameOf(PaymentTransactionRef), response) Then
        ' GetTextString falls back to the spaced caption when no translation or custom label
        ' applies.
        response = GetTextString(NameOf(PaymentTransactionRef), "Payment Transaction Ref")
      End If
      Return response
    End Get
  End Property

  Public ReadOnly Property PaymentTransactionRef_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PaymentTransactionRef))
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.BlankInViewMode
          If ViewMode = ViewModeEnum.ViewMode Then
            ' Hidden in view mode when the reference is Nothing or "", following the same string
            ' rule as the other text fields.
            If PaymentTransactionRef = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PaymentTransactionRef_ToolTip As String
    Get
      Dim response As String = UserDefinedToolTip(NameOf(PaymentTransactionRef))
      If response = "" Then response = "Enter PaymentTransactionRef"
      Return response
    End Get
  End Property

#End Region

#Region " IsProxyEntry "


  ''' <summary>
  ''' This column is a Boolean, so the setter has no Nothing guard.
  ''' </summary>
  <VSEditor("tblApplication", "IsProxyEntry")>
  Public Property IsProxyEntry As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      If ItemModel IsNot Nothing Then Return ItemModel.IsProxyEntry
      ' Returning Nothing from a Boolean getter yields False, so a missing ItemModel reads the
      ' same as an unset flag.
      Return Nothing
    End Get
    Set(ByVal Value As Boolean)
      ' Every write, including False, goes through the same modified-flag sequence as the string
      ' fields.
      Dim vOrig = ItemModel.IsProxyEntry
      If Me.ChangePropertyValue(ItemModel.IsProxyEntry, Value, NameOf(IsProxyEntry)) Then RaisePropertyChanged(NameOf(IsProxyEntry))
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(NameOf(IsProxyEntry), vOrig)
    End Set
  End Property

  Public ReadOnly Property IsProxyEntry_Label As String
    Get
      Dim response As String = ""
      If Not UserGetLabelDsc(NameOf(IsProxyEntry), response) Then
        response = GetTextString(NameOf(IsProxyEntry), "Is Proxy Entry")
      End If
      Return response
    End Get
  End Property

  Public ReadOnly Property IsProxyEntry_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(IsProxyEntry))
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.BlankInViewMode
          ' Both branches return True because a Boolean always has a value, so BlankInViewMode
          ' never hides this field.
          If ViewMode = ViewModeEnum.ViewMode Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property IsProxyEntry_ToolTip As String
    Get
      Dim response As String = UserDefinedToolTip(NameOf(IsProxyEntry))
      If response = "" Then response = "Enter IsProxyEntry"
      Return response
    End Get
  End Property

#End Region

#Region " PaymentTransaction "

  <VSEditor("tblApplication", "PaymentTransaction")>
  Public Property PaymentTransaction As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Returns the model's Guid when it has one and Nothing otherwise, and also Nothing when
      ' there is no ItemModel.
      If ItemModel IsNot Nothing Then
        If ItemModel.PaymentTransaction.HasValue Then
          Return ItemModel.PaymentTransaction
        Else
          Return Nothing
        End If
      End If
      Return Nothing
    End Get
    Set(ByVal Value As Guid?)
      ' Unlike the string fields, Nothing is accepted here and clears the stored reference.
      Dim vOrig = ItemModel.PaymentTransaction
      If Me.ChangePropertyValue(ItemModel.PaymentTransaction, Value, NameOf(PaymentTransaction)) Then RaisePropertyChanged(NameOf(PaymentTransaction))
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(NameOf(PaymentTransaction), vOrig)
    End Set
  End Property

  Public ReadOnly Property PaymentTransaction_Label As String
    Get
      Dim response As String = ""
      If Not UserGetLabelDsc(NameOf(PaymentTransaction), response) Then
        response = GetTextString(NameOf(PaymentTransaction), "Payment Transaction")
      End If
      Return response
    End Get
  End Property

  ''' <summary>
  ''' The checkbox state mirrors whether a Guid is present.
  ''' </summary>
  Public Property PaymentTransaction_IsChecked As Boolean
    Get
      Return PaymentTransaction.HasValue
    End Get
    Set(value As Boolean)
      Dim vOrig As Boolean = PaymentTransaction.HasValue
      ' Only unchecking acts: it clears PaymentTransaction through its setter. Checking leaves the
      ' value as it is, so the getter stays False until a Guid is assigned.
      If value = False Then
        PaymentTransaction = Nothing
      Else
      End If
      ' The checkbox and visibility notifications are raised on every set; the value's own
      ' notification comes from the PaymentTransaction setter when it is cleared.
      RaisePropertyChanged(NameOf(PaymentTransaction_IsChecked))
      RaisePropertyChanged(NameOf(PaymentTransaction_Visible))
      ' The hook receives the old HasValue state under the checkbox's own name.
      PropertyModified(NameOf(PaymentTransaction_IsChecked), vOrig)
    End Set
  End Property

  Public ReadOnly Property PaymentTransaction_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PaymentTransaction))
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.BlankInViewMode
          If ViewMode = ViewModeEnum.ViewMode Then
            ' In view mode the field is hidden while no Guid is stored.
            If Not PaymentTransaction.HasValue Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PaymentTransaction_ToolTip As String
    Get
      Dim response As String = UserDefinedToolTip(NameOf(PaymentTransaction))
      If response = "" Then response = "Enter PaymentTransaction"
      Return response
    End Get
  End Property

#End Region

#Region " PaymentOptionNo "


  <VSEditor("tblApplication", "PaymentOptionNo")>
  Public Property PaymentOptionNo As Integer
    Get
      ' In design mode the value is 1; with no ItemModel, Return Nothing yields 0 for an Integer.
      If Bootstrapper.isDesignMode Then Return 1
      If ItemModel IsNot Nothing Then Return ItemModel.PaymentOptionNo
      Return Nothing
    End Get
    Set(ByVal Value As Integer)
      Dim vOrig = ItemModel.PaymentOptionNo
      ' Zero and negative numbers are stored as given; no range is applied.
      If Me.ChangePropertyValue(ItemModel.PaymentOptionNo, Value, NameOf(PaymentOptionNo)) Then RaisePropertyChanged(NameOf(PaymentOptionNo))
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(NameOf(PaymentOptionNo), vOrig)
    End Set
  End Property

  Public ReadOnly Property PaymentOptionNo_Label As String
    Get
      Dim response As String = ""
      If Not UserGetLabelDsc(NameOf(PaymentOptionNo), response) Then
        response = GetTextString(NameOf(PaymentOptionNo), "Payment Option No")
      End If
      Return response
    End Get
  End Property

  Public ReadOnly Property PaymentOptionNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PaymentOptionNo))
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.BlankInViewMode
          If ViewMode = ViewModeEnum.ViewMode Then
            ' Comparing an Integer with Nothing means comparing with 0. For example, in view mode
            ' a PaymentOptionNo of 0 hides the field, while 2 shows it.
            If PaymentOptionNo = Nothing Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PaymentOptionNo_ToolTip As String
    Get
      Dim response As String = UserDefinedToolTip(NameOf(PaymentOptionNo))
      If response = "" Then response = "Enter PaymentOptionNo"
      Return response
    End Get
  End Property

#End Region

#Region " PaymentDate2 "

  ''' <summary>
  ''' The formatted text is read-only and follows PaymentDate2; the PaymentDate2 setter raises its
  ''' change notice.
  ''' </summary>
  Public ReadOnly Property PaymentDate2_Formatted As String
    Get
      Dim myValue As String = ""
      ' A True result from UserGetFormattedValue means myValue already holds the custom text and
      ' the default format is skipped.
      If Not UserGetFormattedValue(NameOf(PaymentDate2), myValue) Then
        If PaymentDate2.HasValue Then
          ' The default is a two-digit day, abbreviated month name and two-digit year joined by
          ' hyphens, using the current UI culture's month names; with no date, the empty string is
          ' returned.
          myValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate2)
        End If
      End If
      Return myValue
    End Get
  End Property

  <VSEditor("tblApplication", "PaymentDate2")>
  Public Property PaymentDate2 As Date?
    Get
      ' In design mode a fixed string literal is returned and implicitly converted to Date? so the
      ' designer shows a sample.
      If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
      If ItemModel IsNot Nothing Then
        If ItemModel.PaymentDate2.HasValue Then
          Return ItemModel.PaymentDate2
        Else
          Return Nothing
        End If
      End If
      Return Nothing
    End Get
    Set(ByVal Value As Date?)
      Dim vOrig = ItemModel.PaymentDate2
      ' Both the value and its formatted text are notified together, and only when a change is
      ' reported, because the formatted text is derived from the value.
      If Me.ChangePropertyValue(ItemModel.PaymentDate2, Value, NameOf(PaymentDate2)) Then
        RaisePropertyChanged(NameOf(PaymentDate2))
        RaisePropertyChanged(NameOf(PaymentDate2_Formatted))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(NameOf(PaymentDate2), vOrig)
    End Set
  End Property

  Public ReadOnly Property PaymentDate2_Label As String
    Get
      Dim response As String = ""
      If Not UserGetLabelDsc(NameOf(PaymentDate2), response) Then
        response = GetTextString(NameOf(PaymentDate2), "Payment Date 2")
      End If
      Return response
    End Get
  End Property

  Public Property PaymentDate2_IsChecked As Boolean
    Get
      ' Checked means a date is present.
      Return PaymentDate2.HasValue
    End Get
    Set(value As Boolean)
      Dim vOrig As Boolean = PaymentDate2.HasValue
      If value = False Then
        PaymentDate2 = Nothing
      Else
        ' Checking assigns today's date with the time removed through the PaymentDate2 setter, so
        ' that setter raises its notifications and marks the record modified. Checking an
        ' already-dated field overwrites it with today.
        PaymentDate2 = Date.Now.Date
      End If
      ' Visibility is re-notified because BlankInViewMode hides the field exactly when no date is
      ' stored.
      RaisePropertyChanged(NameOf(PaymentDate2_IsChecked))
      RaisePropertyChanged(NameOf(PaymentDate2_Visible))
      PropertyModified(NameOf(PaymentDate2_IsChecked), vOrig)
    End Set
  End Property

  Public ReadOnly Property PaymentDate2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PaymentDate2))
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.BlankInViewMode
          If ViewMode = ViewModeEnum.ViewMode Then
            ' In view mode an empty PaymentDate2 hides the field; in edit mode it stays visible so
            ' a date can be entered.
            If Not PaymentDate2.HasValue Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PaymentDate2_ToolTip As String
    Get
      Dim response As String = UserDefinedToolTip(NameOf(PaymentDate2))
      If response = "" Then response = "Enter PaymentDate2"
      Return response
    End Get
  End Property

#End Region

#Region " PaymentDate3 "

  ''' <summary>
  ''' PaymentDate3 uses the same override-then-default formatting; a missing date gives "".
  ''' </summary>
  Public ReadOnly Property PaymentDate3_Formatted As String
    Get
      Dim myValue As String = ""
      If Not UserGetFormattedValue(NameOf(PaymentDate3), myValue) Then
        If PaymentDate3.HasValue Then
          myValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate3)
        End If
      End If
      Return myValue
    End Get
  End Property

  <VSEditor("tblApplication", "PaymentDate3")>
  Public Property PaymentDate3 As Date?
    Get
      If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
      If ItemModel IsNot Nothing Then
        If ItemModel.PaymentDate3.HasValue Then
          Return ItemModel.PaymentDate3
        Else
          Return Nothing
        End If
      End If
      Return Nothing
    End Get
    Set(ByVal Value As Date?)
      Dim vOrig = ItemModel.PaymentDate3
      ' Formatted text is refreshed alongside the value only when ChangePropertyValue reports a
      ' change.
      If Me.ChangePropertyValue(ItemModel.PaymentDate3, Value, NameOf(PaymentDate3)) Then
        RaisePropertyChanged(NameOf(PaymentDate3))
        RaisePropertyChanged(NameOf(PaymentDate3_Formatted))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(NameOf(PaymentDate3), vOrig)
    End Set
  End Property

  Public ReadOnly Property PaymentDate3_Label As String
    Get
      Dim response As String = ""
      If Not UserGetLabelDsc(NameOf(PaymentDate3), response) Then
        response = GetTextString(NameOf(PaymentDate3), "Payment Date 3")
      End If
      Return response
    End Get
  End Property

  Public Property PaymentDate3_IsChecked As Boolean
    Get
      Return PaymentDate3.HasValue
    End Get
    Set(value As Boolean)
      Dim vOrig As Boolean = PaymentDate3.HasValue
      If value = False Then
        PaymentDate3 = Nothing
      Else
        ' Checking stamps today's date, time stripped, replacing any existing PaymentDate3.
        PaymentDate3 = Date.Now.Date
      End If
      RaisePropertyChanged(NameOf(PaymentDate3_IsChecked))
      RaisePropertyChanged(NameOf(PaymentDate3_Visible))
      PropertyModified(NameOf(PaymentDate3_IsChecked), vOrig)
    End Set
  End Property

  Public ReadOnly Property PaymentDate3_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PaymentDate3))
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.BlankInViewMode
          If ViewMode = ViewModeEnum.ViewMode Then
            ' A missing PaymentDate3 hides the field only in view mode.
            If Not PaymentDate3.HasValue Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PaymentDate3_ToolTip As String
    Get
      Dim response As String = UserDefinedToolTip(NameOf(PaymentDate3))
      If response = "" Then response = "Enter PaymentDate3"
      Return response
    End Get
  End Property

#End Region

#Region " PaymentDate4 "

  ''' <summary>
  ''' Formatting for PaymentDate4 follows the same rules: the custom hook first, then the
  ''' culture-aware default.
  ''' </summary>
  Public ReadOnly Property PaymentDate4_Formatted As String
    Get
      Dim myValue As String = ""
      If Not UserGetFormattedValue(NameOf(PaymentDate4), myValue) Then
        If PaymentDate4.HasValue Then
          myValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaymentDate4)
        End If
      End If
      Return myValue
    End Get
  End Property

  <VSEditor("tblApplication", "PaymentDate4")>
  Public Property PaymentDate4 As Date?
    Get
      If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
      If ItemModel IsNot Nothing Then
        If ItemModel.PaymentDate4.HasValue Then
          Return ItemModel.PaymentDate4
        Else
          Return Nothing
        End If
      End If
      Return Nothing
    End Get
    Set(ByVal Value As Date?)
      Dim vOrig = ItemModel.PaymentDate4
      ' The value and formatted notifications fire together on a reported change; the modified
      ' flags below are set regardless.
      If Me.ChangePropertyValue(ItemModel.PaymentDate4, Value, NameOf(PaymentDate4)) Then
        RaisePropertyChanged(NameOf(PaymentDate4))
        RaisePropertyChanged(NameOf(PaymentDate4_Formatted))
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified(NameOf(PaymentDate4), vOrig)
    End Set
  End Property

  Public ReadOnly Property PaymentDate4_Label As String
    Get
      Dim response As String = ""
      If Not UserGetLabelDsc(NameOf(PaymentDate4), response) Then
        response = GetTextString(NameOf(PaymentDate4), "Payment Date 4")
      End If
      Return response
    End Get
  End Property

  Public Property PaymentDate4_IsChecked As Boolean
    Get
      Return PaymentDate4.HasValue
    End Get
    Set(value As Boolean)
      Dim vOrig As Boolean = PaymentDate4.HasValue
      If value = False Then
        PaymentDate4 = Nothing
      Else
        ' Unchecking clears PaymentDate4 and checking sets today's date, each through the setter
        ' so the modified tracking runs.
        PaymentDate4 = Date.Now.Date
      End If
      RaisePropertyChanged(NameOf(PaymentDate4_IsChecked))
      RaisePropertyChanged(NameOf(PaymentDate4_Visible))
      PropertyModified(NameOf(PaymentDate4_IsChecked), vOrig)
    End Set
  End Property

  Public ReadOnly Property PaymentDate4_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(PaymentDate4))
        Case CheckVisibilityEnum.NotVisible
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.BlankInViewMode
          If ViewMode = ViewModeEnum.ViewMode Then
            ' In view mode the field is hidden when PaymentDate4 has no value; edit mode always
            ' shows it for the matching hook result.
            If Not PaymentDate4.HasValue Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#End Region

#Region " Property Methods "

#End Region

End Class
