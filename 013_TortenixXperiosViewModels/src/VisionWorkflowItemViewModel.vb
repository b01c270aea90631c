' Adapts one workflow item record for a data-bound screen. Each field property reads from the
' loaded VisionWorkflowItemModel, or from the lookup row view model when no model is held. Each
' field setter writes only to the model, marks the model, the item and any attached parent
' collection modified, and then raises change notifications and reports the old value through
' PropertyModified. Companion _Label, _ToolTip, _Formatted and _Visible properties let user code
' supply text and visibility first, and fall back to language strings and view-mode rules. Form
' and observation choices come from lookup lists that attached items share with their parent
' collection, while standalone items load their own through LoadLookupsAsync. GetItemAsync fetches
' the model by ID, and SaveDataAsync sends it back through the proxy before UpdateLKDataAsync
' issues the matching sync call.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class VisionWorkflowItemViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Lookup enum property"
  ''' <summary>
  ''' Built anew on each read. GetEnumList supplies key and display-text pairs, and OrderBy sorts
  ''' them lazily, so each enumeration of the result reruns the sort. SelectedVisionWorkflowItemType
  ''' reads this property, so every evaluation of it works over a fresh sorted sequence.
  ''' </summary>
  Public ReadOnly Property VisionWorkflowItemTypeEnums As IEnumerable(Of KeyValuePair(Of VisionWorkflowItemModel.VisionWorkflowItemTypeEnum, String))
    Get
      ' Sorted by display text, so the list order follows the names, not the enum values.
      Return CoreFunctions.GetEnumList(Of VisionWorkflowItemModel.VisionWorkflowItemTypeEnum).OrderBy(Function(x) x.Value)
    End Get
  End Property

  ''' <summary>
  ''' The pair's Key is compared with the nullable byte VisionWorkflowItemType, so matching is by
  ''' the enum member's numeric value. The VisionWorkflowItemType setter raises no notification
  ''' under this property's name, so a binding to it is not told when the type changes through that
  ''' setter.
  ''' </summary>
  Public ReadOnly Property SelectedVisionWorkflowItemType As KeyValuePair(Of VisionWorkflowItemModel.VisionWorkflowItemTypeEnum, String)
    Get
      ' When nothing matches, including when the type is Nothing, FirstOrDefault returns the
      ' default pair: key 0 and Nothing as text.
      Return VisionWorkflowItemTypeEnums.Where(Function(x) x.Key = VisionWorkflowItemType).FirstOrDefault
    End Get
  End Property
#End Region

#Region "Parent Collection Property"
  ''' <summary>
  ''' Typed view of the base ParentListCollection set in the constructor. It is Nothing for a
  ''' standalone item. That is why RootViewModel, the lookup list getters and GetItemAsync test it
  ''' before use, and why the field setters reach it only when Attached is True.
  ''' </summary>
  Public Overloads ReadOnly Property ParentCollection As VisionWorkflowItemViewModelCollection
    Get
      Return ParentListCollection
    End Get
  End Property
#End Region

#Region "ItemModel Property"
  ''' <summary>
  ''' Typed access to the base ItemModelBase. While it is Nothing, the field getters fall back to
  ''' the lookup row and every field setter returns without doing anything. GetItemAsync assigns it
  ''' once a fetch returns a model.
  ''' </summary>
  Public Overloads Property ItemModel As VisionWorkflowItemModel
    Get
      Return MyBase.ItemModelBase
    End Get
    Set(value As VisionWorkflowItemModel)
      MyBase.ItemModelBase = value
    End Set
  End Property
#End Region

#Region "ViewModel Properties"

#Region "Duration Property"
  ''' <summary>
  ''' Each stored field below follows the same read and write pattern as Duration. The getter's
  ''' fallback chain lets an item that holds only a lookup row still show values before the full
  ''' model has been fetched.
  ''' </summary>
  <VSEditor("tblVisionWorkflowItem", "Duration")>
  Public Property Duration As Integer
    Get
      ' Read order is designer sample, then the loaded model, then the lookup row. With neither,
      ' Nothing yields 0.
      If IsDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Duration
      ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
        Return LKVisionWorkflowItemViewModel.GetValue(Of Integer)("Duration")
      End If
      Return Nothing
    End Get
    Set(ByVal value As Integer)
      ' Writes need a loaded model; an item backed only by a lookup row ignores assignments.
      ' MarkAsModified and the Modified flags are set even when ChangePropertyValue reports no
      ' change, so assigning the same value still marks the item modified.
      If ItemModel Is Nothing Then Exit Property
      ' Taken before ChangePropertyValue, so PropertyModified receives the value from before the
      ' change.
      Dim oldValue = ItemModel.Duration
      ' The notification is raised before MarkAsModified and the Modified flags are set, so a
      ' handler reacting to PropertyChanged still sees the earlier modified state of the model,
      ' the item and the collection.
      If ChangePropertyValue(Of Integer)(ItemModel.Duration, value, "Duration") Then Me.RaisePropertyChanged("Duration")
      ItemModel.MarkAsModified()
      ' The parent collection is flagged only for attached items. A detached item tracks only
      ' its own Modified.
      If Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      ' Runs last, after the model, the item and any parent collection are flagged, so code it
      ' reaches already sees the item marked modified. It gets the property name and the
      ' pre-change value, for example 5 when Duration goes from 5 to 8.
      PropertyModified(Of Integer)("Duration", oldValue)
    End Set
  End Property

  ''' <summary>
  ''' UserGetLabelDsc gets first say and may supply the text in strLabel. Only when it returns False
  ''' is the language string used, keyed "Duration" with "Duration" as the default text. Every
  ''' _Label property in this class follows this order, each with its own key and default.
  ''' </summary>
  Public ReadOnly Property Duration_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("Duration", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("Duration", "Duration")

      Return strLabel
    End Get
  End Property

  ''' <summary>
  ''' Visibility is decided in two tiers. The answer from UserCodeCheckVisibility wins when it is
  ''' Hide or Show, and only Notspecified falls through to the view-mode rule. For Duration that
  ''' rule applies an emptiness test in Browse mode and shows the field in every other mode, so Edit
  ''' mode with Duration 0 gives True.
  ''' </summary>
  Public ReadOnly Property Duration_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Duration")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browse
              ' Duration = Nothing compares with 0, so in Browse mode a zero duration is hidden
              ' as if it were empty.
              If Duration = Nothing Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
        ' Any visibility result other than the three named values hides the field.
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' UserDefinedToolTip may provide custom text. A result of "" or Nothing, which both equal "" in
  ''' VB string comparison, falls back to the language string keyed "Duration_ToolTip". Every
  ''' _ToolTip property here works the same way, with its own key and default text.
  ''' </summary>
  Public ReadOnly Property Duration_ToolTip As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("Duration")
      If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("Duration_ToolTip", "Enter Duration")
      Return strToolTip
    End Get
  End Property
#End Region

