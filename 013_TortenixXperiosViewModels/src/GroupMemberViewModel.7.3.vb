' Exposes a group member's sibling discount, discount type, discount value, start date and status
' to the UI, each with companion formatted, label, visibility and tooltip properties. Value
' getters return fixed sample values in design mode, otherwise read ItemModel, and fall back to
' LKGroupMemberViewModel.GetValue when there is no ItemModel. Setters write through
' ChangePropertyValue to ItemModel, raise change notifications, mark the model, parent collection
' and view model modified, then report the old value to PropertyModified. Companion properties ask
' a user hook first (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility,
' UserDefinedToolTip) and use a built-in default only when the hook supplies nothing.
#Region " Imports "

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

#End Region ' Imports

Partial Class GroupMemberViewModel

#Region " GroupMemberViewModel - Properties - Activity - ShareContactInfo "





#End Region ' GroupMemberViewModel - Properties - Activity - ShareContactInfo

#Region " GroupMemberViewModel - Properties - Activity - SiblingDiscount "

  ''' <summary>
  ''' Uses the "c" currency format of the current culture, so a discount of 12.5 shows with that
  ''' culture's currency symbol and its usual number of decimals.
  ''' </summary>
  Public Overloads ReadOnly Property SiblingDiscount_Formatted As String
    Get
      Dim tmpValue As String = ""

      If UserGetFormattedValue(NameOf(SiblingDiscount), tmpValue) = False Then
        tmpValue = String.Format("{0:c}", SiblingDiscount)
      End If

      Return tmpValue
    End Get
  End Property

  ''' <summary>
  ''' Design mode returns 1 so designers show a sample value; with neither ItemModel nor
  ''' LKGroupMemberViewModel, Nothing converts to a Decimal of 0.
  ''' </summary>
  Public Overrides Property SiblingDiscount As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.SiblingDiscount
        Else
          If LKGroupMemberViewModel IsNot Nothing Then
            Return LKGroupMemberViewModel.GetValue(Of Decimal)(NameOf(SiblingDiscount))
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(value As Decimal)
      ' Without an ItemModel the assignment is dropped, so a view model that only reads through
      ' LKGroupMemberViewModel cannot be edited.
      If ItemModel IsNot Nothing Then

        '  Get the current value from the Data Model...
        Dim oldValue = ItemModel.SiblingDiscount

        '  Set the value against the Data Model...
        If ChangePropertyValue(ItemModel.SiblingDiscount, value, NameOf(SiblingDiscount)) Then
          ' SiblingDiscount_Formatted is derived from this value, so it is notified too, keeping
          ' the bound text in step.
          RaisePropertyChanged(NameOf(SiblingDiscount))
          RaisePropertyChanged(NameOf(SiblingDiscount_Formatted))
        End If

        ' Mark the underlying Model as modified
        ItemModel.MarkAsModified()
        ' Mark the ViewModel as Modified...
        If Me.Attached Then ParentCollection.Modified = True
        ' This runs whether or not ChangePropertyValue reported a change, so assigning the same
        ' discount again still marks the model, the parent collection (when attached) and this
        ' view model as modified.
        Me.Modified = True

        ' oldValue was read before the write, so PropertyModified receives the pre-change
        ' discount.
        PropertyModified(NameOf(SiblingDiscount), oldValue, True)

      End If
    End Set
  End Property

  ''' <summary>
  ''' A label from the user hook wins; otherwise the language lookup is keyed by the property name,
  ''' with "Sibling Discount" as the default text.
  ''' </summary>
  Public Overrides ReadOnly Property SiblingDiscount_Label As String
    Get
      Dim tmpValue As String = ""

      If UserGetLabelDsc(NameOf(SiblingDiscount), tmpValue) = False Then
        tmpValue = XperiosLanguage.GetLanguageString(NameOf(SiblingDiscount), "Sibling Discount")
      End If

      Return tmpValue
    End Get
  End Property

  ''' <summary>
  ''' Hide gives False and Unchecked gives True; Checked depends on ViewMode, and any other result
  ''' gives False.
  ''' </summary>
  Public Overrides ReadOnly Property SiblingDiscount_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(SiblingDiscount))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Unchecked
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Checked
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' Only in View mode is a zero discount hidden; in every other mode the field shows
              ' even at 0, so it can be edited.
              If SiblingDiscount = 0 Then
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
  ''' An empty result from the user hook triggers a lookup keyed "SiblingDiscount_ToolTip", with the
  ''' label text as the default.
  ''' </summary>
  Public Overrides ReadOnly Property SiblingDiscount_ToolTip As String
    Get
      Dim tmpValue As String = UserDefinedToolTip(NameOf(SiblingDiscount))
      If tmpValue = "" Then
        tmpValue = XperiosLanguage.GetLanguageString(NameOf(SiblingDiscount) & "_ToolTip", "Sibling Discount")
      End If
      Return tmpValue
    End Get
  End Property

#End Region ' GroupMemberViewModel - Properties - Activity - SiblingDiscount

#Region " GroupMemberViewModel - Properties - Activity - SiblingDiscountType "

  ''' <summary>
  ''' Same source order as SiblingDiscount; with no source the getter returns Nothing rather than an
  ''' empty string.
  ''' </summary>
  Public Overrides Property SiblingDiscountType As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(SiblingDiscountType Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.SiblingDiscountType
        Else
          If LKGroupMemberViewModel IsNot Nothing Then
            Return LKGroupMemberViewModel.GetValue(Of String)(NameOf(SiblingDiscountType))
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored entirely, so the type can be cleared only by assigning "".
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then

          '  Get the current value from the Data Model...
          Dim oldValue = ItemModel.SiblingDiscountType

          '  Set the value against the Data Model...
          If ChangePropertyValue(ItemModel.SiblingDiscountType, value, NameOf(SiblingDiscountType)) Then RaisePropertyChanged(NameOf(SiblingDiscountType))

          ' Mark the underlying Model as modified
          ItemModel.MarkAsModified()
          '  Mark the ViewModel as Modified...
          If Me.Attached Then ParentCollection.Modified = True
          Me.Modified = True

          PropertyModified(NameOf(SiblingDiscountType), oldValue, True)

        End If
      End If
    End Set
  End Property

  Public Overrides ReadOnly Property SiblingDiscountType_Label As String
    Get
      Dim tmpValue As String = ""

      If UserGetLabelDsc(NameOf(SiblingDiscountType), tmpValue) = False Then
        tmpValue = XperiosLanguage.GetLanguageString(NameOf(SiblingDiscountType), "Sibling Discount Type")
      End If

      Return tmpValue
    End Get
  End Property

  Public Overrides ReadOnly Property SiblingDiscountType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(SiblingDiscountType))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Unchecked
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Checked
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' VB string comparison treats Nothing as equal to "", so in View mode a missing type
              ' and an empty type are both hidden.
              If SiblingDiscountType = "" Then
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

  Public Overrides ReadOnly Property SiblingDiscountType_ToolTip As String
    Get
      Dim tmpValue As String = UserDefinedToolTip(NameOf(SiblingDiscountType))
      If tmpValue = "" Then
        tmpValue = XperiosLanguage.GetLanguageString(NameOf(SiblingDiscountType) & "_ToolTip", "Sibling Discount Type")
      End If
      Return tmpValue
    End Get
  End Property

#End Region ' GroupMemberViewModel - Properties - Activity - SiblingDiscountType

#Region " GroupMemberViewModel - Properties - Activity - SiblingDiscountValue "

  Public Overloads ReadOnly Property SiblingDiscountValue_Formatted As String
    Get
      Dim tmpValue As String = ""

      If UserGetFormattedValue(NameOf(SiblingDiscountValue), tmpValue) = False Then
        ' The plain "{0}" format applies no rounding or currency symbol, so a value of 0.15 shows
        ' as "0.15".
        tmpValue = String.Format("{0}", SiblingDiscountValue)
      End If

      Return tmpValue
    End Get
  End Property

  ''' <summary>
  ''' Stored as Single, unlike the Decimal SiblingDiscount; in design mode the getter returns 1.0,
  ''' and with no source it returns 0.
  ''' </summary>
  Public Overrides Property SiblingDiscountValue As Single
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1.0
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.SiblingDiscountValue
        Else
          If LKGroupMemberViewModel IsNot Nothing Then
            Return LKGroupMemberViewModel.GetValue(Of Single)(NameOf(SiblingDiscountValue))
          Else
            Return Nothing
          End If
        End If
      End If
    End Get
    Set(value As Single)
      If ItemModel IsNot Nothing Then

        '  Get the current value from the Data Model...
        Dim oldValue = ItemModel.SiblingDiscountValue

        '  Set the value against the Data Model...
        If ChangePropertyValue(ItemModel.SiblingDiscountValue, value, NameOf(SiblingDiscountValue)) Then
          RaisePropertyChanged(NameOf(SiblingDiscountValue))
          ' The formatted text depends on this value, so its binding is refreshed alongside it.
          RaisePropertyChanged(NameOf(SiblingDiscountValue_Formatted))
        End If

        ' Mark the underlying Model as modified
        ItemModel.MarkAsModified()
        ' Mark the ViewModel as Modified...
        If Me.Attached Then ParentCollection.Modified = True
        Me.Modified = True

        PropertyModified(NameOf(SiblingDiscountValue), oldValue, True)

      End If
    End Set
  End Property

  Public Overrides ReadOnly Property SiblingDiscountValue_Label As String
    Get
      Dim tmpValue As String = ""

      If UserGetLabelDsc(NameOf(SiblingDiscountValue), tmpValue) = False Then
        tmpValue = XperiosLanguage.GetLanguageString(NameOf(SiblingDiscountValue), "Sibling Discount Value")
      End If

      Return tmpValue
    End Get
  End Property

  Public Overrides ReadOnly Property SiblingDiscountValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(SiblingDiscountValue))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Unchecked
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Checked
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' A zero value counts as empty, so it is hidden in View mode only.
              If SiblingDiscountValue = 0 Then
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

  Public Overrides ReadOnly Property SiblingDiscountValue_ToolTip As String
    Get
      Dim tmpValue As String = UserDefinedToolTip(NameOf(SiblingDiscountValue))
      ' Unlike the other tooltips, no language lookup follows, so the result is whatever the user
      ' hook returns, or an empty string.
      If tmpValue = "" Then
        tmpValue = ""
      End If
      Return tmpValue
    End Get
  End Property

#End Region ' GroupMemberViewModel - Properties - Activity - SiblingDiscountValue

#Region " GroupMemberViewModel - Properties - Activity - Start Date "

  ''' <summary>
  ''' With no start date and no user-formatted value, the result is an empty string; otherwise the
  ''' date is shown as a two-digit day, abbreviated month name and two-digit year.
  ''' </summary>
  Public Overloads ReadOnly Property StartDate_Formatted As String
    Get
      Dim tmpValue As String = ""

      If UserGetFormattedValue(NameOf(StartDate), tmpValue) = False Then
        If StartDate.HasValue = True Then
          tmpValue = String.Format("{0:dd-MMM-yy}", StartDate)
        End If
      End If

      Return tmpValue
    End Get
  End Property



  ''' <summary>
  ''' Checked means a start date exists; the flag has no storage of its own and is derived from
  ''' StartDate.
  ''' </summary>
  Public Overrides Property StartDate_IsChecked As Boolean
    Get
      Return StartDate.HasValue
    End Get
    Set(value As Boolean)
      '  Get the current value from the Data Model...
      Dim oldValue As Boolean = StartDate.HasValue

      '  Set the value against the Data Model...
      StartDate = If(value = True, Date.Now.Date, CType(Nothing, Date?))

      ' StartDate_Visible depends on whether a date exists, so it is notified together with the
      ' flag.
      RaisePropertyChanged(NameOf(StartDate_IsChecked))
      RaisePropertyChanged(NameOf(StartDate_Visible))

      ' The old value passed here is whether a date existed before the change, not the date
      ' itself.
      PropertyModified(NameOf(StartDate_IsChecked), oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Follows the same visibility rules as the other fields, with the absence of a date treated as
  ''' empty in View mode.
  ''' </summary>
  Public Overrides ReadOnly Property StartDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(StartDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Unchecked
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Checked
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              If Not StartDate.HasValue Then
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


#End Region ' GroupMemberViewModel - Properties - Activity - Start Date

#Region " GroupMemberViewModel - Properties - Activity - Status "

  ''' <summary>
  ''' The first matching case wins, and a status outside the listed members produces an empty
  ''' string. Several display texts differ from the member names, e.g. Waiting shows as "Waiting
  ''' List" and SubmittedAudition as "Submitted For Audition".
  ''' </summary>
  Public Overloads ReadOnly Property Status_Formatted As String
    Get
      Dim tmpValue As String = ""

      If UserGetFormattedValue(NameOf(Status), tmpValue) = False Then
        Select Case Status
          Case Nothing : tmpValue = ""
          Case GroupMemberModel.StatusEnum.Active : tmpValue = "Active"
          Case GroupMemberModel.StatusEnum.Cancelled : tmpValue = "Cancelled Application"
          Case GroupMemberModel.StatusEnum.OfferDeclined : tmpValue = "Offer Declined"
          Case GroupMemberModel.StatusEnum.Evaluating : tmpValue = "Evaluating"
          Case GroupMemberModel.StatusEnum.ModificationRequested : tmpValue = "Modification Requested"
          Case GroupMemberModel.StatusEnum.Offered : tmpValue = "Offered"
          Case GroupMemberModel.StatusEnum.RequestedCancellation : tmpValue = "Requested Cancellation"
          Case GroupMemberModel.StatusEnum.SubmittedAudition : tmpValue = "Submitted For Audition"
          Case GroupMemberModel.StatusEnum.ValidationRequired : tmpValue = "Validation Required"
          Case GroupMemberModel.StatusEnum.Waiting : tmpValue = "Waiting List"
          Case GroupMemberModel.StatusEnum.Progressing : tmpValue = "Progressing"
          Case Else
            tmpValue = ""
        End Select
      End If

      Return tmpValue
    End Get
  End Property



  ''' <summary>
  ''' In View mode, a Status equal to "" under VB string comparison hides the field.
  ''' </summary>
  Public Overrides ReadOnly Property Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Status))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Unchecked
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Checked
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              If Status = "" Then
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
  ''' Visibility for this status option is decided only by the user hook, keyed by a literal name.
  ''' Checked and Unchecked both show it, regardless of ViewMode or the current Status.
  ''' </summary>
  Public ReadOnly Property Status_ValidationRequired_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Status_ValidationRequired")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Unchecked : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Checked : Return True
        Case Else : Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Works like Status_ValidationRequired_Visible, keyed by "Status_Waiting"; only Hide or an
  ''' unrecognised result from the hook hides it.
  ''' </summary>
  Public ReadOnly Property Status_Waiting_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Status_Waiting")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Unchecked : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Checked : Return True
        Case Else : Return False
      End Select
    End Get
  End Property

#End Region ' GroupMemberViewModel - Properties - Activity - Status

End Class
