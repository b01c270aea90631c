' Exposes a group member's finance fields to a form as bindable properties: invoice line IDs for
' several terms, TransferedFrom, VAT code, VAT rate and VAT value, each with visibility, label,
' tooltip, checkbox or formatted-text helpers. Reads come from ItemModel when it exists, otherwise
' from LKGroupMemberViewModel by property-name lookup, while writes go only to ItemModel. Each
' value setter raises notifications for the field and its dependent names, then flags the item,
' this view model and, when attached, the parent collection as modified. The _IsChecked properties
' mirror whether a nullable value is set, and unchecking clears the value through the main setter
' so the same change tracking runs. Visibility is decided first by UserCodeCheckVisibility and,
' only when that defers to runtime code, by ViewMode and the field's current value.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel

#Region "View Only Modes"
  ''' <summary>
  ''' Three-way decision: the user-code hook can force Hide or Show, Set_By_Forms_Runtime_Code
  ''' defers to the ViewMode rules below, and any other enum value hides the field.
  ''' </summary>
  Public Overrides ReadOnly Property Term3InvoiceLineID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Term3InvoiceLineID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Set_By_Forms_Runtime_Code
          ' In Simple view the field shows only when Term3InvoiceLineID has a value, while every
          ' other view mode shows it even when empty. For example, Simple with Nothing gives
          ' False, and any non-Simple mode with Nothing gives True.
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Simple
              If Not Term3InvoiceLineID.HasValue Then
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
  ''' The tooltip comes only from UserDefinedToolTip, and there is no built-in default text.
  ''' </summary>
  Public Overrides ReadOnly Property Term3InvoiceLineID_ToolTip As String
    Get
      Dim res As String = UserDefinedToolTip("Term3InvoiceLineID")
      ' In VB, comparing with "" is also True for Nothing, so a Nothing from UserDefinedToolTip is
      ' handed back as an empty string rather than a null reference.
      If res = "" Then
        Return ""
      End If
      Return res
    End Get
  End Property
#End Region

