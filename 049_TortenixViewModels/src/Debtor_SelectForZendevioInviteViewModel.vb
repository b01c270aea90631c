' Wraps one Debtor_SelectForZendevioInviteModel as a bindable list row that exposes contact fields
' and configuration email fields, each with a label, a visibility flag and a tooltip. Getters read
' straight from ItemModel, or return fixed placeholder text while Bootstrapper.isDesignMode is
' true. Every setter follows the same sequence: capture the old value, pass the new one through
' ChangePropertyValue, raise PropertyChanged only on a reported change, then mark the model, the
' row, the parent collection (when attached) and the per-field change record as modified. Labels,
' visibility and tooltips are asked of user-level overrides first, and fall back to defaults in
' this file. The constructor links the row to its collection before ViewModelInitialisation runs.
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

''' <summary>
''' One selectable row of a Debtor_SelectForZendevioInviteViewModelCollection. Every field repeats
''' the same pattern: a value property backed by ItemModel, plus _Label, _Visible and _ToolTip
''' properties keyed by the field name. The name strings passed to RaisePropertyChanged,
''' PropertyModified and the label, visibility and tooltip lookups must match the property names,
''' or bindings and per-field settings stop lining up.
''' </summary>
Public Class Debtor_SelectForZendevioInviteViewModel
  Inherits ListItemBaseViewModel

  ''' <summary>
  ''' Owning collection, set only by the constructor outside design mode; setters write its Modified
  ''' flag when Attached, and the two parent view-model properties below delegate through it.
  ''' </summary>
  Property ParentCollection As Debtor_SelectForZendevioInviteViewModelCollection

  ''' <summary>
  ''' Typed view over the base class's ItemModelBase; both names refer to the same stored object, so
  ''' assigning either one replaces the model for every field property.
  ''' </summary>
  Property ItemModel() As Debtor_SelectForZendevioInviteModel
    Get
      ' DirectCast passes Nothing through unchanged but throws InvalidCastException if
      ' ItemModelBase holds a different model type.
      Return DirectCast(ItemModelBase, Debtor_SelectForZendevioInviteModel)
    End Get
    Set(value As Debtor_SelectForZendevioInviteModel)
      ItemModelBase = value
    End Set
  End Property

  ''' <summary>
  ''' The attribute carries table and column metadata for this field; the property code itself does
  ''' nothing with it.
  ''' </summary>
  <VSEditor("tblContact", "ContactID")>
  Public Property [ContactID] As System.Guid
    Get
      ' Design mode returns a fixed value without touching ItemModel, so a designer can render the
      ' row with no model loaded.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If (ItemModel Is Nothing) Then
          Return Nothing
        Else
          Return ItemModel.ContactID
        End If
      End If
    End Get
    Set(ByVal value As System.Guid)
      ' Guid is a value type, so unlike the string setters below there is no Nothing guard and
      ' every assignment runs the full sequence.
      Dim changed As Boolean = False
      ' Captured before ChangePropertyValue runs so that PropertyModified receives the pre-change
      ' value as its old value.
      Dim oldValue As System.Guid = ItemModel.ContactID
      Dim callValidate As Boolean = False
      changed = ChangePropertyValue(ItemModel.ContactID, value, "ContactID")
      ' Only PropertyChanged depends on the result of ChangePropertyValue; the modified-marking
      ' steps below run even when the same value is assigned again.
      If changed Then RaisePropertyChanged("ContactID")
      ItemModel.MarkAsModified()
      ' A row built with Attach set to False never touches its collection's flag, although it
      ' still marks itself and its model.
      If Attached Then ParentCollection.Modified = True
      Modified = True
      ' Reports the field name with the captured old value; the name string must match the
      ' property name for the per-field change tracking to line up.
      PropertyModified("ContactID", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Resolves the display label in two stages: a user-level override first, then the text table.
  ''' </summary>
  Public ReadOnly Property [ContactID_Label]() As String
    Get
      Dim labelName As String = "ContactID"
      Dim labelDsc As String = ""
      ' When UserGetLabelDsc returns False, GetTextString is asked for key "ContactID" with
      ' "Contact ID" as its default text.
      If Not UserGetLabelDsc(labelName, labelDsc) Then
        labelDsc = EnsembleViewModel.GetTextString("ContactID", "Contact ID")

      End If

      Return labelDsc
    End Get

  End Property

  ''' <summary>
  ''' Maps the user-level visibility setting to a Boolean; any enum value not listed falls to Case
  ''' Else and hides the field.
  ''' </summary>
  Public ReadOnly Property [ContactID_Visible]() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        ' For this field both view modes return True, so under NonZeroOrSelected the ID is never
        ' hidden, unlike the string fields whose HTML branch checks for an empty value.
        Case TortenixCoreEnums.CheckVisibilityEnum.NonZeroOrSelected

          If ViewMode = TortenixCoreEnums.ViewModeEnum.Html Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select

    End Get
  End Property

  ''' <summary>
  ''' A user-defined tooltip wins; VB's "=" treats Nothing as equal to "", so a missing or empty
  ''' tooltip both fall back to the generated text.
  ''' </summary>
  Public ReadOnly Property [ContactID_ToolTip]() As String
    Get
      Dim tooltip As String = Me.UserDefinedToolTip("ContactID")
      If tooltip = "" Then tooltip = "Enter ContactID"
      Return tooltip

    End Get
  End Property


  ''' <summary>
  ''' MaxLength is only declared in the attribute; the setter accepts strings of any length.
  ''' </summary>
  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public Property [Title] As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Title Value)"
      Else
        If (ItemModel Is Nothing) Then
          Return Nothing
        Else
          Return ItemModel.Title
        End If
      End If
    End Get
    Set(ByVal value As String)
      ' A Nothing assignment is ignored without error, so a binding can clear Title to "" but
      ' never to Nothing; no change event or modified flag results.
      If value IsNot Nothing Then
        Dim changed As Boolean = False
        Dim oldValue As String = ItemModel.Title
        Dim callValidate As Boolean = False
        ' The same sequence as ContactID follows: PropertyChanged only on change, modified flags
        ' every time.
        changed = ChangePropertyValue(ItemModel.Title, value, "Title")
        If changed Then RaisePropertyChanged("Title")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Title", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property [Title_Label]() As String
    Get
      Dim labelName As String = "Title"
      Dim labelDsc As String = ""
      If Not UserGetLabelDsc(labelName, labelDsc) Then
        ' Falls back to text key "Title" with "Title" as the default.
        labelDsc = EnsembleViewModel.GetTextString("Title", "Title")

      End If

      Return labelDsc
    End Get

  End Property

  Public ReadOnly Property [Title_Visible]() As Boolean
    Get

      Select Case UserCodeCheckVisibility("Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NonZeroOrSelected

          ' Hiding empty values applies only in the HTML view; every other view mode shows the
          ' field under NonZeroOrSelected.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Html Then
            ' Nothing and "" both compare equal to "" here, so an HTML row with Title Nothing or
            ' "" hides the field, while the same row in another view mode shows it.
            If Me.Title = "" Then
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

  Public ReadOnly Property [Title_ToolTip]() As String
    Get
      Dim tooltip As String = Me.UserDefinedToolTip("Title")
      ' With no user tooltip the result is "Enter Title".
      If tooltip = "" Then tooltip = "Enter Title"
      Return tooltip

    End Get
  End Property


  ''' <summary>
  ''' MaxLength 30 is declared metadata; nothing in this class enforces it.
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public Property [FirstName] As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(FirstName Value)"
      Else
        If (ItemModel Is Nothing) Then
          Return Nothing
        Else
          Return ItemModel.FirstName
        End If
      End If
    End Get
    Set(ByVal value As String)
      ' Assigning Nothing does nothing, which keeps the oldValue and PropertyModified steps from
      ' ever recording a Nothing value.
      If value IsNot Nothing Then
        Dim changed As Boolean = False
        Dim oldValue As String = ItemModel.FirstName
        Dim callValidate As Boolean = False
        changed = ChangePropertyValue(ItemModel.FirstName, value, "FirstName")
        If changed Then RaisePropertyChanged("FirstName")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' The old value is recorded on every assignment; a same-value assignment reports an old
        ' value equal to the current value.
        PropertyModified("FirstName", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property [FirstName_Label]() As String
    Get
      Dim labelName As String = "FirstName"
      Dim labelDsc As String = ""
      If Not UserGetLabelDsc(labelName, labelDsc) Then
        ' Example: with no user override the label resolves through key "FirstName" to the default
        ' "First Name", or to whatever the text table holds for that key.
        labelDsc = EnsembleViewModel.GetTextString("FirstName", "First Name")

      End If

      Return labelDsc
    End Get

  End Property

  Public ReadOnly Property [FirstName_Visible]() As Boolean
    Get

      Select Case UserCodeCheckVisibility("FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NonZeroOrSelected

          If ViewMode = TortenixCoreEnums.ViewModeEnum.Html Then
            ' In HTML view a row whose FirstName is "" (or Nothing) reports False; a row with
            ' "Ann" reports True.
            If Me.FirstName = "" Then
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

  Public ReadOnly Property [FirstName_ToolTip]() As String
    Get
      Dim tooltip As String = Me.UserDefinedToolTip("FirstName")
      ' Yields "Enter FirstName" when no user tooltip is defined.
      If tooltip = "" Then tooltip = "Enter FirstName"
      Return tooltip

    End Get
  End Property


  ''' <summary>
  ''' Another tblContact-backed field with the same getter and setter shape as FirstName.
  ''' </summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public Property [LastName] As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(LastName Value)"
      Else
        If (ItemModel Is Nothing) Then
          Return Nothing
        Else
          Return ItemModel.LastName
        End If
      End If
    End Get
    Set(ByVal value As String)
      ' Nothing is skipped; an empty string still passes and marks the row and collection as
      ' modified.
      If value IsNot Nothing Then
        Dim changed As Boolean = False
        Dim oldValue As String = ItemModel.LastName
        Dim callValidate As Boolean = False
        changed = ChangePropertyValue(ItemModel.LastName, value, "LastName")
        If changed Then RaisePropertyChanged("LastName")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("LastName", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property [LastName_Label]() As String
    Get
      Dim labelName As String = "LastName"
      Dim labelDsc As String = ""
      If Not UserGetLabelDsc(labelName, labelDsc) Then
        ' Default label text is "Last Name" for key "LastName".
        labelDsc = EnsembleViewModel.GetTextString("LastName", "Last Name")

      End If

      Return labelDsc
    End Get

  End Property

  Public ReadOnly Property [LastName_Visible]() As Boolean
    Get

      Select Case UserCodeCheckVisibility("LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NonZeroOrSelected

          If ViewMode = TortenixCoreEnums.ViewModeEnum.Html Then
            ' Empty values are hidden only in HTML view under NonZeroOrSelected.
            If Me.LastName = "" Then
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

  Public ReadOnly Property [LastName_ToolTip]() As String
    Get
      Dim tooltip As String = Me.UserDefinedToolTip("LastName")
      If tooltip = "" Then tooltip = "Enter LastName"
      Return tooltip

    End Get
  End Property


  ''' <summary>
  ''' The declared MaxLength is 100; the email format is not validated here.
  ''' </summary>
  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public Property [Email] As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Email Value)"
      Else
        If (ItemModel Is Nothing) Then
          Return Nothing
        Else
          Return ItemModel.Email
        End If
      End If
    End Get
    Set(ByVal value As String)
      ' Guarding Nothing keeps ChangePropertyValue and the modified flags from running for an
      ' unset value.
      If value IsNot Nothing Then
        Dim changed As Boolean = False
        Dim oldValue As String = ItemModel.Email
        Dim callValidate As Boolean = False
        changed = ChangePropertyValue(ItemModel.Email, value, "Email")
        If changed Then RaisePropertyChanged("Email")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Email", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property [Email_Label]() As String
    Get
      Dim labelName As String = "Email"
      Dim labelDsc As String = ""
      If Not UserGetLabelDsc(labelName, labelDsc) Then
        ' The key and default text are both "Email", so a missing text-table entry still produces
        ' a readable label.
        labelDsc = EnsembleViewModel.GetTextString("Email", "Email")

      End If

      Return labelDsc
    End Get

  End Property

  Public ReadOnly Property [Email_Visible]() As Boolean
    Get

      Select Case UserCodeCheckVisibility("Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NonZeroOrSelected

          If ViewMode = TortenixCoreEnums.ViewModeEnum.Html Then
            ' A debtor with no Email loses this column in HTML output under NonZeroOrSelected, but
            ' keeps it in other view modes.
            If Me.Email = "" Then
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

  Public ReadOnly Property [Email_ToolTip]() As String
    Get
      Dim tooltip As String = Me.UserDefinedToolTip("Email")
      If tooltip = "" Then tooltip = "Enter Email"
      Return tooltip

    End Get
  End Property


  ''' <summary>
  ''' The last tblContact-backed field; the three that follow are declared against tblConfiguration,
  ''' so one row mixes contact and configuration values.
  ''' </summary>
  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public Property [Mobile1] As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Mobile1 Value)"
      Else
        If (ItemModel Is Nothing) Then
          Return Nothing
        Else
          Return ItemModel.Mobile1
        End If
      End If
    End Get
    Set(ByVal value As String)
      ' The same Nothing guard as the other string setters; only non-Nothing values reach the
      ' modified-marking sequence.
      If value IsNot Nothing Then
        Dim changed As Boolean = False
        Dim oldValue As String = ItemModel.Mobile1
        Dim callValidate As Boolean = False
        changed = ChangePropertyValue(ItemModel.Mobile1, value, "Mobile1")
        If changed Then RaisePropertyChanged("Mobile1")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("Mobile1", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property [Mobile1_Label]() As String
    Get
      Dim labelName As String = "Mobile1"
      Dim labelDsc As String = ""
      If Not UserGetLabelDsc(labelName, labelDsc) Then
        ' Example: key "Mobile1" falls back to "Mobile 1", with a space that the tooltip text
        ' "Enter Mobile1" lacks.
        labelDsc = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")

      End If

      Return labelDsc
    End Get

  End Property

  Public ReadOnly Property [Mobile1_Visible]() As Boolean
    Get

      Select Case UserCodeCheckVisibility("Mobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NonZeroOrSelected

          If ViewMode = TortenixCoreEnums.ViewModeEnum.Html Then
            ' In HTML view, Mobile1 "" returns False and any non-empty number returns True.
            If Me.Mobile1 = "" Then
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

  Public ReadOnly Property [Mobile1_ToolTip]() As String
    Get
      Dim tooltip As String = Me.UserDefinedToolTip("Mobile1")
      If tooltip = "" Then tooltip = "Enter Mobile1"
      Return tooltip

    End Get
  End Property


  ''' <summary>
  ''' Declared against tblConfiguration with MaxLength 128, yet stored on the same per-row model as
  ''' the contact fields.
  ''' </summary>
  <VSEditor("tblConfiguration", "FromEmail", MaxLength:=128)>
  Public Property [FromEmail] As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(FromEmail Value)"
      Else
        If (ItemModel Is Nothing) Then
          Return Nothing
        Else
          Return ItemModel.FromEmail
        End If
      End If
    End Get
    Set(ByVal value As String)
      ' Setting FromEmail marks this row and its collection modified like any contact field does.
      If value IsNot Nothing Then
        Dim changed As Boolean = False
        Dim oldValue As String = ItemModel.FromEmail
        Dim callValidate As Boolean = False
        changed = ChangePropertyValue(ItemModel.FromEmail, value, "FromEmail")
        If changed Then RaisePropertyChanged("FromEmail")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("FromEmail", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property [FromEmail_Label]() As String
    Get
      Dim labelName As String = "FromEmail"
      Dim labelDsc As String = ""
      If Not UserGetLabelDsc(labelName, labelDsc) Then
        ' Default label "From Email" for key "FromEmail".
        labelDsc = EnsembleViewModel.GetTextString("FromEmail", "From Email")

      End If

      Return labelDsc
    End Get

  End Property

  Public ReadOnly Property [FromEmail_Visible]() As Boolean
    Get

      Select Case UserCodeCheckVisibility("FromEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NonZeroOrSelected

          If ViewMode = TortenixCoreEnums.ViewModeEnum.Html Then
            ' The same HTML-only empty check; an empty FromEmail hides the column in HTML output.
            If Me.FromEmail = "" Then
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

  Public ReadOnly Property [FromEmail_ToolTip]() As String
    Get
      Dim tooltip As String = Me.UserDefinedToolTip("FromEmail")
      If tooltip = "" Then tooltip = "Enter FromEmail"
      Return tooltip

    End Get
  End Property


  ''' <summary>
  ''' Another tblConfiguration field, length 128 in metadata only.
  ''' </summary>
  <VSEditor("tblConfiguration", "ReplyEmail", MaxLength:=128)>
  Public Property [ReplyEmail] As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ReplyEmail Value)"
      Else
        If (ItemModel Is Nothing) Then
          Return Nothing
        Else
          Return ItemModel.ReplyEmail
        End If
      End If
    End Get
    Set(ByVal value As String)
      ' Nothing is ignored; any other value, "" included, runs the full change sequence.
      If value IsNot Nothing Then
        Dim changed As Boolean = False
        Dim oldValue As String = ItemModel.ReplyEmail
        Dim callValidate As Boolean = False
        changed = ChangePropertyValue(ItemModel.ReplyEmail, value, "ReplyEmail")
        If changed Then RaisePropertyChanged("ReplyEmail")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ReplyEmail", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property [ReplyEmail_Label]() As String
    Get
      Dim labelName As String = "ReplyEmail"
      Dim labelDsc As String = ""
      If Not UserGetLabelDsc(labelName, labelDsc) Then
        ' Default label "Reply Email" for key "ReplyEmail".
        labelDsc = EnsembleViewModel.GetTextString("ReplyEmail", "Reply Email")

      End If

      Return labelDsc
    End Get

  End Property

  Public ReadOnly Property [ReplyEmail_Visible]() As Boolean
    Get

      Select Case UserCodeCheckVisibility("ReplyEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NonZeroOrSelected

          If ViewMode = TortenixCoreEnums.ViewModeEnum.Html Then
            ' Hidden in HTML view only when ReplyEmail is "" or Nothing.
            If Me.ReplyEmail = "" Then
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

  Public ReadOnly Property [ReplyEmail_ToolTip]() As String
    Get
      Dim tooltip As String = Me.UserDefinedToolTip("ReplyEmail")
      If tooltip = "" Then tooltip = "Enter ReplyEmail"
      Return tooltip

    End Get
  End Property


  ''' <summary>
  ''' The final configuration field, with the same 128 metadata length as the two email fields.
  ''' </summary>
  <VSEditor("tblConfiguration", "BusinessName", MaxLength:=128)>
  Public Property [BusinessName] As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(BusinessName Value)"
      Else
        If (ItemModel Is Nothing) Then
          Return Nothing
        Else
          Return ItemModel.BusinessName
        End If
      End If
    End Get
    Set(ByVal value As String)
      ' Nothing assignments are dropped before any state changes.
      If value IsNot Nothing Then
        Dim changed As Boolean = False
        Dim oldValue As String = ItemModel.BusinessName
        Dim callValidate As Boolean = False
        changed = ChangePropertyValue(ItemModel.BusinessName, value, "BusinessName")
        If changed Then RaisePropertyChanged("BusinessName")
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("BusinessName", oldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property [BusinessName_Label]() As String
    Get
      Dim labelName As String = "BusinessName"
      Dim labelDsc As String = ""
      If Not UserGetLabelDsc(labelName, labelDsc) Then
        ' Default label "Business Name" for key "BusinessName".
        labelDsc = EnsembleViewModel.GetTextString("BusinessName", "Business Name")

      End If

      Return labelDsc
    End Get

  End Property

  Public ReadOnly Property [BusinessName_Visible]() As Boolean
    Get

      Select Case UserCodeCheckVisibility("BusinessName")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.NonZeroOrSelected

          If ViewMode = TortenixCoreEnums.ViewModeEnum.Html Then
            ' An empty BusinessName hides the column only when ViewMode is Html.
            If Me.BusinessName = "" Then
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

  Public ReadOnly Property [BusinessName_ToolTip]() As String
    Get
      Dim tooltip As String = Me.UserDefinedToolTip("BusinessName")
      ' Falls back to "Enter BusinessName" when no user tooltip exists.
      If tooltip = "" Then tooltip = "Enter BusinessName"
      Return tooltip

    End Get
  End Property


  ''' <summary>
  ''' UserGetFormWidth is called up to twice; any result of 0 or less yields 800, e.g. 0 gives 800
  ''' and 640 gives 640.
  ''' </summary>
  Public ReadOnly Property FormWidth As Integer
    Get
      If (Me.UserGetFormWidth() > 0) Then
        Return Me.UserGetFormWidth()
      Else
        Return 800
      End If
    End Get
  End Property
  ''' <summary>
  ''' Same rule as FormWidth with a default of 300: a non-positive user height such as -1 gives 300.
  ''' </summary>
  Public ReadOnly Property FormHeight As Integer
    Get
      If (Me.UserGetFormHeight() > 0) Then
        Return Me.UserGetFormHeight()
      Else
        Return 300
      End If
    End Get
  End Property

  ''' <summary>
  ''' Returns Nothing instead of throwing when the row has no collection, which happens for rows
  ''' built in design mode.
  ''' </summary>
  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentRecordCardViewModel
    End Get
  End Property
  ''' <summary>
  ''' Null-safe delegation to the collection, matching ParentRecordCardViewModel.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property

  ''' <summary>
  ''' Attach decides whether the row joins the collection's vmList and whether setters propagate
  ''' Modified to the collection.
  ''' </summary>
  Public Sub New(ParentCollection As Debtor_SelectForZendevioInviteViewModelCollection, Attach As Boolean)
    MyBase.New()
    ' In design mode the collection argument is discarded, so ParentCollection stays Nothing and
    ' Attached keeps its base default.
    If Bootstrapper.isDesignMode Then
    Else
      Me.ParentCollection = ParentCollection
      Attached = Attach
      ' Adding to vmList happens before ViewModelInitialisation, so the collection already holds
      ' the row while the menu toolbar is defined.
      If Attach Then
        Me.ParentCollection.vmList.Add(Me)
      End If
    End If
    ' Runs in both design and normal mode, so SelectedTabIndex and ItemTypeDsc are always set.
    ViewModelInitialisation()
  End Sub

  ''' <summary>
  ''' Resets the row to its first tab and sets the item type description shared by every row of this
  ''' kind.
  ''' </summary>
  Private Sub ViewModelInitialisation()
    SelectedTabIndex = 0
    Me.ItemTypeDsc = "Debtor_SelectForZendevioInvites"

    ' DefineMenuToolBar is skipped in design mode, so designer instances carry no toolbar.
    If Not Bootstrapper.isDesignMode Then
      DefineMenuToolBar()
    End If
  End Sub

  ''' <summary>
  ''' Supplies a ready-made instance for designer bindings.
  ''' </summary>
  Public Shared ReadOnly Property Debtor_SelectForZendevioInviteViewModel_DesignMode As Debtor_SelectForZendevioInviteViewModel
    Get
      ' When isDesignMode is true, the constructor ignores this new collection, so the instance is
      ' neither attached nor added to its list.
      Dim vm As New Debtor_SelectForZendevioInviteViewModel(New Debtor_SelectForZendevioInviteViewModelCollection, True)
      Dim mdl As New Debtor_SelectForZendevioInviteModel
      ' Assigns the empty model through ItemModelBase; ItemModel then returns the same object,
      ' although in design mode the getters return placeholders and never read it.
      vm.ItemModelBase = mdl
      Return vm
    End Get
  End Property

End Class
