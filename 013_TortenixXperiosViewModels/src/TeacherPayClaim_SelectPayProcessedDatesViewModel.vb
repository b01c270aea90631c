' Wraps one pay-processed date record as a list row with a nullable date, plus its display text,
' label, tooltip, checkbox form and visibility. Reads and writes go through the ItemModel, and
' writes go through the PayClaimProcessed setter. That setter raises change notifications, marks
' the model, this view model and (when attached) the parent collection as modified, and reports
' the old value through PropertyModified. The checkbox property maps ticked to today's date and
' unticked to no date, reusing that same setter. The constructor wires the row to its parent
' collection and, when asked, adds it to the collection's VmList.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Public Class TeacherPayClaim_SelectPayProcessedDatesViewModel
  Inherits ListItemBaseViewModel

#Region "Constructors"

  ''' <summary>
  ''' Casts the base class's ParentListCollection to this row's collection type; it is Nothing in
  ''' design mode because the constructor skips the assignment there.
  ''' </summary>
  Public ReadOnly Property ParentCollection() As TeacherPayClaim_SelectPayProcessedDatesViewModelCollection
    Get
      Return ParentListCollection
    End Get
  End Property


  Public Property ItemModel As TeacherPayClaim_SelectPayProcessedDatesModel
    Get
      Return ItemModelBase
    End Get
    Set(value As TeacherPayClaim_SelectPayProcessedDatesModel)
      ItemModelBase = value
    End Set
  End Property
#End Region

  Public ReadOnly Property PayClaimProcessed_Formatted As String
    Get

      Dim result As String = ""

      ' A user-defined format takes priority when UserGetFormattedValue returns True; otherwise an
      ' empty date stays an empty string.
      If UserGetFormattedValue("PayClaimProcessed", result) = False Then
        If (PayClaimProcessed Is Nothing) = False Then
          ' Formats as two-digit day, abbreviated month name in the current UI culture, then
          ' two-digit year, separated by hyphens.
          result = String.Format(
            Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PayClaimProcessed)
        End If
      End If

      Return result
    End Get
  End Property

  <VSEditor("tblTeacherPayClaim", "PayClaimProcessed")>
  Public Property PayClaimProcessed() As Nullable(Of Date)
    Get
      If Bootstrapper.IsDesignMode Then
        ' In design mode a fixed sample date is returned so designers have a value to render.
        Return CDate("01-Jan-2000")
      ElseIf (ItemModel Is Nothing) = False Then
        If ItemModel.PayClaimProcessed Is Nothing = False Then
          Return ItemModel.PayClaimProcessed
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Nullable(Of Date))
      ' With no ItemModel the assignment is silently ignored, and no modified flags are set.
      If (ItemModel Is Nothing) = False Then
        ' The old value is captured before the change so PropertyModified can receive it
        ' afterwards.
        Dim OldValue As Nullable(Of Date) = ItemModel.PayClaimProcessed

        'set value in model
        If Me.ChangePropertyValue(ItemModel.PayClaimProcessed, value, "PayClaimProcessed") Then
          'if value has changed then raise property changed event
          Me.RaisePropertyChanged("PayClaimProcessed")
          Me.RaisePropertyChanged("PayClaimProcessed_Formatted")
          Me.RaisePropertyChanged("PayClaimProcessed_Visible")
        End If

        'flag model as updated (whether it has or not)
        ItemModel.MarkAsModified()
        ' Only rows attached to (added to) the parent's VmList flag the collection as modified.
        If Attached Then
          'flag parent collection as updated
          Me.ParentCollection.Modified = True
        End If
        'flag view model as updated
        Modified = True

        Me.PropertyModified(Of Nullable(Of Date))(
          "PayClaimProcessed", OldValue, True)


      End If
    End Set
  End Property

  Public ReadOnly Property PayClaimProcessed_Label As String
    Get

      Dim result As String = ""

      ' A user-defined label wins; otherwise the language lookup is used, with the English text as
      ' its fallback.
      If UserGetLabelDsc("PayClaimProcessed", result) = False Then
        result = XperiosLanguage.GetLanguageString("PayClaimProcessed", "Pay Claim Processed")
      End If

      Return result
    End Get
  End Property

  Public Overloads Property PayClaimProcessed_IsChecked As Boolean
    Get
      If PayClaimProcessed Is Nothing Then
        Return False
      Else
        Return True
      End If
    End Get
    Set(value As Boolean)

      ' The previous checked state is read before the date is changed, since the setter below
      ' updates PayClaimProcessed immediately.
      Dim OldValue As Boolean = (PayClaimProcessed Is Nothing) = False
      Dim newValue As Nullable(Of Date)

      If value = True Then
        ' Ticking stores today's date with the time part stripped; unticking clears the date.
        newValue = Now.Date
      Else
        newValue = Nothing
      End If

      ' Going through the PayClaimProcessed setter keeps its notifications and modified flagging
      ' in one place.
      Me.PayClaimProcessed = newValue
      Me.RaisePropertyChanged("PayClaimProcessed_IsChecked")
      Me.RaisePropertyChanged("PayClaimProcessed_Visible")

      Me.PropertyModified(Of Boolean)(
            "PayClaimProcessed_IsChecked", OldValue, True)
    End Set
  End Property

  Public ReadOnly Property PayClaimProcessed_Visible As Boolean
    Get
      ' Explicit Hide or Show from user code wins. When neither is specified, Basic view mode
      ' hides rows with no date and every other mode shows them. Any other enum value hides the
      ' row.
      Select Case UserCodeCheckVisibility("PayClaimProcessed")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModes.Basic Then
            If PayClaimProcessed Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PayClaimProcessed_ToolTip As String
    Get
      Dim ToolTipDsc As String

      ToolTipDsc = UserDefinedToolTip("PayClaimProcessed")

      ' An empty user tooltip falls back to the language string.
      If ToolTipDsc = "" Then
        ToolTipDsc = XperiosLanguage.GetLanguageString("PayClaimProcessed_ToolTip", "Enter Pay Claim Processed")
      End If

      Return ToolTipDsc
    End Get
  End Property


  Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
    Get
      ' The row finds its root through the parent collection, so a row without a parent has no
      ' root.
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.RootViewModel
      End If
    End Get
  End Property


#Region "Constructors"
  Public Sub New(ParentCollection As TeacherPayClaim_SelectPayProcessedDatesViewModelCollection,
                 Attach As Boolean)

    ' Design mode skips all parent wiring, leaving ParentCollection as Nothing.
    If Bootstrapper.IsDesignMode = False Then
      Me.ParentListCollection = ParentCollection
      Me.Attached = Attach
      ' Attaching adds the row to the parent's VmList here, so callers must not add it a second
      ' time.
      If Attach Then Me.ParentCollection.VmList.Add(Me)
    End If
    Me.ItemTypeDsc = "TeacherPayClaim_SelectPayProcessedDatess"
    ' This runs before any object initializer assigns ItemModel, so initialisation cannot depend
    ' on the model.
    Me.InitialiseViewModel()

  End Sub
#End Region


End Class