#Region "Finance Properties"
    ''' <summary>
    ''' The getter checks sources in a fixed order: design mode, then ItemModel, then
    ''' LKGroupMemberViewModel, and otherwise it returns Nothing.
    ''' </summary>
    Public Overrides Property Term4InvoiceLineID As Guid?
        Get
            ' In the designer a fixed constant Guid is returned, so bindings get a value without
            ' any model being loaded.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' When ItemModel exists it decides the result: a Nothing there is returned as Nothing,
            ' and LKGroupMemberViewModel is not consulted.
            If ItemModel IsNot Nothing Then
                If ItemModel.Term4InvoiceLineID IsNot Nothing Then
                    Return ItemModel.Term4InvoiceLineID
                Else
                    Return Nothing
                End If
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                ' This fallback lookup is keyed by the property-name string, so the key must stay
                ' in step with the property name if either is renamed.
                Return LKGroupMemberViewModel.GetValue(Of Guid?)("Term4InvoiceLineID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Writes reach only ItemModel. With no ItemModel the assignment has no effect, even
            ' though the getter may still return a value from LKGroupMemberViewModel.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before the change so that PropertyModified can report
                ' the previous value.
                Dim oldV As Guid? = ItemModel.Term4InvoiceLineID
                ' Notifications fire only when ChangePropertyValue returns True. Besides the field
                ' itself, they cover _Visible, whose Simple-view result depends on HasValue, and
                ' the LK property paired with this ID.
                If ChangePropertyValue(ItemModel.Term4InvoiceLineID, value, "Term4InvoiceLineID") Then
                    RaisePropertyChanged("Term4InvoiceLineID")
                    RaisePropertyChanged("Term4InvoiceLineID_Visible")
                    RaisePropertyChanged("Term4InvoiceLineID_Term4InvoiceLineIDLK")
                End If
                ' The modified flags below are set on every assignment, even when
                ' ChangePropertyValue reports no change. Assigning the same value again therefore
                ' still marks the item and the view model as modified.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this view model is attached. A
                ' detached item records the change on itself alone.
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Term4InvoiceLineID", oldV, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A user label wins when UserGetLabelDsc returns True and fills _dsc. Otherwise the language
    ''' lookup is keyed by "Term4InvoiceLineID", with "Term 4Invoice Line ID" as its default text.
    ''' </summary>
    Public Overrides ReadOnly Property Term4InvoiceLineID_Label As String
        Get
            Dim _dsc As String = ""
            If UserGetLabelDsc("Term4InvoiceLineID", _dsc) = False Then Return XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4Invoice Line ID")
            Return _dsc
        End Get
    End Property
    ''' <summary>
    ''' This is a checkbox view of the nullable field: it is checked exactly when Term4InvoiceLineID
    ''' has a value.
    ''' </summary>
    Public Overrides Property Term4InvoiceLineID_IsChecked As Boolean
        Get
            Return Term4InvoiceLineID.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The old state is read before any clearing, so PropertyModified receives the state
            ' from before the change.
            Dim oldV As Boolean = Term4InvoiceLineID.HasValue
            ' Setting True leaves the value untouched and only raises notifications. For example,
            ' with Term4InvoiceLineID empty, setting True still leaves the getter returning False
            ' until a value is assigned elsewhere.
            If value = False Then
                ' Clearing goes through the main setter, so ItemModel, the modified flags and the
                ' field's own notifications are updated before the checkbox notifications below.
                Term4InvoiceLineID = Nothing
            End If
            ' These notifications and PropertyModified run for both True and False, even when
            ' nothing changed.
            RaisePropertyChanged("Term4InvoiceLineID_IsChecked")
            RaisePropertyChanged("Term4InvoiceLineID_Visible")
            PropertyModified("Term4InvoiceLineID_IsChecked", oldV, True)
            Return
        End Set
    End Property

    ''' <summary>
    ''' Uses the same decision as Term3InvoiceLineID_Visible, but the Simple-view test is on
    ''' Term4InvoiceLineID.HasValue.
    ''' </summary>
    Public Overrides ReadOnly Property Term4InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Set_By_Forms_Runtime_Code
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            If Not Term4InvoiceLineID.HasValue Then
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
    ''' A Nothing from UserDefinedToolTip is normalised to an empty string, as in the Term3 tooltip.
    ''' </summary>
    Public Overrides ReadOnly Property Term4InvoiceLineID_ToolTip() As String
        Get
            Dim res As String = UserDefinedToolTip("Term4InvoiceLineID")
            If res = "" Then Return ""
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Follows the same read order as Term4InvoiceLineID: design-mode constant, then ItemModel,
    ''' then a LKGroupMemberViewModel lookup by "Term5InvoiceLineID".
    ''' </summary>
    Public Overrides Property Term5InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Term5InvoiceLineID IsNot Nothing Then
                    Return ItemModel.Term5InvoiceLineID
                Else
                    Return Nothing
                End If
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                Return LKGroupMemberViewModel.GetValue(Of Guid?)("Term5InvoiceLineID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Writes only to ItemModel. Notifications depend on ChangePropertyValue, while the
            ' modified flags and PropertyModified run on every assignment.
            If ItemModel IsNot Nothing Then
                Dim oldV As Guid? = ItemModel.Term5InvoiceLineID
                If ChangePropertyValue(ItemModel.Term5InvoiceLineID, value, "Term5InvoiceLineID") Then
                    RaisePropertyChanged("Term5InvoiceLineID")
                    RaisePropertyChanged("Term5InvoiceLineID_Visible")
                    RaisePropertyChanged("Term5InvoiceLineID_Term5InvoiceLineIDLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Term5InvoiceLineID", oldV, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Falls back to the language string for "Term5InvoiceLineID", with default text "Term 5Invoice
    ''' Line ID", when no user label is supplied.
    ''' </summary>
    Public Overrides ReadOnly Property Term5InvoiceLineID_Label As String
        Get
            Dim _dsc As String = ""
            If UserGetLabelDsc("Term5InvoiceLineID", _dsc) = False Then Return XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5Invoice Line ID")
            Return _dsc
        End Get
    End Property
    ''' <summary>
    ''' The box is checked when Term5InvoiceLineID has a value. Unchecking clears it through the
    ''' setter, and checking changes no data.
    ''' </summary>
    Public Overrides Property Term5InvoiceLineID_IsChecked As Boolean
        Get
            Return Term5InvoiceLineID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldV As Boolean = Term5InvoiceLineID.HasValue
            If value = False Then
                Term5InvoiceLineID = Nothing
            End If
            RaisePropertyChanged("Term5InvoiceLineID_IsChecked")
            RaisePropertyChanged("Term5InvoiceLineID_Visible")
            PropertyModified("Term5InvoiceLineID_IsChecked", oldV, True)
            Return
        End Set
    End Property

    ''' <summary>
    ''' In Simple view an empty Term5InvoiceLineID is hidden, and other modes show it. A Hide or
    ''' Show from the user-code hook overrides both.
    ''' </summary>
    Public Overrides ReadOnly Property Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Set_By_Forms_Runtime_Code
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            If Not Term5InvoiceLineID.HasValue Then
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
    ''' Returns the user-defined tooltip, with Nothing turned into an empty string.
    ''' </summary>
    Public Overrides ReadOnly Property Term5InvoiceLineID_ToolTip() As String
        Get
            Dim res As String = UserDefinedToolTip("Term5InvoiceLineID")
            If res = "" Then Return ""
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Follows the same read order and write-only-to-ItemModel rule as the other invoice line IDs,
    ''' keyed on "Term6InvoiceLineID".
    ''' </summary>
    Public Overrides Property Term6InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.Term6InvoiceLineID IsNot Nothing Then
                    Return ItemModel.Term6InvoiceLineID
                Else
                    Return Nothing
                End If
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                Return LKGroupMemberViewModel.GetValue(Of Guid?)("Term6InvoiceLineID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' When this returns True the setter raises notifications for Term6InvoiceLineID, its
            ' _Visible and its LK companion. The modified flags are set regardless of the result.
            If ItemModel IsNot Nothing Then
                Dim oldV As Guid? = ItemModel.Term6InvoiceLineID
                If ChangePropertyValue(ItemModel.Term6InvoiceLineID, value, "Term6InvoiceLineID") Then
                    RaisePropertyChanged("Term6InvoiceLineID")
                    RaisePropertyChanged("Term6InvoiceLineID_Visible")
                    RaisePropertyChanged("Term6InvoiceLineID_Term6InvoiceLineIDLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("Term6InvoiceLineID", oldV, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Uses the user label when present, otherwise the language string with default text "Term
    ''' 6Invoice Line ID".
    ''' </summary>
    Public Overrides ReadOnly Property Term6InvoiceLineID_Label As String
        Get
            Dim _dsc As String = ""
            If UserGetLabelDsc("Term6InvoiceLineID", _dsc) = False Then Return XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6Invoice Line ID")
            Return _dsc
        End Get
    End Property
    ''' <summary>
    ''' Setting False clears Term6InvoiceLineID through its setter, while setting True changes no
    ''' data.
    ''' </summary>
    Public Overrides Property Term6InvoiceLineID_IsChecked As Boolean
        Get
            Return Term6InvoiceLineID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldV As Boolean = Term6InvoiceLineID.HasValue
            If value = False Then
                Term6InvoiceLineID = Nothing
            End If
            RaisePropertyChanged("Term6InvoiceLineID_IsChecked")
            RaisePropertyChanged("Term6InvoiceLineID_Visible")
            PropertyModified("Term6InvoiceLineID_IsChecked", oldV, True)
            Return
        End Set
    End Property

    ''' <summary>
    ''' Visibility follows the user-code hook first, then in Simple view depends on
    ''' Term6InvoiceLineID.HasValue.
    ''' </summary>
    Public Overrides ReadOnly Property Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Set_By_Forms_Runtime_Code
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            If Not Term6InvoiceLineID.HasValue Then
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
    ''' Returns the user-defined tooltip, with Nothing turned into an empty string.
    ''' </summary>
    Public Overrides ReadOnly Property Term6InvoiceLineID_ToolTip() As String
        Get
            Dim res As String = UserDefinedToolTip("Term6InvoiceLineID")
            If res = "" Then Return ""
            Return res
        End Get
    End Property

    ''' <summary>
    ''' Follows the same pattern as the invoice line IDs, except that the setter raises only
    ''' TransferedFrom and TransferedFrom_Visible, with no LK companion name.
    ''' </summary>
    Public Overrides Property TransferedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.TransferedFrom IsNot Nothing Then
                    Return ItemModel.TransferedFrom
                Else
                    Return Nothing
                End If
            ElseIf LKGroupMemberViewModel IsNot Nothing Then
                Return LKGroupMemberViewModel.GetValue(Of Guid?)("TransferedFrom")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldV As Guid? = ItemModel.TransferedFrom
                If ChangePropertyValue(ItemModel.TransferedFrom, value, "TransferedFrom") Then
                    RaisePropertyChanged("TransferedFrom")
                    RaisePropertyChanged("TransferedFrom_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("TransferedFrom", oldV, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Uses the user label when present, otherwise the language string keyed "TransferedFrom" with
    ''' default text "Transfered From".
    ''' </summary>
    Public Overrides ReadOnly Property TransferedFrom_Label As String
        Get
            Dim _dsc As String = ""
            If UserGetLabelDsc("TransferedFrom", _dsc) = False Then Return XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            Return _dsc
        End Get
    End Property
    ''' <summary>
    ''' The box is checked exactly when TransferedFrom has a value. Unchecking routes Nothing
    ''' through the TransferedFrom setter so the usual change tracking runs.
    ''' </summary>
    Public Overrides Property TransferedFrom_IsChecked As Boolean
        Get
            Return TransferedFrom.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldV As Boolean = TransferedFrom.HasValue
            If value = False Then
                TransferedFrom = Nothing
            End If
            RaisePropertyChanged("TransferedFrom_IsChecked")
            RaisePropertyChanged("TransferedFrom_Visible")
            PropertyModified("TransferedFrom_IsChecked", oldV, True)
            Return
        End Set
    End Property

    ''' <summary>
    ''' In Simple view, TransferedFrom shows only when it has a value.
    ''' </summary>
    Public Overrides ReadOnly Property TransferedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Set_By_Forms_Runtime_Code
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            If Not TransferedFrom.HasValue Then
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
    ''' Unlike the Guid checkboxes, checking this box assigns a value by selecting the first entry
    ''' of AvailableVATCodeLK through VATCode_VATCodeLK.
    ''' </summary>
    Public Overrides Property VATCode_IsChecked As Boolean
        Get
            Return VATCode.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldV As Boolean = VATCode.HasValue
            If value = False Then
                VATCode = Nothing
            Else
                ' With no available codes the user sees a message and VATCode is left as it was.
                ' If it was empty, the getter therefore keeps returning False.
                If AvailableVATCodeLK.Count = 0 Then
                    DisplayMessage("Select " & VATCode_Label, "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
                Else
                    ' Entry 0 is taken every time the box is set to True, which replaces any code
                    ' already selected.
                    VATCode_VATCodeLK = AvailableVATCodeLK(0)
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If
            End If
            ' These notifications and PropertyModified run in all three branches, including the
            ' empty-list message branch.
            RaisePropertyChanged("VATCode_IsChecked")
            RaisePropertyChanged("VATCode_Visible")
            PropertyModified("VATCode_IsChecked", oldV, True)
            Return
        End Set
    End Property



    ''' <summary>
    ''' The text comes from the user hook first. Otherwise VATRate is formatted with a plain "{0}"
    ''' under the current culture, so a rate of 20 gives "20" and no percent sign is added.
    ''' </summary>
    Public ReadOnly Property VATRate_Formatted As String
        Get
            Dim FormatedValue As String = ""
            If UserGetFormattedValue("VATRate", FormatedValue) = False Then
                FormatedValue = String.Format("{0}", VATRate)
            End If
            Return FormatedValue
        End Get
    End Property



    ''' <summary>
    ''' Follows the same decision as the other visibility properties, but the Simple-view test is
    ''' VATRate = 0 rather than HasValue. A zero rate is hidden in Simple view and any nonzero rate
    ''' is shown.
    ''' </summary>
    Public Overrides ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Set_By_Forms_Runtime_Code
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            If VATRate = 0 Then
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
    ''' "{0:c}" formats VATValue as currency using the current culture's symbol and decimal places.
    ''' It is used only when UserGetFormattedValue returns False.
    ''' </summary>
    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim FormatedValue As String = ""
            If UserGetFormattedValue("VATValue", FormatedValue) = False Then
                FormatedValue = String.Format("{0:c}", VATValue)
            End If
            Return FormatedValue
        End Get
    End Property



    ''' <summary>
    ''' In Simple view a VATValue of exactly 0 is hidden, and any other mode shows it. A Hide or
    ''' Show from the user-code hook takes precedence.
    ''' </summary>
    Public Overrides ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Set_By_Forms_Runtime_Code
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Simple
                            If VATValue = 0 Then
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

End Class
