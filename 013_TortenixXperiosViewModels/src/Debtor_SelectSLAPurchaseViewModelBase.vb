' Wraps one Debtor_SelectSLAPurchaseModel as a row of a
' Debtor_SelectSLAPurchaseViewModelCollection. Each model field is exposed as a bindable property,
' with _Label, _ToolTip, _Visible and sometimes _Formatted and _IsChecked companions computed on
' every read. Getters read straight from ItemModel. Setters write through ChangePropertyValue,
' raise change notifications for the field and its dependent companions, and then flag the model,
' this row and, when attached, the parent collection as modified. In design mode getters return
' fixed sample values and the constructor skips wiring the row to its parent.
Option Strict On
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ClientEndPoint
Imports DataProxy = Tortenix.Xperios.DataProxy.ExchangeProxyInstance
Imports System.Text.Json


'
' Property Viewmodel wrapper for the Debtor_SelectSLAPurchaseViewModel Model
' This Viewmodel inherits from a ListItemBaseViewmodel
'
Partial Public Class Debtor_SelectSLAPurchaseViewModel
  Inherits ListItemBaseViewModel


#Region "Declarations"
  ''' <summary>
  ''' Typed view of the base field ParentListCollection, used by every setter and by RootViewModel.
  ''' CType passes Nothing through, which is the case for a row built in design mode. It throws
  ''' InvalidCastException if the base field holds some other collection type.
  ''' </summary>
  Public ReadOnly Property ParentCollection() As Debtor_SelectSLAPurchaseViewModelCollection
    Get
      Return CType(ParentListCollection, Debtor_SelectSLAPurchaseViewModelCollection)
    End Get
  End Property


  ''' <summary>
  ''' Shadows hides the base member of the same name so callers get the typed model. Storage stays
  ''' in ItemModelBase, so base-class code and this property read and write the same object.
  ''' </summary>
  Public Shadows Property ItemModel As Debtor_SelectSLAPurchaseModel
    Get
      ' The cast throws InvalidCastException if base code stored a different model type. Nothing
      ' passes through, and every field getter and setter below checks for it before touching the
      ' model.
      Return CType(ItemModelBase, Debtor_SelectSLAPurchaseModel)
    End Get
    Set(value As Debtor_SelectSLAPurchaseModel)
      ItemModelBase = value
    End Set
  End Property

#End Region

#Region "Properties"

  '
  ' Property wrapper For AcademicYear
  '

  <VSEditor("tblPurchase", "AcademicYear")>
  Public Property AcademicYear() As System.Nullable(Of System.Guid)
    Get
      ' Design-time surfaces get a fixed GUID so the field renders without a model to read from.
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' A missing model and an empty AcademicYear both end in the same Nothing, so bindings cannot
      ' tell an unloaded row from a blank field.
      If ItemModel IsNot Nothing Then
        If ItemModel.AcademicYear.HasValue = True Then
          Return ItemModel.AcademicYear
        End If
      End If
      Return Nothing
    End Get
    Set(value As System.Nullable(Of System.Guid))
      ' Without a model the assignment is dropped silently: no notification, no modified flags and
      ' no PropertyModified entry.
      If ItemModel IsNot Nothing Then
        ' Save old value
        Dim oldval As System.Nullable(Of System.Guid)
        ' oldval is read before ChangePropertyValue writes the model, so PropertyModified later
        ' receives the value from before the edit.
        oldval = ItemModel.AcademicYear
        ' Update property
        If ChangePropertyValue(Of System.Nullable(Of System.Guid))(ItemModel.AcademicYear, value, "AcademicYear") = True Then

          ' Let UI know property has changed
          RaisePropertyChanged("AcademicYear")
          ' AcademicYear_Visible depends on whether AcademicYear has a value, so it is
          ' re-announced with every real change. Otherwise a view in Normal mode would keep
          ' showing or hiding the field on stale state.
          RaisePropertyChanged("AcademicYear_Visible")
        End If
        ' Mark the model as modified (required to track changes)
        ItemModel.MarkAsModified()
        ' Mark list as modified
        If Me.Attached = True Then
          ' The flagging steps around this sit outside the ChangePropertyValue test. Assigning an
          ' identical value therefore still marks the model, this row and an attached parent list
          ' as modified. Rows built with Attach False never flag the list.
          Me.ParentCollection.Modified = True
        End If
        ' Mark this viewmodel as modified
        Me.Modified = True
        ' Mark property as modified (deprecated)
        Me.PropertyModified(Of System.Nullable(Of System.Guid))("AcademicYear", oldval, True)
      End If
    End Set
  End Property


  ' Automatic Label property code
  Public ReadOnly Property AcademicYear_Label() As String
    Get
      Dim LabelDsc = ""
      ' UserGetLabelDsc gets the first chance to supply the caption. Only when it returns False is
      ' the text looked up in XperiosLanguage under the field name, with the given English text as
      ' the default. Every _Label property in the class follows this order.
      If UserGetLabelDsc("AcademicYear", LabelDsc) = False Then
        LabelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
      End If
      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' The checkbox state is not stored. It reads True exactly when AcademicYear has a value, so any
  ''' assignment to AcademicYear also changes what this getter returns.
  ''' </summary>
  Public Property AcademicYear_IsChecked() As Boolean
    Get
      Return AcademicYear.HasValue
    End Get
    Set(value As Boolean)
      Dim oldval As Boolean
      oldval = AcademicYear.HasValue

      If value = False Then
        ' Clear value
        AcademicYear = Nothing
      Else
        AcademicYear = Nothing
      End If
      ' The AcademicYear setter never announces AcademicYear_IsChecked, so it is raised here.
      ' Without it, a bound checkbox would keep its old state.
      RaisePropertyChanged("AcademicYear_IsChecked")
      RaisePropertyChanged("AcademicYear_Visible")
      ' This entry is recorded under the _IsChecked name using the HasValue from before the
      ' assignment. It is separate from the entry the AcademicYear setter records for the value
      ' itself.
      Me.PropertyModified(Of Boolean)("AcademicYear_IsChecked", oldval, True)
    End Set
  End Property


  ' Automatic Visible property code
  Public ReadOnly Property AcademicYear_Visible() As Boolean
    Get
      ' Visibility is decided in layers. UserCodeCheckVisibility may force Hide or Show. When it
      ' returns Notspecified, Normal view mode hides an empty AcademicYear and shows a filled one,
      ' while every other view mode shows the field. For example, a row with no AcademicYear gives
      ' False in Normal mode and True in any other mode.
      Select Case UserCodeCheckVisibility("AcademicYear")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If ViewMode = Enums.ViewModeEnum.Normal Then
            If AcademicYear.HasValue = False Then
              Return False
            Else
              Return True
            End If
          End If
          ' Reached for every view mode other than Normal, so fields stay visible there even when
          ' they hold nothing.
          Return True
        ' Any CheckVisibilityEnum value other than the three handled above hides the field.
        Case Else
          Return False
      End Select
    End Get
  End Property


  ' Automatic ToolTip property code
  Public ReadOnly Property AcademicYear_ToolTip() As String
    Get
      ' A non-empty UserDefinedToolTip result wins. VB's = "" comparison also treats Nothing as
      ' empty, so a null result falls back to the language string keyed AcademicYear_ToolTip.
      Dim ToolTip = UserDefinedToolTip("AcademicYear")
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
      Return ToolTip
    End Get
  End Property


  '
  ' Property wrapper For AcademicYearNo
  '

  <VSEditor("tblAcademicYear", "AcademicYearNo")>
  Public Property AcademicYearNo() As Int32
    Get
      ' The design-mode sample is 1, so the designer shows a non-zero number that the Normal-mode
      ' visibility rule would not hide.
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.AcademicYearNo
      Else
        ' A row without a model reads as 0, which AcademicYearNo_Visible cannot tell apart from a
        ' stored zero.
        Return 0
      End If
    End Get
    Set(value As Int32)
      ' Same write path as AcademicYear. Because Int32 is not nullable, the model always holds a
      ' number, and only a value that ChangePropertyValue reports as changed raises
      ' AcademicYearNo.
      If ItemModel IsNot Nothing Then
        ' Save old value
        Dim oldval As Int32
        oldval = ItemModel.AcademicYearNo
        ' Update property
        If ChangePropertyValue(Of Int32)(ItemModel.AcademicYearNo, value, "AcademicYearNo") = True Then

          ' Let UI know property has changed
          RaisePropertyChanged("AcademicYearNo")
        End If
        ' Mark the model as modified (required to track changes)
        ItemModel.MarkAsModified()
        ' Mark list as modified
        If Me.Attached = True Then
          ' ParentCollection is the typed cast of the base list field. Only rows created with
          ' Attach True reach this assignment.
          Me.ParentCollection.Modified = True
        End If
        ' Mark this viewmodel as modified
        Me.Modified = True
        ' Mark property as modified (deprecated)
        Me.PropertyModified(Of Int32)("AcademicYearNo", oldval, True)
      End If
    End Set
  End Property


  ' Automatic Label property code
  Public ReadOnly Property AcademicYearNo_Label() As String
    Get
      Dim LabelDsc = ""
      If UserGetLabelDsc("AcademicYearNo", LabelDsc) = False Then
        ' Falls back to "Academic Year No" when neither a user label nor a language entry exists.
        LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
      End If
      Return LabelDsc
    End Get
  End Property

  ' Automatic Visible property code
  Public ReadOnly Property AcademicYearNo_Visible() As Boolean
    Get
      ' Same layering as AcademicYear_Visible, but emptiness here means zero. With no user
      ' override in Normal mode, AcademicYearNo 0, or a missing model, hides the field, and 1 or
      ' any other non-zero number shows it.
      Select Case UserCodeCheckVisibility("AcademicYearNo")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If ViewMode = Enums.ViewModeEnum.Normal Then
            If AcademicYearNo = 0 Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ' Automatic ToolTip property code
  Public ReadOnly Property AcademicYearNo_ToolTip() As String
    Get
      Dim ToolTip = UserDefinedToolTip("AcademicYearNo")
      ' User tooltip first, then the language string keyed AcademicYearNo_ToolTip with "Enter
      ' Academic Year No" as the default.
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("AcademicYearNo_ToolTip", "Enter Academic Year No")
      Return ToolTip
    End Get
  End Property


  '
  ' Property wrapper For AcademicYearTerm
  '

  <VSEditor("tblAcademicYearTerm", "AcademicYearTerm")>
  Public Property AcademicYearTerm() As System.Nullable(Of System.Guid)
    Get
      ' Fixed GUID for design time, the same shape as AcademicYear.
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        If ItemModel.AcademicYearTerm.HasValue = True Then
          Return ItemModel.AcademicYearTerm
        End If
      End If
      ' Reached both when there is no model and when the model's AcademicYearTerm is empty.
      Return Nothing
    End Get
    Set(value As System.Nullable(Of System.Guid))
      ' Same write path as AcademicYear: capture the old value, write through ChangePropertyValue,
      ' announce on change, then flag model, row and an attached list.
      If ItemModel IsNot Nothing Then
        ' Save old value
        Dim oldval As System.Nullable(Of System.Guid)
        oldval = ItemModel.AcademicYearTerm
        ' Update property
        If ChangePropertyValue(Of System.Nullable(Of System.Guid))(ItemModel.AcademicYearTerm, value, "AcademicYearTerm") = True Then

          ' Let UI know property has changed
          RaisePropertyChanged("AcademicYearTerm")
          ' Announced because AcademicYearTerm_Visible in Normal mode depends on HasValue.
          RaisePropertyChanged("AcademicYearTerm_Visible")
        End If
        ' Mark the model as modified (required to track changes)
        ItemModel.MarkAsModified()
        ' Mark list as modified
        If Me.Attached = True Then
          ' Skipped for detached rows, so their edits leave the parent collection's Modified flag
          ' alone.
          Me.ParentCollection.Modified = True
        End If
        ' Mark this viewmodel as modified
        Me.Modified = True
        ' Mark property as modified (deprecated)
        Me.PropertyModified(Of System.Nullable(Of System.Guid))("AcademicYearTerm", oldval, True)
      End If
    End Set
  End Property


  ' Automatic Label property code
  Public ReadOnly Property AcademicYearTerm_Label() As String
    Get
      Dim LabelDsc = ""
      If UserGetLabelDsc("AcademicYearTerm", LabelDsc) = False Then
        ' Default caption "Academic Year Term". AcademicYearTermDsc_Label uses the same default,
        ' so both fields read alike unless user labels or language entries differ.
        LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
      End If
      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Checked exactly when AcademicYearTerm currently has a value. There is no separate stored flag.
  ''' </summary>
  Public Property AcademicYearTerm_IsChecked() As Boolean
    Get
      Return AcademicYearTerm.HasValue
    End Get
    Set(value As Boolean)
      Dim oldval As Boolean
      oldval = AcademicYearTerm.HasValue

      If value = False Then
        ' Clear value
        AcademicYearTerm = Nothing
      Else
        AcademicYearTerm = Nothing
      End If
      ' Raised here because the AcademicYearTerm setter does not announce the _IsChecked
      ' companion.
      RaisePropertyChanged("AcademicYearTerm_IsChecked")
      RaisePropertyChanged("AcademicYearTerm_Visible")
      ' Records the pre-assignment HasValue under the _IsChecked name.
      Me.PropertyModified(Of Boolean)("AcademicYearTerm_IsChecked", oldval, True)
    End Set
  End Property


  ' Automatic Visible property code
  Public ReadOnly Property AcademicYearTerm_Visible() As Boolean
    Get
      ' User override first. Then, in Normal mode only, an empty AcademicYearTerm hides the field.
      Select Case UserCodeCheckVisibility("AcademicYearTerm")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If ViewMode = Enums.ViewModeEnum.Normal Then
            If AcademicYearTerm.HasValue = False Then
              Return False
            Else
              Return True
            End If
          End If
          ' Non-Normal view modes show the field whether or not it has a value.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ' Automatic ToolTip property code
  Public ReadOnly Property AcademicYearTerm_ToolTip() As String
    Get
      ' Tooltip key is AcademicYearTerm_ToolTip, and an empty or null user tooltip falls through
      ' to it.
      Dim ToolTip = UserDefinedToolTip("AcademicYearTerm")
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("AcademicYearTerm_ToolTip", "Enter Academic Year Term")
      Return ToolTip
    End Get
  End Property


  '
  ' Property wrapper For AcademicYearTermDsc
  '

  <VSEditor("tblAcademicYearTerm", "AcademicYearTermDsc", MaxLength:=50)>
  Public Property AcademicYearTermDsc() As String
    Get
      ' Design mode returns literal text naming the field, so the designer shows which binding a
      ' control uses.
      If Bootstrapper.IsDesignMode Then Return "(AcademicYearTermDsc Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.AcademicYearTermDsc
      Else
        ' A row without a model yields Nothing rather than "". The visibility check below still
        ' treats both as empty.
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' An assigned Nothing is ignored entirely. The model keeps its text and no flag changes, so
      ' a binding can clear this field only by writing "", not Nothing.
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          ' Save old value
          Dim oldval As String
          ' Captured before the write, so PropertyModified receives the previous description.
          oldval = ItemModel.AcademicYearTermDsc
          ' Update property
          If ChangePropertyValue(Of String)(ItemModel.AcademicYearTermDsc, value, "AcademicYearTermDsc") = True Then

            ' Let UI know property has changed
            RaisePropertyChanged("AcademicYearTermDsc")
            ' The _Visible companion is re-announced because in Normal mode it depends on whether
            ' the text is empty.
            RaisePropertyChanged("AcademicYearTermDsc_Visible")
          End If
          ' Mark the model as modified (required to track changes)
          ItemModel.MarkAsModified()
          ' Mark list as modified
          If Me.Attached = True Then
            ' Only attached rows propagate the modified state up to the collection.
            Me.ParentCollection.Modified = True
          End If
          ' Mark this viewmodel as modified
          Me.Modified = True
          ' Mark property as modified (deprecated)
          Me.PropertyModified(Of String)("AcademicYearTermDsc", oldval, True)
        End If
      End If
    End Set
  End Property


  ' Automatic Label property code
  Public ReadOnly Property AcademicYearTermDsc_Label() As String
    Get
      Dim LabelDsc = ""
      If UserGetLabelDsc("AcademicYearTermDsc", LabelDsc) = False Then
        ' Same default text as AcademicYearTerm_Label.
        LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearTermDsc", "Academic Year Term")
      End If
      Return LabelDsc
    End Get
  End Property

  ' Automatic Visible property code
  Public ReadOnly Property AcademicYearTermDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("AcademicYearTermDsc")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If ViewMode = Enums.ViewModeEnum.Normal Then
            ' VB string = treats Nothing and "" as equal. A missing model, a null description and
            ' an empty one therefore all hide the field in Normal mode.
            If AcademicYearTermDsc = "" Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ' Automatic ToolTip property code
  Public ReadOnly Property AcademicYearTermDsc_ToolTip() As String
    Get
      ' User tooltip first, otherwise the language string keyed AcademicYearTermDsc_ToolTip.
      Dim ToolTip = UserDefinedToolTip("AcademicYearTermDsc")
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("AcademicYearTermDsc_ToolTip", "Enter Academic Year Term")
      Return ToolTip
    End Get
  End Property


  '
  ' Property wrapper For Charge
  '

  ' Automatic Formatted property (for dates and decimals)
  Public ReadOnly Property Charge_Formatted() As String
    Get
      ' Formatting is layered like labels. UserGetFormattedValue may supply the text. Otherwise
      ' String.Format with "c" renders Charge as currency in the current culture, so 12.5 becomes
      ' "£12.50" under en-GB. When Charge is Nothing, the boxed argument is null and the result is
      ' an empty string.
      Dim Formatted = ""
      If UserGetFormattedValue("Charge", Formatted) = False Then
        Formatted = String.Format("{0:c}", Charge)
      End If
      Return Formatted
    End Get
  End Property

  ''' <summary>
  ''' Charge is nullable, so a row can hold "no charge" as distinct from a zero charge. The getter
  ''' passes the model value through only when it has one.
  ''' </summary>
  <VSEditor("tblActivityRateCharge", "Charge")>
  Public Property Charge() As System.Nullable(Of Decimal)
    Get
      ' The integer literal widens to Nullable(Of Decimal), giving the designer a charge of 1.
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        If ItemModel.Charge.HasValue = True Then
          Return ItemModel.Charge
        End If
      End If
      Return Nothing
    End Get
    Set(value As System.Nullable(Of Decimal))
      ' Same write path as the other fields. Nothing is a valid value here and clears the model's
      ' Charge.
      If ItemModel IsNot Nothing Then
        ' Save old value
        Dim oldval As System.Nullable(Of Decimal)
        ' Captured before the write for the PropertyModified entry.
        oldval = ItemModel.Charge
        ' Update property
        If ChangePropertyValue(Of System.Nullable(Of Decimal))(ItemModel.Charge, value, "Charge") = True Then

          ' Let UI know property has changed
          RaisePropertyChanged("Charge")
          ' Charge_Formatted is rebuilt from Charge on every read, so it must be re-announced with
          ' Charge or bound text goes stale.
          RaisePropertyChanged("Charge_Formatted")
          RaisePropertyChanged("Charge_Visible")
        End If
        ' Mark the model as modified (required to track changes)
        ItemModel.MarkAsModified()
        ' Mark list as modified
        If Me.Attached = True Then
          ' Detached rows never flag the collection.
          Me.ParentCollection.Modified = True
        End If
        ' Mark this viewmodel as modified
        Me.Modified = True
        ' Mark property as modified (deprecated)
        Me.PropertyModified(Of System.Nullable(Of Decimal))("Charge", oldval, True)
      End If
    End Set
  End Property


  ' Automatic Label property code
  Public ReadOnly Property Charge_Label() As String
    Get
      Dim LabelDsc = ""
      If UserGetLabelDsc("Charge", LabelDsc) = False Then
        ' Label falls back to "Charge" under the key Charge.
        LabelDsc = XperiosLanguage.GetLanguageString("Charge", "Charge")
      End If
      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Reads True exactly when Charge has a value.
  ''' </summary>
  Public Property Charge_IsChecked() As Boolean
    Get
      Return Charge.HasValue
    End Get
    Set(value As Boolean)
      Dim oldval As Boolean
      oldval = Charge.HasValue

      If value = False Then
        ' Clear value
      Else
      End If
      RaisePropertyChanged("Charge_IsChecked")
      RaisePropertyChanged("Charge_Visible")
      Me.PropertyModified(Of Boolean)("Charge_IsChecked", oldval, True)
    End Set
  End Property


  ' Automatic Visible property code
  Public ReadOnly Property Charge_Visible() As Boolean
    Get
      ' Same layering as the other _Visible properties, with a nullable comparison in Normal mode.
      ' Charge = 0 yields Nothing when Charge is empty, which If treats as False, so an empty
      ' Charge takes the Else branch and shows. Only a stored zero hides the field: 0 gives False,
      ' Nothing gives True and 5 gives True.
      Select Case UserCodeCheckVisibility("Charge")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If ViewMode = Enums.ViewModeEnum.Normal Then
            If Charge = 0 Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ' Automatic ToolTip property code
  Public ReadOnly Property Charge_ToolTip() As String
    Get
      ' User tooltip first, then Charge_ToolTip with "Enter Charge" as the default.
      Dim ToolTip = UserDefinedToolTip("Charge")
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Charge_ToolTip", "Enter Charge")
      Return ToolTip
    End Get
  End Property


  '
  ' Property wrapper For ChargeBasis
  '

  <VSEditor("tblActivityRate", "ChargeBasis", MaxLength:=1)>
  Public Property ChargeBasis() As String
    Get
      ' Design mode returns a literal text instead of reading the model.
      If Bootstrapper.IsDesignMode Then Return "(ActivityRateChargeBasis Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.ChargeBasis
      Else
        ' Nothing when the row has no model, which ChargeBasis_Visible treats as empty.
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' As with the other string fields, assigning Nothing changes nothing and flags nothing. Use
      ' "" to blank the value.
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          ' Save old value
          Dim oldval As String
          ' Previous basis kept for the PropertyModified call.
          oldval = ItemModel.ChargeBasis
          ' Update property
          If ChangePropertyValue(Of String)(ItemModel.ChargeBasis, value, "ChargeBasis") = True Then

            ' Let UI know property has changed
            RaisePropertyChanged("ChargeBasis")
          End If
          ' Mark the model as modified (required to track changes)
          ItemModel.MarkAsModified()
          ' Mark list as modified
          If Me.Attached = True Then
            ' Modified flag reaches the collection only for attached rows.
            Me.ParentCollection.Modified = True
          End If
          ' Mark this viewmodel as modified
          Me.Modified = True
          ' Mark property as modified (deprecated)
          Me.PropertyModified(Of String)("ChargeBasis", oldval, True)
        End If
      End If
    End Set
  End Property


  ' Automatic Label property code
  Public ReadOnly Property ChargeBasis_Label() As String
    Get
      Dim LabelDsc = ""
      If UserGetLabelDsc("ChargeBasis", LabelDsc) = False Then
        ' Caption default "Charge Basis".
        LabelDsc = XperiosLanguage.GetLanguageString("ChargeBasis", "Charge Basis")
      End If
      Return LabelDsc
    End Get
  End Property

  ' Automatic Visible property code
  Public ReadOnly Property ChargeBasis_Visible() As Boolean
    Get
      ' User override first. In Normal mode, a ChargeBasis that is Nothing or "" hides the field,
      ' and any other view mode shows it.
      Select Case UserCodeCheckVisibility("ChargeBasis")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If ViewMode = Enums.ViewModeEnum.Normal Then
            If ChargeBasis = "" Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ' Automatic ToolTip property code
  Public ReadOnly Property ChargeBasis_ToolTip() As String
    Get
      Dim ToolTip = UserDefinedToolTip("ActivityRateChargeBasis")
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ChargeBasis_ToolTip", "Enter Charge Basis")
      Return ToolTip
    End Get
  End Property


  '
  ' Property wrapper For Cost
  '

  ' Automatic Formatted property (for dates and decimals)
  Public ReadOnly Property Cost_Formatted() As String
    Get
      ' Cost is not nullable and the getter returns 0 without a model, so this always produces
      ' currency text. Under en-GB a missing or zero cost renders as "£0.00", unless
      ' UserGetFormattedValue supplies its own text.
      Dim Formatted = ""
      If UserGetFormattedValue("Cost", Formatted) = False Then
        Formatted = String.Format("{0:c}", Cost)
      End If
      Return Formatted
    End Get
  End Property

  ''' <summary>
  ''' A plain Decimal, unlike Charge, so the model cannot store "no cost". Zero stands in every case
  ''' where there is no amount.
  ''' </summary>
  <VSEditor("", "Cost")>
  Public Property Cost() As Decimal
    Get
      ' Design-time sample cost of 1.
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.Cost
      Else
        ' A row without a model reads as zero cost.
        Return 0
      End If
    End Get
    Set(value As Decimal)
      ' Same write path as the other fields. Every assignment flags the model, even one that
      ' ChangePropertyValue reports as unchanged.
      If ItemModel IsNot Nothing Then
        ' Save old value
        Dim oldval As Decimal
        ' Previous cost kept for PropertyModified.
        oldval = ItemModel.Cost
        ' Update property
        If ChangePropertyValue(Of Decimal)(ItemModel.Cost, value, "Cost") = True Then

          ' Let UI know property has changed
          RaisePropertyChanged("Cost")
          ' Cost_Formatted is derived from Cost on each read, so it is re-announced with it.
          RaisePropertyChanged("Cost_Formatted")
        End If
        ' Mark the model as modified (required to track changes)
        ItemModel.MarkAsModified()
        ' Mark list as modified
        If Me.Attached = True Then
          ' Attached rows only.
          Me.ParentCollection.Modified = True
        End If
        ' Mark this viewmodel as modified
        Me.Modified = True
        ' Mark property as modified (deprecated)
        Me.PropertyModified(Of Decimal)("Cost", oldval, True)
      End If
    End Set
  End Property


  ' Automatic Label property code
  Public ReadOnly Property Cost_Label() As String
    Get
      Dim LabelDsc = ""
      If UserGetLabelDsc("Cost", LabelDsc) = False Then
        ' Caption default "Cost".
        LabelDsc = XperiosLanguage.GetLanguageString("Cost", "Cost")
      End If
      Return LabelDsc
    End Get
  End Property

  ' Automatic Visible property code
  Public ReadOnly Property Cost_Visible() As Boolean
    Get
      ' User override first. In Normal mode a cost of exactly 0 hides the field, while a positive
      ' or negative amount shows it. Other view modes always show it.
      Select Case UserCodeCheckVisibility("Cost")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If ViewMode = Enums.ViewModeEnum.Normal Then
            If Cost = 0 Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ' Automatic ToolTip property code
  Public ReadOnly Property Cost_ToolTip() As String
    Get
      ' User tooltip first, then the language key Cost_ToolTip.
      Dim ToolTip = UserDefinedToolTip("Cost")
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")
      Return ToolTip
    End Get
  End Property


  '
  ' Property wrapper For FinishDate
  '

  ' Automatic Formatted property (for dates and decimals)
  Public ReadOnly Property FinishDate_Formatted() As String
    Get
      ' A user-supplied format wins. Otherwise text is produced only when FinishDate has a value,
      ' so an empty date gives "". The pattern gives a two-digit day, the month abbreviation of
      ' CurrentUICulture and a two-digit year, joined by hyphens. The month name follows the UI
      ' language, not CurrentCulture.
      Dim Formatted = ""
      If UserGetFormattedValue("FinishDate", Formatted) = False Then
        If FinishDate.HasValue Then Formatted = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
      End If
      Return Formatted
    End Get
  End Property

  ''' <summary>
  ''' Nullable date, so a purchase can have no finish date. Its _IsChecked companion toggles between
  ''' empty and today.
  ''' </summary>
  <VSEditor("tblPurchase", "FinishDate")>
  Public Property FinishDate() As System.Nullable(Of Date)
    Get
      ' CDate parses the fixed literal using the current culture's rules, so the designer always
      ' has a date to render.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then
        If ItemModel.FinishDate.HasValue = True Then
          Return ItemModel.FinishDate
        End If
      End If
      Return Nothing
    End Get
    Set(value As System.Nullable(Of Date))
      ' Same write path. Nothing clears the date and is stored like any other value.
      If ItemModel IsNot Nothing Then
        ' Save old value
        Dim oldval As System.Nullable(Of Date)
        ' Previous date kept for PropertyModified.
        oldval = ItemModel.FinishDate
        ' Update property
        If ChangePropertyValue(Of System.Nullable(Of Date))(ItemModel.FinishDate, value, "FinishDate") = True Then

          ' Let UI know property has changed
          RaisePropertyChanged("FinishDate")
          ' Both dependents are derived from FinishDate: the formatted text and the Normal-mode
          ' visibility.
          RaisePropertyChanged("FinishDate_Formatted")
          RaisePropertyChanged("FinishDate_Visible")
        End If
        ' Mark the model as modified (required to track changes)
        ItemModel.MarkAsModified()
        ' Mark list as modified
        If Me.Attached = True Then
          ' Only attached rows flag the list.
          Me.ParentCollection.Modified = True
        End If
        ' Mark this viewmodel as modified
        Me.Modified = True
        ' Mark property as modified (deprecated)
        Me.PropertyModified(Of System.Nullable(Of Date))("FinishDate", oldval, True)
      End If
    End Set
  End Property


  ' Automatic Label property code
  Public ReadOnly Property FinishDate_Label() As String
    Get
      Dim LabelDsc = ""
      If UserGetLabelDsc("FinishDate", LabelDsc) = False Then
        ' Caption default "Finish Date".
        LabelDsc = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
      End If
      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Checked whenever FinishDate holds a value. There is no separate stored flag.
  ''' </summary>
  Public Property FinishDate_IsChecked() As Boolean
    Get
      Return FinishDate.HasValue
    End Get
    Set(value As Boolean)
      Dim oldval As Boolean
      oldval = FinishDate.HasValue

      ' Unchecking clears the date. Checking fills in today's local date, with the time removed by
      ' .Date, even if a date was already set. Both paths go through the FinishDate setter, so
      ' model flags and the Formatted and Visible notifications happen there.
      If value = False Then
        ' Clear value
        FinishDate = Nothing
      Else
        FinishDate = Date.Now.Date
      End If
      ' The FinishDate setter does not announce _IsChecked, so it is raised here.
      RaisePropertyChanged("FinishDate_IsChecked")
      RaisePropertyChanged("FinishDate_Visible")
      ' Records the HasValue from before the toggle under the _IsChecked name.
      Me.PropertyModified(Of Boolean)("FinishDate_IsChecked", oldval, True)
    End Set
  End Property


  ' Automatic Visible property code
  Public ReadOnly Property FinishDate_Visible() As Boolean
    Get
      ' User override first. In Normal mode an empty FinishDate hides the field.
      Select Case UserCodeCheckVisibility("FinishDate")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If ViewMode = Enums.ViewModeEnum.Normal Then
            If FinishDate.HasValue = False Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ' Automatic ToolTip property code
  Public ReadOnly Property FinishDate_ToolTip() As String
    Get
      ' Falls back to FinishDate_ToolTip when the user tooltip is empty or Nothing.
      Dim ToolTip = UserDefinedToolTip("FinishDate")
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("FinishDate_ToolTip", "Enter Finish Date")
      Return ToolTip
    End Get
  End Property


  '
  ' Property wrapper For FromDate
  '

  ' Automatic Formatted property (for dates and decimals)
  Public ReadOnly Property FromDate_Formatted() As String
    Get
      ' Same rules as FinishDate_Formatted: user format first, "" when empty, otherwise the day,
      ' month abbreviation and two-digit year in CurrentUICulture.
      Dim Formatted = ""
      If UserGetFormattedValue("FromDate", Formatted) = False Then
        If FromDate.HasValue Then Formatted = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
      End If
      Return Formatted
    End Get
  End Property

  ''' <summary>
  ''' Same nullable date handling as FinishDate. Its editor attribute points at a different table.
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "FromDate")>
  Public Property FromDate() As System.Nullable(Of Date)
    Get
      ' Fixed design-time date parsed by CDate.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then
        If ItemModel.FromDate.HasValue = True Then
          Return ItemModel.FromDate
        End If
      End If
      Return Nothing
    End Get
    Set(value As System.Nullable(Of Date))
      ' Nothing is accepted and clears FromDate.
      If ItemModel IsNot Nothing Then
        ' Save old value
        Dim oldval As System.Nullable(Of Date)
        ' Previous value kept for PropertyModified.
        oldval = ItemModel.FromDate
        ' Update property
        If ChangePropertyValue(Of System.Nullable(Of Date))(ItemModel.FromDate, value, "FromDate") = True Then

          ' Let UI know property has changed
          RaisePropertyChanged("FromDate")
          ' Formatted text and visibility both derive from FromDate, so both are re-announced on
          ' change.
          RaisePropertyChanged("FromDate_Formatted")
          RaisePropertyChanged("FromDate_Visible")
        End If
        ' Mark the model as modified (required to track changes)
        ItemModel.MarkAsModified()
        ' Mark list as modified
        If Me.Attached = True Then
          ' Attached rows only.
          Me.ParentCollection.Modified = True
        End If
        ' Mark this viewmodel as modified
        Me.Modified = True
        ' Mark property as modified (deprecated)
        Me.PropertyModified(Of System.Nullable(Of Date))("FromDate", oldval, True)
      End If
    End Set
  End Property


  ' Automatic Label property code
  Public ReadOnly Property FromDate_Label() As String
    Get
      Dim LabelDsc = ""
      If UserGetLabelDsc("FromDate", LabelDsc) = False Then
        ' Caption default "From Date".
        LabelDsc = XperiosLanguage.GetLanguageString("FromDate", "From Date")
      End If
      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Checked exactly when FromDate has a value.
  ''' </summary>
  Public Property FromDate_IsChecked() As Boolean
    Get
      Return FromDate.HasValue
    End Get
    Set(value As Boolean)
      Dim oldval As Boolean
      oldval = FromDate.HasValue

      ' Checking sets today's date without a time and unchecking clears it. Both go through the
      ' FromDate setter.
      If value = False Then
        ' Clear value
        FromDate = Nothing
      Else
        FromDate = Date.Now.Date
      End If
      ' Announced here because the FromDate setter does not raise _IsChecked.
      RaisePropertyChanged("FromDate_IsChecked")
      RaisePropertyChanged("FromDate_Visible")
      Me.PropertyModified(Of Boolean)("FromDate_IsChecked", oldval, True)
    End Set
  End Property


  ' Automatic Visible property code
  Public ReadOnly Property FromDate_Visible() As Boolean
    Get
      ' In Normal mode with no user override, an empty FromDate hides the field.
      Select Case UserCodeCheckVisibility("FromDate")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If ViewMode = Enums.ViewModeEnum.Normal Then
            If FromDate.HasValue = False Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ' Automatic ToolTip property code
  Public ReadOnly Property FromDate_ToolTip() As String
    Get
      ' User tooltip, else FromDate_ToolTip.
      Dim ToolTip = UserDefinedToolTip("FromDate")
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("FromDate_ToolTip", "Enter From Date")
      Return ToolTip
    End Get
  End Property


  '
  ' Property wrapper For PurchaseID
  '

  <VSEditor("tblPurchase", "PurchaseID")>
  Public Property PurchaseID() As System.Guid
    Get
      ' Fixed GUID returned at design time.
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        Return ItemModel.PurchaseID
      Else
        ' Nothing converts to the default Guid value, so callers always get a Guid, never a null.
        Return Nothing
      End If
    End Get
    Set(value As System.Guid)
      ' PurchaseID is editable through the same path as any other field, including marking the
      ' model modified.
      If ItemModel IsNot Nothing Then
        ' Save old value
        Dim oldval As System.Guid
        ' Previous identifier kept for PropertyModified.
        oldval = ItemModel.PurchaseID
        ' Update property
        If ChangePropertyValue(Of System.Guid)(ItemModel.PurchaseID, value, "PurchaseID") = True Then

          ' Let UI know property has changed
          RaisePropertyChanged("PurchaseID")
        End If
        ' Mark the model as modified (required to track changes)
        ItemModel.MarkAsModified()
        ' Mark list as modified
        If Me.Attached = True Then
          ' Attached rows only.
          Me.ParentCollection.Modified = True
        End If
        ' Mark this viewmodel as modified
        Me.Modified = True
        ' Mark property as modified (deprecated)
        Me.PropertyModified(Of System.Guid)("PurchaseID", oldval, True)
      End If
    End Set
  End Property


  ' Automatic Label property code
  Public ReadOnly Property PurchaseID_Label() As String
    Get
      Dim LabelDsc = ""
      If UserGetLabelDsc("PurchaseID", LabelDsc) = False Then
        ' Caption default "Purchase ID".
        LabelDsc = XperiosLanguage.GetLanguageString("PurchaseID", "Purchase ID")
      End If
      Return LabelDsc
    End Get
  End Property

  ' Automatic Visible property code
  Public ReadOnly Property PurchaseID_Visible() As Boolean
    Get
      ' Only a user-code Hide, or a CheckVisibilityEnum value outside the handled three, hides
      ' PurchaseID. Both Show and Notspecified show it in every view mode.
      Select Case UserCodeCheckVisibility("PurchaseID")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If ViewMode = Enums.ViewModeEnum.Normal Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ' Automatic ToolTip property code
  Public ReadOnly Property PurchaseID_ToolTip() As String
    Get
      ' User tooltip first, then PurchaseID_ToolTip.
      Dim ToolTip = UserDefinedToolTip("PurchaseID")
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("PurchaseID_ToolTip", "Enter Purchase ID")
      Return ToolTip
    End Get
  End Property


  '
  ' Property wrapper For Quantity
  '

  <VSEditor("tblPurchase", "Quantity")>
  Public Property Quantity() As Int32
    Get
      ' Design-time quantity of 1.
      If Bootstrapper.IsDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.Quantity
      Else
        ' A missing model reads as zero quantity.
        Return 0
      End If
    End Get
    Set(value As Int32)
      ' Same write path as AcademicYearNo.
      If ItemModel IsNot Nothing Then
        ' Save old value
        Dim oldval As Int32
        ' Previous quantity kept for PropertyModified.
        oldval = ItemModel.Quantity
        ' Update property
        If ChangePropertyValue(Of Int32)(ItemModel.Quantity, value, "Quantity") = True Then

          ' Let UI know property has changed
          RaisePropertyChanged("Quantity")
        End If
        ' Mark the model as modified (required to track changes)
        ItemModel.MarkAsModified()
        ' Mark list as modified
        If Me.Attached = True Then
          ' Attached rows only.
          Me.ParentCollection.Modified = True
        End If
        ' Mark this viewmodel as modified
        Me.Modified = True
        ' Mark property as modified (deprecated)
        Me.PropertyModified(Of Int32)("Quantity", oldval, True)
      End If
    End Set
  End Property


  ' Automatic Label property code
  Public ReadOnly Property Quantity_Label() As String
    Get
      Dim LabelDsc = ""
      If UserGetLabelDsc("Quantity", LabelDsc) = False Then
        ' Caption default "Quantity".
        LabelDsc = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
      End If
      Return LabelDsc
    End Get
  End Property

  ' Automatic Visible property code
  Public ReadOnly Property Quantity_Visible() As Boolean
    Get
      ' User override first. In Normal mode a quantity of 0, including the no-model case, hides
      ' the field, and any non-zero quantity shows it.
      Select Case UserCodeCheckVisibility("Quantity")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If ViewMode = Enums.ViewModeEnum.Normal Then
            If Quantity = 0 Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ' Automatic ToolTip property code
  Public ReadOnly Property Quantity_ToolTip() As String
    Get
      Dim ToolTip = UserDefinedToolTip("Quantity")
      ' User tooltip, else Quantity_ToolTip.
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("Quantity_ToolTip", "Enter Quantity")
      Return ToolTip
    End Get
  End Property


  '
  ' Property wrapper For ResourceGroup
  '

  <VSEditor("tblPurchase", "ResourceGroup")>
  Public Property ResourceGroup() As System.Nullable(Of System.Guid)
    Get
      ' Fixed GUID for design time.
      If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        If ItemModel.ResourceGroup.HasValue = True Then
          Return ItemModel.ResourceGroup
        End If
      End If
      ' Both a missing model and an empty ResourceGroup yield Nothing.
      Return Nothing
    End Get
    Set(value As System.Nullable(Of System.Guid))
      ' Same write path as AcademicYear.
      If ItemModel IsNot Nothing Then
        ' Save old value
        Dim oldval As System.Nullable(Of System.Guid)
        oldval = ItemModel.ResourceGroup
        ' Update property
        If ChangePropertyValue(Of System.Nullable(Of System.Guid))(ItemModel.ResourceGroup, value, "ResourceGroup") = True Then

          ' Let UI know property has changed
          RaisePropertyChanged("ResourceGroup")
          ' ResourceGroup_Visible depends on HasValue, so it is re-announced on change.
          RaisePropertyChanged("ResourceGroup_Visible")
        End If
        ' Mark the model as modified (required to track changes)
        ItemModel.MarkAsModified()
        ' Mark list as modified
        If Me.Attached = True Then
          ' Attached rows only.
          Me.ParentCollection.Modified = True
        End If
        ' Mark this viewmodel as modified
        Me.Modified = True
        ' Mark property as modified (deprecated)
        Me.PropertyModified(Of System.Nullable(Of System.Guid))("ResourceGroup", oldval, True)
      End If
    End Set
  End Property


  ' Automatic Label property code
  Public ReadOnly Property ResourceGroup_Label() As String
    Get
      Dim LabelDsc = ""
      If UserGetLabelDsc("ResourceGroup", LabelDsc) = False Then
        ' Caption default "Resource Group". ResourceGroupDsc_Label has the same default.
        LabelDsc = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
      End If
      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Checked exactly when ResourceGroup has a value.
  ''' </summary>
  Public Property ResourceGroup_IsChecked() As Boolean
    Get
      Return ResourceGroup.HasValue
    End Get
    Set(value As Boolean)
      Dim oldval As Boolean
      oldval = ResourceGroup.HasValue

      If value = False Then
        ' Clear value
        ResourceGroup = Nothing
      Else
        ResourceGroup = Nothing
      End If
      ' Raised here because the ResourceGroup setter does not announce _IsChecked.
      RaisePropertyChanged("ResourceGroup_IsChecked")
      RaisePropertyChanged("ResourceGroup_Visible")
      Me.PropertyModified(Of Boolean)("ResourceGroup_IsChecked", oldval, True)
    End Set
  End Property


  ' Automatic Visible property code
  Public ReadOnly Property ResourceGroup_Visible() As Boolean
    Get
      ' User override first. In Normal mode an empty ResourceGroup hides the field.
      Select Case UserCodeCheckVisibility("ResourceGroup")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If ViewMode = Enums.ViewModeEnum.Normal Then
            If ResourceGroup.HasValue = False Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ' Automatic ToolTip property code
  Public ReadOnly Property ResourceGroup_ToolTip() As String
    Get
      Dim ToolTip = UserDefinedToolTip("ResourceGroup")
      ' User tooltip, else ResourceGroup_ToolTip.
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ResourceGroup_ToolTip", "Enter Resource Group")
      Return ToolTip
    End Get
  End Property


  '
  ' Property wrapper For ResourceGroupDsc
  '

  <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
  Public Property ResourceGroupDsc() As String
    Get
      ' Design mode shows literal text naming the field.
      If Bootstrapper.IsDesignMode Then Return "(ResourceGroupDsc Value)"
      If ItemModel IsNot Nothing Then
        Return ItemModel.ResourceGroupDsc
      Else
        ' Nothing for a row without a model.
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored. Only a non-null string, "" included, reaches the model.
      If value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          ' Save old value
          Dim oldval As String
          ' Previous description kept for PropertyModified.
          oldval = ItemModel.ResourceGroupDsc
          ' Update property
          If ChangePropertyValue(Of String)(ItemModel.ResourceGroupDsc, value, "ResourceGroupDsc") = True Then

            ' Let UI know property has changed
            RaisePropertyChanged("ResourceGroupDsc")
          End If
          ' Mark the model as modified (required to track changes)
          ItemModel.MarkAsModified()
          ' Mark list as modified
          If Me.Attached = True Then
            ' Attached rows only.
            Me.ParentCollection.Modified = True
          End If
          ' Mark this viewmodel as modified
          Me.Modified = True
          ' Mark property as modified (deprecated)
          Me.PropertyModified(Of String)("ResourceGroupDsc", oldval, True)
        End If
      End If
    End Set
  End Property


  ' Automatic Label property code
  Public ReadOnly Property ResourceGroupDsc_Label() As String
    Get
      Dim LabelDsc = ""
      If UserGetLabelDsc("ResourceGroupDsc", LabelDsc) = False Then
        ' Same default caption as ResourceGroup_Label.
        LabelDsc = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
      End If
      Return LabelDsc
    End Get
  End Property

  ' Automatic Visible property code
  Public ReadOnly Property ResourceGroupDsc_Visible() As Boolean
    Get
      ' Nothing and "" compare equal in VB, so a blank or missing description hides the field in
      ' Normal mode.
      Select Case UserCodeCheckVisibility("ResourceGroupDsc")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If ViewMode = Enums.ViewModeEnum.Normal Then
            If ResourceGroupDsc = "" Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ' Automatic ToolTip property code
  Public ReadOnly Property ResourceGroupDsc_ToolTip() As String
    Get
      Dim ToolTip = UserDefinedToolTip("ResourceGroupDsc")
      ' User tooltip, else ResourceGroupDsc_ToolTip.
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ResourceGroupDsc_ToolTip", "Enter Resource Group")
      Return ToolTip
    End Get
  End Property


  '
  ' Property wrapper For StartDate
  '

  ' Automatic Formatted property (for dates and decimals)
  Public ReadOnly Property StartDate_Formatted() As String
    Get
      ' User format first. Otherwise "" for an empty StartDate, or the hyphenated day, month
      ' abbreviation and two-digit year in CurrentUICulture.
      Dim Formatted = ""
      If UserGetFormattedValue("StartDate", Formatted) = False Then
        If StartDate.HasValue Then Formatted = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
      End If
      Return Formatted
    End Get
  End Property

  ''' <summary>
  ''' Nullable date that the _IsChecked companion toggles between empty and today.
  ''' </summary>
  <VSEditor("tblPurchase", "StartDate")>
  Public Property StartDate() As System.Nullable(Of Date)
    Get
      ' Fixed design-time date parsed by CDate.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then
        If ItemModel.StartDate.HasValue = True Then
          Return ItemModel.StartDate
        End If
      End If
      Return Nothing
    End Get
    Set(value As System.Nullable(Of Date))
      ' Nothing is accepted and clears StartDate.
      If ItemModel IsNot Nothing Then
        ' Save old value
        Dim oldval As System.Nullable(Of Date)
        ' Previous value kept for PropertyModified.
        oldval = ItemModel.StartDate
        ' Update property
        If ChangePropertyValue(Of System.Nullable(Of Date))(ItemModel.StartDate, value, "StartDate") = True Then

          ' Let UI know property has changed
          RaisePropertyChanged("StartDate")
          ' Both dependents derive from StartDate and are re-announced with it.
          RaisePropertyChanged("StartDate_Formatted")
          RaisePropertyChanged("StartDate_Visible")
        End If
        ' Mark the model as modified (required to track changes)
        ItemModel.MarkAsModified()
        ' Mark list as modified
        If Me.Attached = True Then
          ' Attached rows only.
          Me.ParentCollection.Modified = True
        End If
        ' Mark this viewmodel as modified
        Me.Modified = True
        ' Mark property as modified (deprecated)
        Me.PropertyModified(Of System.Nullable(Of Date))("StartDate", oldval, True)
      End If
    End Set
  End Property


  ' Automatic Label property code
  Public ReadOnly Property StartDate_Label() As String
    Get
      Dim LabelDsc = ""
      If UserGetLabelDsc("StartDate", LabelDsc) = False Then
        ' Caption default "Start Date".
        LabelDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
      End If
      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Checked exactly when StartDate has a value.
  ''' </summary>
  Public Property StartDate_IsChecked() As Boolean
    Get
      Return StartDate.HasValue
    End Get
    Set(value As Boolean)
      Dim oldval As Boolean
      oldval = StartDate.HasValue

      ' Unchecking clears StartDate and checking sets today's date with the time removed. The
      ' StartDate setter does the flagging and its own notifications.
      If value = False Then
        ' Clear value
        StartDate = Nothing
      Else
        StartDate = Date.Now.Date
      End If
      ' Needed because the StartDate setter does not raise _IsChecked.
      RaisePropertyChanged("StartDate_IsChecked")
      RaisePropertyChanged("StartDate_Visible")
      Me.PropertyModified(Of Boolean)("StartDate_IsChecked", oldval, True)
    End Set
  End Property


  ' Automatic Visible property code
  Public ReadOnly Property StartDate_Visible() As Boolean
    Get
      ' In Normal mode with no user override, an empty StartDate hides the field.
      Select Case UserCodeCheckVisibility("StartDate")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If ViewMode = Enums.ViewModeEnum.Normal Then
            If StartDate.HasValue = False Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ' Automatic ToolTip property code
  Public ReadOnly Property StartDate_ToolTip() As String
    Get
      ' User tooltip, else StartDate_ToolTip.
      Dim ToolTip = UserDefinedToolTip("StartDate")
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
      Return ToolTip
    End Get
  End Property


  '
  ' Property wrapper For TermNo
  '

  <VSEditor("tblAcademicYearTerm", "TermNo")>
  Public Property TermNo() As System.Nullable(Of Byte)
    Get
      ' CByte makes the sample literal a Byte, so it widens to Nullable(Of Byte).
      If Bootstrapper.IsDesignMode Then Return CByte(1)
      If ItemModel IsNot Nothing Then
        If ItemModel.TermNo.HasValue = True Then
          Return ItemModel.TermNo
        End If
      End If
      ' Both a missing model and an empty TermNo yield Nothing.
      Return Nothing
    End Get
    Set(value As System.Nullable(Of Byte))
      ' Same write path as the other nullable fields.
      If ItemModel IsNot Nothing Then
        ' Save old value
        Dim oldval As System.Nullable(Of Byte)
        ' Previous term number kept for PropertyModified.
        oldval = ItemModel.TermNo
        ' Update property
        If ChangePropertyValue(Of System.Nullable(Of Byte))(ItemModel.TermNo, value, "TermNo") = True Then

          ' Let UI know property has changed
          RaisePropertyChanged("TermNo")
          ' TermNo_Visible is announced alongside TermNo.
          RaisePropertyChanged("TermNo_Visible")
        End If
        ' Mark the model as modified (required to track changes)
        ItemModel.MarkAsModified()
        ' Mark list as modified
        If Me.Attached = True Then
          ' Attached rows only.
          Me.ParentCollection.Modified = True
        End If
        ' Mark this viewmodel as modified
        Me.Modified = True
        ' Mark property as modified (deprecated)
        Me.PropertyModified(Of System.Nullable(Of Byte))("TermNo", oldval, True)
      End If
    End Set
  End Property


  ' Automatic Label property code
  Public ReadOnly Property TermNo_Label() As String
    Get
      Dim LabelDsc = ""
      If UserGetLabelDsc("TermNo", LabelDsc) = False Then
        ' Caption default "Term No".
        LabelDsc = XperiosLanguage.GetLanguageString("TermNo", "Term No")
      End If
      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Reads True exactly when TermNo has a value.
  ''' </summary>
  Public Property TermNo_IsChecked() As Boolean
    Get
      Return TermNo.HasValue
    End Get
    Set(value As Boolean)
      Dim oldval As Boolean
      oldval = TermNo.HasValue

      If value = False Then
        ' Clear value
      Else
      End If
      RaisePropertyChanged("TermNo_IsChecked")
      RaisePropertyChanged("TermNo_Visible")
      Me.PropertyModified(Of Boolean)("TermNo_IsChecked", oldval, True)
    End Set
  End Property


  ' Automatic Visible property code
  Public ReadOnly Property TermNo_Visible() As Boolean
    Get
      ' Only a user-code Hide, or an unhandled enum value, hides TermNo. Show and Notspecified
      ' both show it regardless of its value.
      Select Case UserCodeCheckVisibility("TermNo")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If ViewMode = Enums.ViewModeEnum.Normal Then
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ' Automatic ToolTip property code
  Public ReadOnly Property TermNo_ToolTip() As String
    Get
      ' User tooltip, else TermNo_ToolTip.
      Dim ToolTip = UserDefinedToolTip("TermNo")
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("TermNo_ToolTip", "Enter Term No")
      Return ToolTip
    End Get
  End Property


  '
  ' Property wrapper For ToDate
  '

  ' Automatic Formatted property (for dates and decimals)
  Public ReadOnly Property ToDate_Formatted() As String
    Get
      ' User format first. Otherwise "" for an empty ToDate, or the hyphenated day, month
      ' abbreviation and two-digit year in CurrentUICulture.
      Dim Formatted = ""
      If UserGetFormattedValue("ToDate", Formatted) = False Then
        If ToDate.HasValue Then Formatted = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
      End If
      Return Formatted
    End Get
  End Property

  ''' <summary>
  ''' Nullable date with the same editing and toggling behaviour as FromDate.
  ''' </summary>
  <VSEditor("tblAcademicYearTerm", "ToDate")>
  Public Property ToDate() As System.Nullable(Of Date)
    Get
      ' Fixed design-time date parsed by CDate.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      If ItemModel IsNot Nothing Then
        If ItemModel.ToDate.HasValue = True Then
          Return ItemModel.ToDate
        End If
      End If
      Return Nothing
    End Get
    Set(value As System.Nullable(Of Date))
      ' Nothing is accepted and clears ToDate.
      If ItemModel IsNot Nothing Then
        ' Save old value
        Dim oldval As System.Nullable(Of Date)
        ' Previous value kept for PropertyModified.
        oldval = ItemModel.ToDate
        ' Update property
        If ChangePropertyValue(Of System.Nullable(Of Date))(ItemModel.ToDate, value, "ToDate") = True Then

          ' Let UI know property has changed
          RaisePropertyChanged("ToDate")
          ' Formatted text and visibility both derive from ToDate.
          RaisePropertyChanged("ToDate_Formatted")
          RaisePropertyChanged("ToDate_Visible")
        End If
        ' Mark the model as modified (required to track changes)
        ItemModel.MarkAsModified()
        ' Mark list as modified
        If Me.Attached = True Then
          ' Attached rows only.
          Me.ParentCollection.Modified = True
        End If
        ' Mark this viewmodel as modified
        Me.Modified = True
        ' Mark property as modified (deprecated)
        Me.PropertyModified(Of System.Nullable(Of Date))("ToDate", oldval, True)
      End If
    End Set
  End Property


  ' Automatic Label property code
  Public ReadOnly Property ToDate_Label() As String
    Get
      Dim LabelDsc = ""
      If UserGetLabelDsc("ToDate", LabelDsc) = False Then
        ' Caption default "To Date".
        LabelDsc = XperiosLanguage.GetLanguageString("ToDate", "To Date")
      End If
      Return LabelDsc
    End Get
  End Property

  ''' <summary>
  ''' Checked exactly when ToDate has a value.
  ''' </summary>
  Public Property ToDate_IsChecked() As Boolean
    Get
      Return ToDate.HasValue
    End Get
    Set(value As Boolean)
      Dim oldval As Boolean
      oldval = ToDate.HasValue

      ' Unchecking clears ToDate and checking sets today's date without a time, both through the
      ' ToDate setter.
      If value = False Then
        ' Clear value
        ToDate = Nothing
      Else
        ToDate = Date.Now.Date
      End If
      ' Raised here because the ToDate setter does not announce _IsChecked.
      RaisePropertyChanged("ToDate_IsChecked")
      RaisePropertyChanged("ToDate_Visible")
      Me.PropertyModified(Of Boolean)("ToDate_IsChecked", oldval, True)
    End Set
  End Property


  ' Automatic Visible property code
  Public ReadOnly Property ToDate_Visible() As Boolean
    Get
      ' In Normal mode with no user override, an empty ToDate hides the field.
      Select Case UserCodeCheckVisibility("ToDate")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified
          If ViewMode = Enums.ViewModeEnum.Normal Then
            If ToDate.HasValue = False Then
              Return False
            Else
              Return True
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  ' Automatic ToolTip property code
  Public ReadOnly Property ToDate_ToolTip() As String
    Get
      ' User tooltip, else ToDate_ToolTip.
      Dim ToolTip = UserDefinedToolTip("ToDate")
      If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ToDate_ToolTip", "Enter To Date")
      Return ToolTip
    End Get
  End Property


#End Region

  ''' <summary>
  ''' Delegated to the owning collection, so all rows in one collection share its root.
  ''' </summary>
  Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
    Get
      ' Guards the no-parent case, which always applies to rows built in design mode because the
      ' constructor skips assigning the parent there.
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.RootViewModel
    End Get
  End Property


#Region "Constructor and Destruction"

  ''' <summary>
  ''' Attach decides whether the row joins the parent's VmList and whether its setters flag the
  ''' parent as modified.
  ''' </summary>
  Public Sub New(ParentCollection As Debtor_SelectSLAPurchaseViewModelCollection, Attach As Boolean)
    MyBase.New()
    ' In design mode the parent link, attachment flag and list registration are all skipped,
    ' leaving ParentCollection Nothing.
    If Bootstrapper.IsDesignMode = False Then
      ' Must come before the Add below. ParentCollection reads this base field, so reversing the
      ' order would call VmList on Nothing.
      Me.ParentListCollection = ParentCollection
      ' Setters test this flag before touching ParentCollection.Modified.
      Me.Attached = Attach
      If Attach = True Then
        ' Only attached rows register themselves in the parent's VmList. A row built with Attach
        ' False still knows its parent but is not listed in it.
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If
    ' Runs in every mode, after the parent link is set, so InitialiseViewModel sees the parent
    ' whenever one was assigned.
    ItemTypeDsc = "Debtor_SelectSLAPurchases"
    InitialiseViewModel()
  End Sub

#End Region

End Class