#Region "Mandatory Property"
  <VSEditor("tblVisionWorkflowItem", "Mandatory")>
  Public Property Mandatory As Boolean
    Get
      If IsDesignMode Then
        Return False
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Mandatory
      ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
        Return LKVisionWorkflowItemViewModel.GetValue(Of Boolean)("Mandatory")
      End If
      ' Returning Nothing from a Boolean property yields False.
      Return Nothing
    End Get
    Set(ByVal value As Boolean)
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue = ItemModel.Mandatory
      If ChangePropertyValue(Of Boolean)(ItemModel.Mandatory, value, "Mandatory") Then Me.RaisePropertyChanged("Mandatory")
      ItemModel.MarkAsModified()
      If Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of Boolean)("Mandatory", oldValue)
    End Set
  End Property

  Public ReadOnly Property Mandatory_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("Mandatory", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("Mandatory", "Mandatory")

      Return strLabel
    End Get
  End Property

  ''' <summary>
  ''' The inner Select has only Case Else, so without a user rule Mandatory is visible in every view
  ''' mode, including Browse mode with a False value. The emptiness test used by other fields does
  ''' not apply here.
  ''' </summary>
  Public ReadOnly Property Mandatory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Mandatory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Mandatory_ToolTip As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("Mandatory")
      If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("Mandatory_ToolTip", "Enter Mandatory")
      Return strToolTip
    End Get
  End Property
#End Region

#Region "TortenixForm Property"
  ''' <summary>
  ''' Nullable, where Nothing means no form is linked. TortenixForm_IsChecked derives its tick state
  ''' from whether this holds a value, and AvailableTortenixFormLK supplies the choices a tick draws
  ''' from.
  ''' </summary>
  <VSEditor("tblVisionWorkflowItem", "TortenixForm")>
  Public Property TortenixForm As Nullable(Of Guid)
    Get
      If IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        ' The explicit branch returns Nothing for a Nothing model value, which is the same result
        ' as returning ItemModel.TortenixForm directly. A value is passed through as is.
        If ItemModel.TortenixForm IsNot Nothing Then
          Return ItemModel.TortenixForm
        Else
          Return Nothing
        End If
      ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
        Return LKVisionWorkflowItemViewModel.GetValue(Of Nullable(Of Guid))("TortenixForm")
      End If
      Return Nothing
    End Get
    Set(ByVal value As Nullable(Of Guid))
      If ItemModel Is Nothing Then Exit Property
      ' Captured as the nullable value before ChangePropertyValue runs, so PropertyModified can
      ' report Nothing when a form is first linked.
      Dim oldValue = ItemModel.TortenixForm
      ' TortenixForm_Visible and the selected-form lookup derive from this value, so they are
      ' refreshed with it.
      If ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.TortenixForm, value, "TortenixForm") Then
        RaisePropertyChanged("TortenixForm")
        RaisePropertyChanged("TortenixForm_Visible")
        RaisePropertyChanged("TortenixForm_TortenixFormLK")
      End If
      ItemModel.MarkAsModified()
      If Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of Nullable(Of Guid))("TortenixForm", oldValue)
    End Set
  End Property

  Public ReadOnly Property TortenixForm_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("TortenixForm", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("TortenixForm", "Tortenix Form")

      Return strLabel
    End Get
  End Property

  ''' <summary>
  ''' Drives a check box over the nullable TortenixForm, with no separate flag. Unticking assigns
  ''' Nothing through the TortenixForm setter, so the model is marked modified. If a form was
  ''' linked, TortenixForm_Visible and the lookup notifications also fire from that setter.
  ''' </summary>
  Public Property TortenixForm_IsChecked As Boolean
    Get
      Return TortenixForm IsNot Nothing
    End Get
    Set(value As Boolean)
      ' Captured before any change so PropertyModified gets the earlier tick state. It is
      ' reported even when the tick state did not change.
      Dim oldValue As Boolean = TortenixForm IsNot Nothing
      If value = False Then
        TortenixForm = Nothing
      Else
        ' With no forms to choose from, the user is told so and TortenixForm stays Nothing. The
        ' IsChecked notification below then makes the box show unticked again.
        If AvailableTortenixFormLK Is Nothing OrElse AvailableTortenixFormLK.Count = 0 Then
          ' The message title is built from the current label, for example "Select Tortenix Form"
          ' when neither user code nor a language string overrides the default label.
          BaseViewModel.DisplayMessage("Select " + TortenixForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
        Else
          ' Ticking picks the first available form. AvailableTortenixFormLK is evaluated again
          ' here, separately from the Count check above.
          TortenixForm_TortenixFormLK = AvailableTortenixFormLK(0)
          RaisePropertyChanged("TortenixForm_TortenixFormLK")
        End If
      End If
      ' Raised on every assignment, ticking or unticking, whether or not TortenixForm changed.
      ' This makes the check box and the field's visibility re-read their state.
      RaisePropertyChanged("TortenixForm_IsChecked")
      RaisePropertyChanged("TortenixForm_Visible")
      ' When a linked form is unticked, handlers first receive TortenixForm's own PropertyModified
      ' from its setter and then this one, named TortenixForm_IsChecked, carrying the earlier tick
      ' state.
      PropertyModified(Of Boolean)("TortenixForm_IsChecked", oldValue)
    End Set
  End Property

  ''' <summary>
  ''' Uses the same two-tier rule as Duration_Visible, but Browse mode hides the field only when no
  ''' form is linked. The TortenixForm setter and both IsChecked paths raise this name, so bindings
  ''' re-evaluate it.
  ''' </summary>
  Public ReadOnly Property TortenixForm_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TortenixForm")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browse
              If TortenixForm Is Nothing Then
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

  Public ReadOnly Property TortenixForm_ToolTip As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("TortenixForm")
      If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("TortenixForm_ToolTip", "Enter Tortenix Form")
      Return strToolTip
    End Get
  End Property
#End Region

#Region "Progress Property"
  ''' <summary>
  ''' When UserGetFormattedValue returns True its text is used as is. Otherwise Progress is
  ''' interpolated with no format string, so no percent sign or rounding is applied, and 0.25 shows
  ''' as its plain number.
  ''' </summary>
  Public ReadOnly Property Progress_Formatted As String
    Get
      Dim strFormatted As String = ""
      If Not UserGetFormattedValue("Progress", strFormatted) Then
        ' Interpolation uses the current culture, so 0.5 shows as "0.5" or "0,5" depending on
        ' locale.
        strFormatted = $"{Progress}"
      End If
      Return strFormatted
    End Get
  End Property

  <VSEditor("tblVisionWorkflowItem", "Progress")>
  Public Property Progress As Single
    Get
      If IsDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Progress
      ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
        Return LKVisionWorkflowItemViewModel.GetValue(Of Single)("Progress")
      End If
      ' Returning Nothing from a Single property yields 0.
      Return Nothing
    End Get
    Set(ByVal value As Single)
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue = ItemModel.Progress
      ' Progress_Formatted derives from Progress and is refreshed with it.
      If ChangePropertyValue(Of Single)(ItemModel.Progress, value, "Progress") Then
        Me.RaisePropertyChanged("Progress")
        Me.RaisePropertyChanged("Progress_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of Single)("Progress", oldValue)
    End Set
  End Property

  Public ReadOnly Property Progress_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("Progress", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("Progress", "Progress")

      Return strLabel
    End Get
  End Property

  Public ReadOnly Property Progress_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Progress")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browse
              ' Progress = Nothing compares with 0.0, so a step at zero progress is hidden in
              ' Browse mode.
              If Progress = Nothing Then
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

  Public ReadOnly Property Progress_ToolTip As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("Progress")
      If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("Progress_ToolTip", "Enter Progress")
      Return strToolTip
    End Get
  End Property
#End Region

#Region "ResponsibilityOf Property"
  ''' <summary>
  ''' User code can replace the text through UserGetFormattedValue. Otherwise the stored
  ''' one-character code is mapped, so "T" gives "Teacher". A Nothing value gives "" before the
  ''' Select is reached.
  ''' </summary>
  Public ReadOnly Property ResponsibilityOf_Formatted As String
    Get
      Dim strFormatted As String = ""
      If Not UserGetFormattedValue("ResponsibilityOf", strFormatted) Then
        If ResponsibilityOf Is Nothing Then
          strFormatted = ""
        Else
          ' Only "M" and "T" map to text. Any other stored code, including "", shows as empty.
          Select Case ResponsibilityOf
            Case "M"
              strFormatted = "Moderator"
            Case "T"
              strFormatted = "Teacher"
            Case Else
              strFormatted = ""
          End Select
        End If
      End If
      Return strFormatted
    End Get
  End Property

  ''' <summary>
  ''' Stores a one-character code rather than display text. ResponsibilityOf_Formatted turns the
  ''' code into words, and the setter raises that name too, so both stay in step.
  ''' </summary>
  <VSEditor("tblVisionWorkflowItem", "ResponsibilityOf", MaxLength:=1)>
  Public Property ResponsibilityOf As String
    Get
      If IsDesignMode Then
        ' The design-time sample code "M" formats as "Moderator".
        Return "M"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ResponsibilityOf
      ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
        Return LKVisionWorkflowItemViewModel.GetValue(Of String)("ResponsibilityOf")
      End If
      Return Nothing
    End Get
    Set(ByVal value As String)
      ' Nothing is ignored, so this setter cannot clear the value back to Nothing, though "" is
      ' accepted. The column holds one character.
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue = ItemModel.ResponsibilityOf
      If ChangePropertyValue(Of String)(ItemModel.ResponsibilityOf, value, "ResponsibilityOf") Then
        Me.RaisePropertyChanged("ResponsibilityOf")
        Me.RaisePropertyChanged("ResponsibilityOf_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of String)("ResponsibilityOf", oldValue)
    End Set
  End Property

  Public ReadOnly Property ResponsibilityOf_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("ResponsibilityOf", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("ResponsibilityOf", "Responsibility Of")

      Return strLabel
    End Get
  End Property

  Public ReadOnly Property ResponsibilityOf_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ResponsibilityOf")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browse
              ' In VB, Nothing = "" is True, so both an unset and an empty value hide the field
              ' in Browse mode.
              If ResponsibilityOf = "" Then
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
  ''' Visibility for the Moderator choice of ResponsibilityOf. There is no view-mode rule, so
  ''' Notspecified shows the option and only a Hide or an unrecognised result from user code removes
  ''' it. ResponsibilityOf_Teacher_Visible below works the same way for the Teacher choice.
  ''' </summary>
  Public ReadOnly Property ResponsibilityOf_Moderator_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ResponsibilityOf_Moderator")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ResponsibilityOf_Teacher_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ResponsibilityOf_Teacher")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ResponsibilityOf_ToolTip As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("ResponsibilityOf")
      If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("ResponsibilityOf_ToolTip", "Enter Responsibility Of")
      Return strToolTip
    End Get
  End Property
#End Region

#Region "StartDateOffset Property"
  <VSEditor("tblVisionWorkflowItem", "StartDateOffset")>
  Public Property StartDateOffset As Integer
    Get
      If IsDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.StartDateOffset
      ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
        Return LKVisionWorkflowItemViewModel.GetValue(Of Integer)("StartDateOffset")
      End If
      Return Nothing
    End Get
    Set(ByVal value As Integer)
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue = ItemModel.StartDateOffset
      If ChangePropertyValue(Of Integer)(ItemModel.StartDateOffset, value, "StartDateOffset") Then Me.RaisePropertyChanged("StartDateOffset")
      ItemModel.MarkAsModified()
      If Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of Integer)("StartDateOffset", oldValue)
    End Set
  End Property

  Public ReadOnly Property StartDateOffset_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("StartDateOffset", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("StartDateOffset", "Start Date Offset")

      Return strLabel
    End Get
  End Property

  Public ReadOnly Property StartDateOffset_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StartDateOffset")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browse
              ' A zero offset compares equal to Nothing and is hidden in Browse mode.
              If StartDateOffset = Nothing Then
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

  Public ReadOnly Property StartDateOffset_ToolTip As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("StartDateOffset")
      If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("StartDateOffset_ToolTip", "Enter Start Date Offset")
      Return strToolTip
    End Get
  End Property
#End Region

#Region "Submitted Property"
  Public ReadOnly Property Submitted_Formatted As String
    Get
      Dim strFormatted As String = ""
      ' When user code returns True from UserGetFormattedValue, its text replaces the date
      ' formatting entirely.
      If Not UserGetFormattedValue("Submitted", strFormatted) Then
        If Submitted IsNot Nothing Then
          ' Formatting uses the UI culture. 1 Jan 2000 shows as "01-Jan-00" under English, and
          ' the month abbreviation follows the culture.
          strFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Submitted)
        End If
      End If
      Return strFormatted
    End Get
  End Property

  ''' <summary>
  ''' Nullable date, where Nothing means not submitted. Submitted_IsChecked reads and writes it. Its
  ''' setter refreshes both the formatted text and the Browse-mode visibility, which depend on it.
  ''' </summary>
  <VSEditor("tblVisionWorkflowItem", "Submitted")>
  Public Property Submitted As Nullable(Of Date)
    Get
      If IsDesignMode Then
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        ' As with TortenixForm, this branch passes the model's value or Nothing through unchanged.
        If ItemModel.Submitted IsNot Nothing Then
          Return ItemModel.Submitted
        Else
          Return Nothing
        End If
      ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
        Return LKVisionWorkflowItemViewModel.GetValue(Of Nullable(Of Date))("Submitted")
      End If
      Return Nothing
    End Get
    Set(ByVal value As Nullable(Of Date))
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue = ItemModel.Submitted
      ' Submitted_Formatted and Submitted_Visible both derive from Submitted.
      If ChangePropertyValue(Of Nullable(Of Date))(ItemModel.Submitted, value, "Submitted") Then
        Me.RaisePropertyChanged("Submitted")
        Me.RaisePropertyChanged("Submitted_Formatted")
        Me.RaisePropertyChanged("Submitted_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of Nullable(Of Date))("Submitted", oldValue)
    End Set
  End Property

  Public ReadOnly Property Submitted_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("Submitted", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("Submitted", "Submitted")

      Return strLabel
    End Get
  End Property

  Public Property Submitted_IsChecked As Boolean
    Get
      ' The tick state is derived from Submitted and has no field of its own.
      Return Submitted IsNot Nothing
    End Get
    Set(value As Boolean)
      ' Captured before the assignment, so PropertyModified below reports the earlier tick state,
      ' for example False when an empty date is ticked.
      Dim oldValue As Boolean = Submitted IsNot Nothing
      If value Then
        ' Stores today's local date with the time cut off. Ticking again overwrites any existing
        ' date with today.
        Submitted = DateTime.Now.Date
      Else
        Submitted = Nothing
      End If
      ' Raised on every assignment, even when Submitted did not change, such as when an empty date
      ' is unticked. When the date did change, the Submitted setter has already raised
      ' Submitted_Visible, so that name is notified twice.
      RaisePropertyChanged("Submitted_IsChecked")
      RaisePropertyChanged("Submitted_Visible")
      ' Follows the Submitted setter's own PropertyModified, so handlers see the date change first
      ' and the tick change second.
      PropertyModified(Of Boolean)("Submitted_IsChecked", oldValue)
    End Set
  End Property

  Public ReadOnly Property Submitted_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Submitted")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browse
              If Submitted Is Nothing Then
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

  Public ReadOnly Property Submitted_ToolTip As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("Submitted")
      If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("Submitted_ToolTip", "Enter Submitted")
      Return strToolTip
    End Get
  End Property
#End Region

#Region "TaskDescription Property"
  ''' <summary>
  ''' The 4000-character limit is carried on the attribute. The setter below does not trim the text
  ''' or check its length.
  ''' </summary>
  <VSEditor("tblVisionWorkflowItem", "TaskDescription", MaxLength:=4000)>
  Public Property TaskDescription As String
    Get
      If IsDesignMode Then
        Return "(TaskDescription Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.TaskDescription
      ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
        Return LKVisionWorkflowItemViewModel.GetValue(Of String)("TaskDescription")
      End If
      Return Nothing
    End Get
    Set(ByVal value As String)
      ' Nothing is ignored; assign "" to clear the description.
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue = ItemModel.TaskDescription
      If ChangePropertyValue(Of String)(ItemModel.TaskDescription, value, "TaskDescription") Then Me.RaisePropertyChanged("TaskDescription")
      ItemModel.MarkAsModified()
      If Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of String)("TaskDescription", oldValue)
    End Set
  End Property

  Public ReadOnly Property TaskDescription_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("TaskDescription", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("TaskDescription", "Task Description")

      Return strLabel
    End Get
  End Property

  Public ReadOnly Property TaskDescription_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TaskDescription")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browse
              ' Nothing and "" both count as empty here.
              If TaskDescription = "" Then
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

  Public ReadOnly Property TaskDescription_ToolTip As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("TaskDescription")
      If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("TaskDescription_ToolTip", "Enter Task Description")
      Return strToolTip
    End Get
  End Property
#End Region

#Region "VisionObservation Property"
  ''' <summary>
  ''' Nullable link to an observation that mirrors TortenixForm. VisionObservation_IsChecked derives
  ''' from it, and AvailableVisionObservationLK supplies the entries a tick picks from.
  ''' </summary>
  <VSEditor("tblVisionWorkflowItem", "VisionObservation")>
  Public Property VisionObservation As Nullable(Of Guid)
    Get
      If IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.VisionObservation IsNot Nothing Then
          Return ItemModel.VisionObservation
        Else
          Return Nothing
        End If
      ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
        Return LKVisionWorkflowItemViewModel.GetValue(Of Nullable(Of Guid))("VisionObservation")
      End If
      Return Nothing
    End Get
    Set(ByVal value As Nullable(Of Guid))
      If ItemModel Is Nothing Then Exit Property
      ' Captured before ChangePropertyValue runs, so PropertyModified gets Nothing when an
      ' observation is first linked.
      Dim oldValue = ItemModel.VisionObservation
      ' VisionObservation_Visible and the selected-observation lookup derive from this value, so
      ' they are refreshed with it.
      If ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.VisionObservation, value, "VisionObservation") Then
        RaisePropertyChanged("VisionObservation")
        RaisePropertyChanged("VisionObservation_Visible")
        RaisePropertyChanged("VisionObservation_VisionObservationLK")
      End If
      ItemModel.MarkAsModified()
      If Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of Nullable(Of Guid))("VisionObservation", oldValue)
    End Set
  End Property

  Public ReadOnly Property VisionObservation_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("VisionObservation", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("VisionObservation", "Vision Observation")

      Return strLabel
    End Get
  End Property

  ''' <summary>
  ''' A check box over VisionObservation with the same flow as TortenixForm_IsChecked. Unticking
  ''' clears the value through the VisionObservation setter, and ticking takes the first available
  ''' entry. The IsChecked and Visible notifications and PropertyModified follow on every
  ''' assignment.
  ''' </summary>
  Public Property VisionObservation_IsChecked As Boolean
    Get
      Return VisionObservation IsNot Nothing
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = VisionObservation IsNot Nothing
      If value = False Then
        VisionObservation = Nothing
      Else
        ' As with TortenixForm_IsChecked, having no observations leaves the value Nothing and
        ' the box reverts.
        If AvailableVisionObservationLK Is Nothing OrElse AvailableVisionObservationLK.Count = 0 Then
          ' The title becomes "Select Vision Observation" when the label is not overridden.
          BaseViewModel.DisplayMessage("Select " + VisionObservation_Label, "No 'Vision Observations' found. Please close this form and define at least one 'Vision Observation' in order to select this option")
        Else
          ' Ticking picks the first available observation.
          VisionObservation_VisionObservationLK = AvailableVisionObservationLK(0)
          RaisePropertyChanged("VisionObservation_VisionObservationLK")
        End If
      End If
      RaisePropertyChanged("VisionObservation_IsChecked")
      RaisePropertyChanged("VisionObservation_Visible")
      PropertyModified(Of Boolean)("VisionObservation_IsChecked", oldValue)
    End Set
  End Property

  Public ReadOnly Property VisionObservation_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservation")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browse
              If VisionObservation Is Nothing Then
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

  Public ReadOnly Property VisionObservation_ToolTip As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("VisionObservation")
      If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("VisionObservation_ToolTip", "Enter Vision Observation")
      Return strToolTip
    End Get
  End Property
#End Region

#Region "VisionWorkflow Property"
  ''' <summary>
  ''' Non-nullable Guid that UpdateLKDataAsync copies into the sync model. A change also raises a
  ''' notification for the workflow lookup property alongside its own.
  ''' </summary>
  <VSEditor("tblVisionWorkflowItem", "VisionWorkflow")>
  Public Property VisionWorkflow As Guid
    Get
      If IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.VisionWorkflow
      ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
        Return LKVisionWorkflowItemViewModel.GetValue(Of Guid)("VisionWorkflow")
      End If
      Return Nothing
    End Get
    Set(ByVal value As Guid)
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue = ItemModel.VisionWorkflow
      If ChangePropertyValue(Of Guid)(ItemModel.VisionWorkflow, value, "VisionWorkflow") Then
        RaisePropertyChanged("VisionWorkflow")
        RaisePropertyChanged("VisionWorkflow_VisionWorkflowLK")
      End If
      ItemModel.MarkAsModified()
      If Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of Guid)("VisionWorkflow", oldValue)
    End Set
  End Property

  Public ReadOnly Property VisionWorkflow_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("VisionWorkflow", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("VisionWorkflow", "Vision Workflow")

      Return strLabel
    End Get
  End Property

  ''' <summary>
  ''' There is no Browse-mode rule, so without a user rule this field shows in every view mode
  ''' whatever its value.
  ''' </summary>
  Public ReadOnly Property VisionWorkflow_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionWorkflow")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property VisionWorkflow_ToolTip As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("VisionWorkflow")
      If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("VisionWorkflow_ToolTip", "Enter Vision Workflow")
      Return strToolTip
    End Get
  End Property
#End Region

#Region "VisionWorkflowItem Property"
  ''' <summary>
  ''' This item's own key. The parameterless GetItemAsync fetches with it, and UpdateLKDataAsync
  ''' sends it in the update model and as the ID for a delete sync.
  ''' </summary>
  <VSEditor("tblVisionWorkflowItem", "VisionWorkflowItem")>
  Public Property VisionWorkflowItem As Guid
    Get
      If IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.VisionWorkflowItem
      ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
        ' The lookup row stores this key as "ID", not under the property's own name.
        Return LKVisionWorkflowItemViewModel.GetValue(Of Guid)("ID")
      End If
      Return Nothing
    End Get
    Set(ByVal value As Guid)
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue = ItemModel.VisionWorkflowItem
      If ChangePropertyValue(Of Guid)(ItemModel.VisionWorkflowItem, value, "VisionWorkflowItem") Then Me.RaisePropertyChanged("VisionWorkflowItem")
      ItemModel.MarkAsModified()
      If Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of Guid)("VisionWorkflowItem", oldValue)
    End Set
  End Property

  Public ReadOnly Property VisionWorkflowItem_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("VisionWorkflowItem", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("VisionWorkflowItem", "Vision Workflow Item")

      Return strLabel
    End Get
  End Property

  Public ReadOnly Property VisionWorkflowItem_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionWorkflowItem")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property VisionWorkflowItem_ToolTip As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("VisionWorkflowItem")
      If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("VisionWorkflowItem_ToolTip", "Enter Vision Workflow Item")
      Return strToolTip
    End Get
  End Property
#End Region

#Region "VisionWorkflowItemDsc Property"
  <VSEditor("tblVisionWorkflowItem", "VisionWorkflowItemDsc", MaxLength:=100)>
  Public Property VisionWorkflowItemDsc As String
    Get
      If IsDesignMode Then
        Return "(VisionWorkflowItemDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.VisionWorkflowItemDsc
      ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
        Return LKVisionWorkflowItemViewModel.GetValue(Of String)("VisionWorkflowItemDsc")
      End If
      Return Nothing
    End Get
    Set(ByVal value As String)
      ' Nothing is ignored; assign "" to clear the description.
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue = ItemModel.VisionWorkflowItemDsc
      If ChangePropertyValue(Of String)(ItemModel.VisionWorkflowItemDsc, value, "VisionWorkflowItemDsc") Then Me.RaisePropertyChanged("VisionWorkflowItemDsc")
      ItemModel.MarkAsModified()
      If Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of String)("VisionWorkflowItemDsc", oldValue)
    End Set
  End Property

  Public ReadOnly Property VisionWorkflowItemDsc_Label As String
    Get
      Dim strLabel As String = ""
      ' The fallback text matches VisionWorkflowItem_Label's, but the language key differs, so
      ' translations and user-code labels can tell the two apart.
      If Not UserGetLabelDsc("VisionWorkflowItemDsc", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("VisionWorkflowItemDsc", "Vision Workflow Item")

      Return strLabel
    End Get
  End Property

  Public ReadOnly Property VisionWorkflowItemDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionWorkflowItemDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browse
              ' Nothing and "" both count as empty here.
              If VisionWorkflowItemDsc = "" Then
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

  Public ReadOnly Property VisionWorkflowItemDsc_ToolTip As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("VisionWorkflowItemDsc")
      If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("VisionWorkflowItemDsc_ToolTip", "Enter Vision Workflow Item")
      Return strToolTip
    End Get
  End Property
#End Region

#Region "VisionWorkflowItemNo Property"
  <VSEditor("tblVisionWorkflowItem", "VisionWorkflowItemNo")>
  Public Property VisionWorkflowItemNo As Integer
    Get
      If IsDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.VisionWorkflowItemNo
      ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
        Return LKVisionWorkflowItemViewModel.GetValue(Of Integer)("VisionWorkflowItemNo")
      End If
      Return Nothing
    End Get
    Set(ByVal value As Integer)
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue = ItemModel.VisionWorkflowItemNo
      If ChangePropertyValue(Of Integer)(ItemModel.VisionWorkflowItemNo, value, "VisionWorkflowItemNo") Then Me.RaisePropertyChanged("VisionWorkflowItemNo")
      ItemModel.MarkAsModified()
      If Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of Integer)("VisionWorkflowItemNo", oldValue)
    End Set
  End Property

  Public ReadOnly Property VisionWorkflowItemNo_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("VisionWorkflowItemNo", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("VisionWorkflowItemNo", "Vision Workflow Item No")

      Return strLabel
    End Get
  End Property

  Public ReadOnly Property VisionWorkflowItemNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionWorkflowItemNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browse
              ' A zero item number compares equal to Nothing and is hidden in Browse mode.
              If VisionWorkflowItemNo = Nothing Then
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

  Public ReadOnly Property VisionWorkflowItemNo_ToolTip As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("VisionWorkflowItemNo")
      If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("VisionWorkflowItemNo_ToolTip", "Enter Vision Workflow Item No")
      Return strToolTip
    End Get
  End Property
#End Region

#Region "VisionWorkflowItemPredecessor Property"
  <VSEditor("tblVisionWorkflowItem", "VisionWorkflowItemPredecessor")>
  Public Property VisionWorkflowItemPredecessor As Integer
    Get
      If IsDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.VisionWorkflowItemPredecessor
      ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
        Return LKVisionWorkflowItemViewModel.GetValue(Of Integer)("VisionWorkflowItemPredecessor")
      End If
      Return Nothing
    End Get
    Set(ByVal value As Integer)
      If ItemModel Is Nothing Then Exit Property
      Dim oldValue = ItemModel.VisionWorkflowItemPredecessor
      If ChangePropertyValue(Of Integer)(ItemModel.VisionWorkflowItemPredecessor, value, "VisionWorkflowItemPredecessor") Then Me.RaisePropertyChanged("VisionWorkflowItemPredecessor")
      ItemModel.MarkAsModified()
      If Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of Integer)("VisionWorkflowItemPredecessor", oldValue)
    End Set
  End Property

  Public ReadOnly Property VisionWorkflowItemPredecessor_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("VisionWorkflowItemPredecessor", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("VisionWorkflowItemPredecessor", "Vision Workflow Item Predecessor")

      Return strLabel
    End Get
  End Property

  Public ReadOnly Property VisionWorkflowItemPredecessor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionWorkflowItemPredecessor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browse
              ' A zero predecessor compares equal to Nothing and is hidden in Browse mode.
              If VisionWorkflowItemPredecessor = Nothing Then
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

  Public ReadOnly Property VisionWorkflowItemPredecessor_ToolTip As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("VisionWorkflowItemPredecessor")
      If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("VisionWorkflowItemPredecessor_ToolTip", "Enter Vision Workflow Item Predecessor")
      Return strToolTip
    End Get
  End Property
#End Region

#Region "VisionWorkflowItemType Property"
  ''' <summary>
  ''' Maps the stored type to a word, so the Observation enum member's value gives "Observation".
  ''' The Select compares the nullable byte with each member's numeric value.
  ''' </summary>
  Public ReadOnly Property VisionWorkflowItemType_Formatted As String
    Get
      Dim strFormatted As String = ""
      If Not UserGetFormattedValue("VisionWorkflowItemType", strFormatted) Then
        ' A Nothing type matches no Case and formats as "".
        Select Case VisionWorkflowItemType
          Case VisionWorkflowItemModel.VisionWorkflowItemTypeEnum.Form
            strFormatted = "Form"
          Case VisionWorkflowItemModel.VisionWorkflowItemTypeEnum.Observation
            strFormatted = "Observation"
          Case VisionWorkflowItemModel.VisionWorkflowItemTypeEnum.Task
            strFormatted = "Task"
          Case VisionWorkflowItemModel.VisionWorkflowItemTypeEnum.Upload
            strFormatted = "Upload"
          Case Else
            strFormatted = ""
        End Select
      End If
      Return strFormatted
    End Get
  End Property

  ''' <summary>
  ''' Held as a nullable byte rather than the enum. VisionWorkflowItemType_Formatted and
  ''' SelectedVisionWorkflowItemType turn it into text by matching it against the enum's numeric
  ''' values.
  ''' </summary>
  <VSEditor("tblVisionWorkflowItem", "VisionWorkflowItemType")>
  Public Property VisionWorkflowItemType As Nullable(Of Byte)
    Get
      If IsDesignMode Then
        ' Design mode converts the Form enum member to its byte value as the sample type.
        Return VisionWorkflowItemModel.VisionWorkflowItemTypeEnum.Form
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.VisionWorkflowItemType
      ElseIf LKVisionWorkflowItemViewModel IsNot Nothing Then
        Return LKVisionWorkflowItemViewModel.GetValue(Of Nullable(Of Byte))("VisionWorkflowItemType")
      End If
      Return Nothing
    End Get
    Set(ByVal value As Nullable(Of Byte))
      ' Nothing is ignored, so the type cannot be cleared once set. value.Value is read only
      ' after this check.
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      ' Declared nullable so PropertyModified receives Nothing when the type was never set.
      Dim oldValue As Nullable(Of Byte) = ItemModel.VisionWorkflowItemType
      If ChangePropertyValue(Of Byte)(ItemModel.VisionWorkflowItemType, value.Value, "VisionWorkflowItemType") Then
        Me.RaisePropertyChanged("VisionWorkflowItemType")
        ' Only the formatted text is refreshed with the type. The per-option visibility properties
        ' below do not depend on the value, so they are not raised.
        Me.RaisePropertyChanged("VisionWorkflowItemType_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      PropertyModified(Of Nullable(Of Byte))("VisionWorkflowItemType", oldValue)
    End Set
  End Property

  Public ReadOnly Property VisionWorkflowItemType_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("VisionWorkflowItemType", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("VisionWorkflowItemType", "Vision Workflow Item Type")

      Return strLabel
    End Get
  End Property

  ''' <summary>
  ''' There is no Browse-mode rule, so an unset type still shows in Browse mode unless user code
  ''' hides it.
  ''' </summary>
  Public ReadOnly Property VisionWorkflowItemType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionWorkflowItemType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Visibility for the Form choice. Like the other three type options below, Notspecified shows
  ''' the option in every view mode, and only user code can hide it.
  ''' </summary>
  Public ReadOnly Property VisionWorkflowItemType_Form_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionWorkflowItemType_Form")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property VisionWorkflowItemType_Observation_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionWorkflowItemType_Observation")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property VisionWorkflowItemType_Task_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionWorkflowItemType_Task")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property VisionWorkflowItemType_Upload_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionWorkflowItemType_Upload")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property VisionWorkflowItemType_ToolTip As String
    Get
      Dim strToolTip As String = UserDefinedToolTip("VisionWorkflowItemType")
      If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("VisionWorkflowItemType_ToolTip", "Enter Vision Workflow Item Type")
      Return strToolTip
    End Get
  End Property
#End Region

#Region "Lookup ViewModels"
  ''' <summary>
  ''' Typed view of the base LKViewModel, which the constructor sets and InitLookupViewModel
  ''' replaces. The field getters read it only while ItemModel is Nothing, asking GetValue for each
  ''' value by column name.
  ''' </summary>
  Public ReadOnly Property LKVisionWorkflowItemViewModel As LKVisionWorkflowItemViewModel
    Get
      Return LKViewModel
    End Get
  End Property
#End Region

#End Region

#Region "ViewModel RootViewModel"
  Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
    Get
      ' A standalone item has no root view model.
      If ParentCollection Is Nothing Then Return Nothing
      ' Attached items resolve to the same root as their parent collection.
      Return ParentCollection.RootViewModel
    End Get
  End Property
#End Region

#Region "New"
  ''' <summary>
  ''' ItemModel may be Nothing, in which case the item shows lookup-row values until GetItemAsync
  ''' fetches the model. With Attach False the item stays out of the collection's VmList, and its
  ''' setters leave the collection's Modified flag alone.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As VisionWorkflowItemViewModelCollection,
                 ByVal Attach As Boolean,
                 ByVal ItemModel As IBaseModel,
                 Optional ByVal LKViewModel As ILKBaseViewModel = Nothing,
                 Optional ByVal ComplexViewModel As Boolean = False)

    'Set Parent ViewModel
    Me.ParentListCollection = ParentCollection
    ' ParentCollection may be Nothing for a standalone item; the ?. then leaves ParentViewModel
    ' Nothing.
    Me.ParentViewModel = ParentCollection?.ParentViewModel              'Shortcut to save writing "Me.ParentCollection.ParentViewModel" everywhere in code

    'Set Models
    Me.ItemModelBase = ItemModel
    Me.LKViewModel = LKViewModel

    'Attach to Parent Collection
    Me.Attached = Attach

    Me.ComplexViewModel = ComplexViewModel
    ' Attach = True requires a ParentCollection. The item joins VmList before
    ' InitialiseViewModel runs, with its models and Attached already set.
    If Attach Then Me.ParentCollection.VmList.Add(Me)

    'Set reference to edited in select forms
    ItemTypeDsc = "VisionWorkflowItems"

    'Initialise View Model
    Call InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' Replaces the lookup view model with one over an empty lookup model.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    Dim lkViewModel As New LKVisionWorkflowItemViewModel
    With lkViewModel
      .LKVisionWorkflowItemModel = New LKVisionWorkflowItemModel
    End With
    ' Any lookup view model given to the constructor is replaced by this one.
    Me.LKViewModel = lkViewModel
  End Sub
#End Region

#Region "Lookup Collections"

#Region "TortenixForm Lookup"
  Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      ' Items in a collection share the collection's lookup list rather than each holding their
      ' own.
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.TortenixFormLK
      Else
        Return m_TortenixFormLK
      End If
    End Get
    Set(value As List(Of LKTortenixFormViewModel))
      ' The setter always writes the local field, but the getter returns the parent collection's
      ' list whenever there is one. A list set here is only read back on a standalone item. The
      ' notification raised names TortenixForm, not TortenixFormLK.
      If ChangePropertyValue(m_TortenixFormLK, value) Then RaisePropertyChanged("TortenixForm")
    End Set
  End Property
  ''' <summary>
  ''' Lookup list for a standalone item. LoadLookupsAsync writes it through the TortenixFormLK
  ''' setter, but for an attached item the getter returns the collection's list instead.
  ''' </summary>
  Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
  Private m_TortenixForm_TortenixFormLK As LKTortenixFormViewModel

  ''' <summary>
  ''' The ToList branch builds a new list on each read, so callers that read it twice work on
  ''' separate lists. For example, a standalone item with no GetAvailableLK result and three loaded
  ''' forms gets whatever FilterLookup selects from those three.
  ''' </summary>
  Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      ' A result from GetAvailableLK takes precedence. FilterLookup applies only when it returns
      ' Nothing, and with no lookup list either the result is Nothing.
      Dim AvailableLK As IEnumerable(Of LKTortenixFormViewModel) = GetAvailableLK(Of LKTortenixFormViewModel)()
      ' Any non-Nothing result is used, even an empty one. An empty GetAvailableLK result
      ' therefore leaves Count at 0, and ticking TortenixForm_IsChecked shows the no-forms
      ' message.
      If AvailableLK IsNot Nothing Then
        Return AvailableLK.ToList
      Else
        If TortenixFormLK IsNot Nothing Then
          Return FilterLookup("TortenixForm", TortenixFormLK)
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
#End Region

#Region "VisionObservation Lookup"
  Public Property VisionObservationLK As List(Of LKVisionObservationViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.VisionObservationLK
      Else
        Return m_VisionObservationLK
      End If
    End Get
    Set(value As List(Of LKVisionObservationViewModel))
      ' As with TortenixFormLK, the list is stored locally but read back only when there is no
      ' parent collection.
      If ChangePropertyValue(m_VisionObservationLK, value) Then RaisePropertyChanged("VisionObservation")
    End Set
  End Property
  ''' <summary>
  ''' Standalone lookup list for observations, filled by LoadLookupsAsync through the
  ''' VisionObservationLK setter.
  ''' </summary>
  Private m_VisionObservationLK As List(Of LKVisionObservationViewModel)
  Private m_VisionObservation_VisionObservationLK As LKVisionObservationViewModel

  Public ReadOnly Property AvailableVisionObservationLK As List(Of LKVisionObservationViewModel)
    Get
      ' A result from GetAvailableLK takes precedence. FilterLookup applies only when it returns
      ' Nothing, and with no lookup list either the result is Nothing.
      Dim AvailableLK As IEnumerable(Of LKVisionObservationViewModel) = GetAvailableLK(Of LKVisionObservationViewModel)()
      If AvailableLK IsNot Nothing Then
        Return AvailableLK.ToList
      Else
        If VisionObservationLK IsNot Nothing Then
          Return FilterLookup("VisionObservation", VisionObservationLK)
        Else
          Return Nothing
        End If
      End If
    End Get
  End Property
#End Region

#End Region

#Region "Lookup Fields"

#Region "TortenixForm Lookup Fields"
  ''' <summary>
  ''' Read through the selected lookup entry with ?., so the result is Nothing when no form entry is
  ''' selected.
  ''' </summary>
  <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
  Public ReadOnly Property TortenixForm_TortenixFormDsc As String
    Get
      If IsDesignMode Then
        Return "(TortenixFormDsc Value)"
      Else
        Return TortenixForm_TortenixFormLK?.TortenixFormDsc
      End If
    End Get
  End Property

  Public ReadOnly Property TortenixForm_TortenixFormDsc_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("TortenixForm_TortenixFormDsc", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")

      Return strLabel
    End Get
  End Property

  Public ReadOnly Property TortenixForm_TortenixFormDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browse
              ' With no form selected the description is Nothing, which compares equal to "" and
              ' hides the field.
              If TortenixForm_TortenixFormDsc = "" Then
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
  ''' The selected entry is copied into a local first, so it is fetched once per read.
  ''' </summary>
  <VSEditor("tblTortenixForm", "TortenixFormType")>
  Public ReadOnly Property TortenixForm_TortenixFormType As Integer
    Get
      If IsDesignMode Then
        Return 1
      Else
        Dim FormLK As LKTortenixFormViewModel = TortenixForm_TortenixFormLK
        If FormLK Is Nothing Then
          ' With no selected form this reads 0, which formats as "" and is hidden in Browse
          ' mode.
          Return 0
        Else
          Return FormLK.TortenixFormType
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' For example, a selected form whose type is 5 shows "Tuition Application".
  ''' </summary>
  Public ReadOnly Property TortenixForm_TortenixFormType_Formatted As String
    Get
      Dim strFormatted As String = ""
      If Not UserGetFormattedValue("TortenixForm_TortenixFormType", strFormatted) Then
        ' Form type codes 1 to 8 map to these names; 0 and any other value show as "".
        Select Case TortenixForm_TortenixFormType
          Case 1
            strFormatted = "Audition Application"
          Case 2
            strFormatted = "Event Application"
          Case 3
            strFormatted = "Exam Application"
          Case 4
            strFormatted = "Group Application"
          Case 5
            strFormatted = "Tuition Application"
          Case 6
            strFormatted = "Hire Application"
          Case 7
            strFormatted = "Record Card"
          Case 8
            strFormatted = "Note Of Interest"
          Case Else
            strFormatted = ""
        End Select
      End If
      Return strFormatted
    End Get
  End Property

  Public ReadOnly Property TortenixForm_TortenixFormType_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("TortenixForm_TortenixFormType", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")

      Return strLabel
    End Get
  End Property

  Public ReadOnly Property TortenixForm_TortenixFormType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browse
              If TortenixForm_TortenixFormType = Nothing Then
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
  ''' Visibility for one form-type name. This option and the six that follow show in every view mode
  ''' unless user code hides them.
  ''' </summary>
  Public ReadOnly Property TortenixForm_TortenixFormType_AuditionApplication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormType_AuditionApplication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TortenixForm_TortenixFormType_EventApplication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormType_EventApplication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TortenixForm_TortenixFormType_ExamApplication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormType_ExamApplication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TortenixForm_TortenixFormType_GroupApplication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormType_GroupApplication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TortenixForm_TortenixFormType_TuitionApplication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormType_TuitionApplication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TortenixForm_TortenixFormType_HireApplication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormType_HireApplication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TortenixForm_TortenixFormType_RecordCard_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormType_RecordCard")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TortenixForm_TortenixFormType_NoteOfInterest_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TortenixForm_TortenixFormType_NoteOfInterest")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblTortenixForm", "AllowTeacherToView")>
  Public ReadOnly Property TortenixForm_AllowTeacherToView As Boolean
    Get
      If IsDesignMode Then
        Return False
      Else
        Dim FormLK As LKTortenixFormViewModel = TortenixForm_TortenixFormLK
        ' Without a selected form this reads False.
        If FormLK Is Nothing Then
          Return False
        Else
          Return FormLK.AllowTeacherToView
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property TortenixForm_AllowTeacherToView_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("TortenixForm_AllowTeacherToView", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")

      Return strLabel
    End Get
  End Property

  ''' <summary>
  ''' There is no Browse-mode rule, so a False value still shows when user code does not decide.
  ''' </summary>
  Public ReadOnly Property TortenixForm_AllowTeacherToView_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TortenixForm_AllowTeacherToView")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Shares the language key "Archive" with VisionObservation_Archive_Label, so one translation
  ''' covers both unless UserGetLabelDsc supplies a label for either.
  ''' </summary>
  Public ReadOnly Property TortenixForm_Archive_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("TortenixForm_Archive", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")

      Return strLabel
    End Get
  End Property

  ''' <summary>
  ''' Shown in every view mode unless user code hides it.
  ''' </summary>
  Public ReadOnly Property TortenixForm_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TortenixForm_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "VisionObservation Lookup Fields"
  ''' <summary>
  ''' Through the ?. on the selected entry, this is Nothing when no observation entry is selected.
  ''' </summary>
  <VSEditor("tblVisionObservation", "VisionObservationDsc", MaxLength:=100)>
  Public ReadOnly Property VisionObservation_VisionObservationDsc As String
    Get
      If IsDesignMode Then
        Return "(VisionObservationDsc Value)"
      Else
        Return VisionObservation_VisionObservationLK?.VisionObservationDsc
      End If
    End Get
  End Property

  Public ReadOnly Property VisionObservation_VisionObservationDsc_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("VisionObservation_VisionObservationDsc", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("VisionObservationDsc", "Vision Observation")

      Return strLabel
    End Get
  End Property

  Public ReadOnly Property VisionObservation_VisionObservationDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservation_VisionObservationDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Browse
              ' With no observation selected the description is Nothing, which compares equal to
              ' "" and hides the field.
              If VisionObservation_VisionObservationDsc = "" Then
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

  Public ReadOnly Property VisionObservation_Archive_Label As String
    Get
      Dim strLabel As String = ""
      If Not UserGetLabelDsc("VisionObservation_Archive", strLabel) Then strLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")

      Return strLabel
    End Get
  End Property

  Public ReadOnly Property VisionObservation_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VisionObservation_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#End Region

#Region "CRUD"

#Region "Reading"
  ''' <summary>
  ''' Lets callers ask for data without forcing a reload. An item that already holds a model returns
  ''' at once, and only a lookup-only item goes on to GetItemAsync. That call may still return
  ''' without fetching if UpdateRequiredAsync says no update is needed.
  ''' </summary>
  Public Shadows Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
    ' Fetches only when no model is held; otherwise it returns a new reply without contacting
    ' the server. The method is declared Shadows, so a call through a base-class reference does
    ' not run this version.
    If ItemModel Is Nothing Then Return Await Me.GetItemAsync()
    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' Delegates to the ID overload with the item's own key and passes the dependants mask through.
  ''' </summary>
  Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Without an ItemModel, the ID comes from the lookup row's "ID" field.
    Return Await GetItemAsync(Me.VisionWorkflowItem, IncludeDependantsMask)
  End Function

  ''' <summary>
  ''' The steps run in this order: store the mask, ask UpdateRequiredAsync, load lookups for a
  ''' standalone item, run BeforeGetItem, fetch the model, load linked tables, run the after-get
  ''' hook, then clear Modified. Attached items skip the lookup step because their lookup lists come
  ''' from the parent collection.
  ''' </summary>
  Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

    'Check id data has been modified and potentially warn user
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When no update is required nothing is fetched and the current ItemModel is kept.
    If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext

    'Load Parent collection lookups
    If ParentCollection Is Nothing Then
      ' LoadLookupsAsync returns True on every path, so LookupsLoaded ends True here even when
      ' both lookup requests failed.
      Me.LookupsLoaded = Await LoadLookupsAsync()
    End If

    'Retrieve Data from Database
    BeforeGetItem()

    Dim ServerReply As ServerModelReplyContext(Of VisionWorkflowItemModel) = Await New VisionWorkflowItemProxy(UseMaster()).GetVisionWorkflowItemModelAsync(ID)

    ' A successful reply with no model is turned into a failure, so callers never see Success
    ' without data. ItemModel is left unchanged in that case.
    If ServerReply.Success Then
      ' The failure message carries the requested ID, so the caller can see which record was
      ' missing.
      If ServerReply.Model Is Nothing Then
        ServerReply.ResultInformation = ""
        ServerReply.Success = False
        ServerReply.ErrorContext = New ErrorContext($"VisionWorkflowItem with ID {ID} not found", "", "")
        Return ServerReply.ToServerReplyContext
      End If
      ' Replacing ItemModel switches every field getter from the lookup row to this model.
      Me.ItemModel = ServerReply.Model

      ' The replies from the linked-table load and the after-get hook are not checked. The
      ' returned result reflects only the model fetch.
      Dim LoadSubListReply = Await LoadLinkedTablesAsync()
      Dim AfterGetItemReply = Await AfterGetItemAsync()
      Me.Modified = False       'We want to wait until data is read frm all subsidiary tables before marking the item as unmodified

    End If

    ' A failed fetch reply is returned unchanged, and ItemModel keeps whatever it held before.
    Return ServerReply.ToServerReplyContext
  End Function

  ''' <summary>
  ''' Returns a new reply at once without contacting the server.
  ''' </summary>
  Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  ''' <summary>
  ''' Returns at once, so the linked-table step in GetItemAsync adds no data for this item.
  ''' </summary>
  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function
#End Region

#Region "Update"
  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

    ' Order matters here. The before-update hook can stop the save before anything is sent, and
    ' each later step runs only if the previous one succeeded.
    Dim ServerReply As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
    If Not ServerReply.Success Then Return ServerReply

    ' The same proxy instance serves both the update and the later UpdateLKDataAsync call.
    Dim VisionWorkflowItemProxy As New VisionWorkflowItemProxy(UseMaster)

    ' The whole ItemModel is sent. The view model's own properties are not re-read for this call.
    ServerReply = Await VisionWorkflowItemProxy.UpdateVisionWorkflowItemModelAsync(ItemModel)
    If Not ServerReply.Success Then Return ServerReply

    ServerReply = Await Me.AfterUpdateUserCodeAsync
    If Not ServerReply.Success Then Return ServerReply

    ' Modified is cleared only after the server update and the after-update hook both succeed.
    ' Any failure returns early and leaves the item marked modified.
    Me.Modified = False
    ' The sync step runs after Modified is cleared, and its outcome does not change the reply
    ' returned, which is the after-update hook's.
    Await UpdateLKDataAsync(VisionWorkflowItemProxy)
    Return ServerReply
  End Function

  ''' <summary>
  ''' Public, so callers can run the sync step on its own with a proxy they supply. It returns no
  ''' reply and does not touch Modified.
  ''' </summary>
  Public Async Function UpdateLKDataAsync(ByVal VisionWorkflowItemProxy As VisionWorkflowItemProxy) As Task
    ' ItemModel must be set here. An item flagged as added or modified is synced as an update.
    ' The delete branch is reached only otherwise, and an item with neither flag sends nothing.
    If ItemModel.WasAddedOrModified Then
      ' The sync model is built from this view model's properties, which read from ItemModel
      ' while it is set.
      Dim VisionWorkflowItemModel As New VisionWorkflowItemModel
      ' All fifteen stored fields are copied. None of the lookup, label or formatted properties
      ' are included.
      With VisionWorkflowItemModel
        .VisionWorkflowItem = VisionWorkflowItem
        .VisionWorkflow = VisionWorkflow
        .VisionWorkflowItemDsc = VisionWorkflowItemDsc
        .VisionWorkflowItemNo = VisionWorkflowItemNo
        .VisionWorkflowItemPredecessor = VisionWorkflowItemPredecessor
        .VisionWorkflowItemType = VisionWorkflowItemType
        .TortenixForm = TortenixForm
        .VisionObservation = VisionObservation
        .TaskDescription = TaskDescription
        .StartDateOffset = StartDateOffset
        .ResponsibilityOf = ResponsibilityOf
        .Mandatory = Mandatory
        .Duration = Duration
        .Submitted = Submitted
        .Progress = Progress
      End With

      Await VisionWorkflowItemProxy.UpdateVisionWorkflowItemToSyncAsync(True, VisionWorkflowItemModel)

    ElseIf ItemModel.WasDeleted Then
      ' Deletion is synced by ID only.
      Await VisionWorkflowItemProxy.DeleteVisionWorkflowItemToSyncAsync(True, Me.VisionWorkflowItem)
    End If
  End Function


#End Region

#End Region

#Region "Validation"

  ''' <summary>
  ''' Runs its body once per item instance, with LookupsLoaded guarding two sequential lookup
  ''' requests: forms first, then observations. Each reply's models are wrapped into lookup view
  ''' models and stored through the lookup list setters.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    ' The flag is set before the first await, so a second call made while lookups are still
    ' loading skips the load instead of starting another. It also means a failed load is not
    ' retried on later calls.
    If Not Me.LookupsLoaded Then
      Me.LookupsLoaded = True

      'Load TortenixForm lookups
      Dim TortenixFormReply = Await (New TortenixFormProxy(UseMaster)).TortenixFormLookupAsync("").ConfigureAwait(False)
      ' Receives one view model per returned model, in the order the reply lists them.
      Dim NewTortenixFormLK As New List(Of LKTortenixFormViewModel)
      If TortenixFormReply.Success Then
        For Each NewLK As LKTortenixFormModel In TortenixFormReply.ModelList
          NewTortenixFormLK.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = NewLK})
        Next
        ' Stored through the TortenixFormLK setter, which writes the item's own field. An attached
        ' item's getter still returns the collection's list.
        Me.TortenixFormLK = NewTortenixFormLK
      Else
        ' On failure an empty list is stored rather than Nothing, so the lookup reads as having
        ' no entries.
        Me.TortenixFormLK = New List(Of LKTortenixFormViewModel)
      End If
      ' AvailableTortenixFormLK is recalculated on each read, so this notification lets bound
      ' choice lists fetch the new entries.
      RaisePropertyChanged("AvailableTortenixFormLK")
      RaisePropertyChanged("TortenixForm_DisplayName")

      'Load VisionObservation lookups
      Dim VisionObservationReply = Await (New VisionObservationProxy(UseMaster)).VisionObservationLookupAsync("").ConfigureAwait(False)
      ' The observation request starts only after the form request has finished. Both awaits use
      ' ConfigureAwait(False), so the code after each await may continue on a thread-pool thread,
      ' and the stores and notifications that follow can run off the calling thread.
      Dim NewVisionObservationLK As New List(Of LKVisionObservationViewModel)
      If VisionObservationReply.Success Then
        For Each NewLK As LKVisionObservationModel In VisionObservationReply.ModelList
          NewVisionObservationLK.Add(New LKVisionObservationViewModel With {.LKVisionObservationModel = NewLK})
        Next
        ' As with the forms, the list lands in the item's own field through the setter.
        Me.VisionObservationLK = NewVisionObservationLK
      Else
        Me.VisionObservationLK = New List(Of LKVisionObservationViewModel)
      End If
      ' Lets bound observation choice lists re-read the recalculated AvailableVisionObservationLK.
      RaisePropertyChanged("AvailableVisionObservationLK")
      RaisePropertyChanged("VisionObservation_DisplayName")

    End If
    ' Runs on every call, including calls where the lookups were already loaded.
    Await LoadLookupsCompletedAsync()
    ' True is returned even when both lookup requests failed. Failure shows only as empty lookup
    ' lists.
    Return True
  End Function

#End Region

End Class
