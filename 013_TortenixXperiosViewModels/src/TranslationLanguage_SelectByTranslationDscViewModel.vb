' Wraps one TranslationLanguage_SelectByTranslationDscModel row as a bindable list item. Each
' property reads from and writes to the model held in ItemModelBase, and each field also exposes
' derived _Label, _Visible and _ToolTip values, plus _IsChecked and _Formatted helpers for
' nullable fields. Every setter follows one sequence: capture the old value, let
' ChangePropertyValue write the model field and raise notifications only when it reports a change,
' flag the model, item and attached collection as modified, then report the old value to
' PropertyModified. Labels, visibility and tooltips first consult user-level hooks and fall back
' to built-in defaults. Parent view models are reached only through the owning collection set in
' the constructor, and in design mode the getters return fixed placeholders instead of touching
' the model.
#Region " Imports "

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

#End Region

Public Class TranslationLanguage_SelectByTranslationDscViewModel
  Inherits ListItemBaseViewModel


#Region " ParentCollection "

  ''' <summary>
  ''' Typed view of ParentListCollection; it is Nothing when the item was built in design mode,
  ''' because the constructor assigns ParentListCollection only outside design mode.
  ''' </summary>
  Public ReadOnly Property ParentCollection As TranslationLanguage_SelectByTranslationDscViewModelCollection
    Get
      Return Me.ParentListCollection
    End Get
  End Property

#End Region

#Region " ItemModel Property "

  ''' <summary>
  ''' Shadows the base ItemModel so callers get the concrete model type, while storage stays in
  ''' ItemModelBase, which is the value every field getter and setter below actually reads and
  ''' writes.
  ''' </summary>
  Public Shadows Property ItemModel As Tortenix.Xperios.Models.TranslationLanguage_SelectByTranslationDscModel
    Get
      Return Me.ItemModelBase
    End Get
    Set(value As Tortenix.Xperios.Models.TranslationLanguage_SelectByTranslationDscModel)
      Me.ItemModelBase = value
    End Set
  End Property

#End Region

#Region " ConfirmedDate "

  ''' <summary>
  ''' Display text for ConfirmedDate, formatted with the current UI culture as a two-digit day,
  ''' abbreviated month name and two-digit year; it stays an empty string when the date is null and
  ''' no user formatter handled it.
  ''' </summary>
  Public ReadOnly Property ConfirmedDate_Formatted As String
    Get

      Dim S As String = ""


      ' UserGetFormattedValue gets first chance to supply the text through S; the built-in format
      ' applies only when it returns False.
      If Me.UserGetFormattedValue(NameOf(ConfirmedDate), S) = False Then
        If ConfirmedDate.HasValue = True Then
          S = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConfirmedDate)
        Else
          'Leave Blank
        End If
      End If

      Return S

    End Get
  End Property

  ''' <summary>
  ''' Setter order matters: OldValue is read before ChangePropertyValue overwrites the model field,
  ''' so PropertyModified receives the pre-change value.
  ''' </summary>
  <VSEditor("tblTranslationLanguage", "ConfirmedDate")>
  Public Property ConfirmedDate As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      ElseIf Me.ItemModel IsNot Nothing Then
        If Me.ItemModel.ConfirmedDate.HasValue = True Then
          Return Me.ItemModel.ConfirmedDate
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(Value As Date?)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Date? = ItemModel.ConfirmedDate
        ' ConfirmedDate_Formatted and ConfirmedDate_Visible are both derived from ConfirmedDate,
        ' so they are re-raised with it to refresh bound controls.
        If Me.ChangePropertyValue(ItemModel.ConfirmedDate, Value, NameOf(ConfirmedDate)) Then
          RaisePropertyChanged(NameOf(ConfirmedDate))
          RaisePropertyChanged(NameOf(ConfirmedDate_Formatted))
          RaisePropertyChanged(NameOf(ConfirmedDate_Visible))
        End If
        ' These flags are set even when ChangePropertyValue reports no change, so assigning the
        ' same value still marks the row and its collection as modified.
        Me.ItemModel.MarkAsModified()
        ' Only attached items propagate the modified flag to the collection; a detached item, or
        ' one built in design mode without a collection, skips this so ParentCollection is never
        ' dereferenced when it is not linked.
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified(NameOf(ConfirmedDate), OldValue, True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' A user label from UserGetLabelDsc wins; otherwise the language lookup is asked for the field
  ''' name, with "Confirmed Date" as its fallback text.
  ''' </summary>
  Public ReadOnly Property ConfirmedDate_Label As String
    Get

      'Get Field Label Dsc

      Dim S As String = ""

      If UserGetLabelDsc(NameOf(ConfirmedDate), S) = False Then
        S = XperiosLanguage.GetLanguageString(NameOf(ConfirmedDate), "Confirmed Date")
      End If

      Return S

    End Get
  End Property

  ''' <summary>
  ''' Checkbox view of ConfirmedDate: checked means a date is present. Checking stores today's date
  ''' with the time part stripped, and unchecking clears it; both go through the ConfirmedDate
  ''' setter, so its own notifications and modified flags fire as well.
  ''' </summary>
  Public Property ConfirmedDate_IsChecked As Boolean
    Get
      Return ConfirmedDate.HasValue
    End Get
    Set(value As Boolean)

      ' Captured before the assignment so PropertyModified gets the previous checked state rather
      ' than the new one.
      Dim OldValue As Boolean = ConfirmedDate.HasValue

      If value = False Then
        ConfirmedDate = Nothing
      Else
        ConfirmedDate = Date.Now.Date
      End If

      RaisePropertyChanged(NameOf(ConfirmedDate_IsChecked))
      RaisePropertyChanged(NameOf(ConfirmedDate_Visible))

      PropertyModified(NameOf(ConfirmedDate_IsChecked), OldValue, True)

    End Set
  End Property


  ''' <summary>
  ''' An explicit FalseVisible or TrueVisible from UserCodeCheckVisibility decides outright. Under
  ''' DefaultVisible the field is hidden only in Display mode when no date is set, and shown in
  ''' every other mode; any other enum value hides it.
  ''' </summary>
  Public ReadOnly Property ConfirmedDate_Visible As Boolean
    Get

      Select Case Me.UserCodeCheckVisibility(NameOf(ConfirmedDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            If ConfirmedDate.HasValue = False Then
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

  ''' <summary>
  ''' The getter assigns to its own name, which is VB's implicit return variable. The "=" comparison
  ''' with "" also matches Nothing in VB, so a null user tooltip falls back to the default text too.
  ''' </summary>
  Public ReadOnly Property ConfirmedDate_ToolTip As String
    Get

      ConfirmedDate_ToolTip = Me.UserDefinedToolTip(NameOf(ConfirmedDate))
      If ConfirmedDate_ToolTip = "" Then ConfirmedDate_ToolTip = "Enter ConfirmedDate"

    End Get
  End Property

#End Region

#Region " ConfirmedZendevioID "

  ''' <summary>
  ''' Same setter sequence as ConfirmedDate; only ConfirmedZendevioID and its _Visible companion are
  ''' re-raised here because no formatted variant exists for this field.
  ''' </summary>
  <VSEditor("tblTranslationLanguage", "ConfirmedZendevioID")>
  Public Property ConfirmedZendevioID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        If Me.ItemModel.ConfirmedZendevioID.HasValue = True Then
          Return Me.ItemModel.ConfirmedZendevioID
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(Value As Guid?)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Guid? = ItemModel.ConfirmedZendevioID
        If Me.ChangePropertyValue(ItemModel.ConfirmedZendevioID, Value, NameOf(ConfirmedZendevioID)) Then
          RaisePropertyChanged(NameOf(ConfirmedZendevioID))
          RaisePropertyChanged(NameOf(ConfirmedZendevioID_Visible))
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified(NameOf(ConfirmedZendevioID), OldValue, True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Label lookup with the same precedence as the other fields: the user label first, then the
  ''' language string with "Confirmed Zendevio ID" as the fallback.
  ''' </summary>
  Public ReadOnly Property ConfirmedZendevioID_Label As String
    Get

      'Get Field Label Dsc

      Dim S As String = ""

      If UserGetLabelDsc(NameOf(ConfirmedZendevioID), S) = False Then
        S = XperiosLanguage.GetLanguageString(NameOf(ConfirmedZendevioID), "Confirmed Zendevio ID")
      End If

      Return S

    End Get
  End Property

  ''' <summary>
  ''' Getter reports whether ConfirmedZendevioID holds a value; the setter goes through the
  ''' ConfirmedZendevioID property, so its modified flags and notifications run before the
  ''' _IsChecked and _Visible notifications below.
  ''' </summary>
  Public Property ConfirmedZendevioID_IsChecked As Boolean
    Get
      Return ConfirmedZendevioID.HasValue
    End Get
    Set(value As Boolean)

      Dim OldValue As Boolean = ConfirmedZendevioID.HasValue

      If value = False Then
        ConfirmedZendevioID = Nothing
      Else
        ConfirmedZendevioID = Nothing
      End If

      RaisePropertyChanged(NameOf(ConfirmedZendevioID_IsChecked))
      RaisePropertyChanged(NameOf(ConfirmedZendevioID_Visible))

      PropertyModified(NameOf(ConfirmedZendevioID_IsChecked), OldValue, True)

    End Set
  End Property


  ''' <summary>
  ''' In Display mode under DefaultVisible the field is hidden when it holds no value; edit and
  ''' other modes always show it.
  ''' </summary>
  Public ReadOnly Property ConfirmedZendevioID_Visible As Boolean
    Get

      Select Case Me.UserCodeCheckVisibility(NameOf(ConfirmedZendevioID))
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            If ConfirmedZendevioID.HasValue = False Then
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

  Public ReadOnly Property ConfirmedZendevioID_ToolTip As String
    Get

      ConfirmedZendevioID_ToolTip = Me.UserDefinedToolTip(NameOf(ConfirmedZendevioID))
      If ConfirmedZendevioID_ToolTip = "" Then ConfirmedZendevioID_ToolTip = "Enter ConfirmedZendevioID"

    End Get
  End Property

#End Region

#Region " LanguageCode "

  ''' <summary>
  ''' MaxLength:=5 on the attribute describes the editor limit for this column; the setter itself
  ''' does not enforce length.
  ''' </summary>
  <VSEditor("tblTranslationLanguage", "LanguageCode", MaxLength:=5)>
  Public Property LanguageCode As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LanguageCode Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.LanguageCode
      Else
        Return Nothing
      End If
    End Get
    Set(Value As String)
      ' A Nothing assignment is ignored entirely, with no model change and no modified flags, so
      ' this field can be emptied only by assigning an empty string.
      If Value Is Nothing Then Return
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As String = ItemModel.LanguageCode
        If Me.ChangePropertyValue(ItemModel.LanguageCode, Value, NameOf(LanguageCode)) Then
          RaisePropertyChanged(NameOf(LanguageCode))
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified(NameOf(LanguageCode), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property LanguageCode_Label As String
    Get

      'Get Field Label Dsc

      Dim S As String = ""

      If UserGetLabelDsc(NameOf(LanguageCode), S) = False Then
        S = XperiosLanguage.GetLanguageString(NameOf(LanguageCode), "Language Code")
      End If

      Return S

    End Get
  End Property

  ''' <summary>
  ''' Because VB's string "=" treats Nothing as equal to "", a missing LanguageCode and an empty one
  ''' both hide the field in Display mode.
  ''' </summary>
  Public ReadOnly Property LanguageCode_Visible As Boolean
    Get

      Select Case Me.UserCodeCheckVisibility(NameOf(LanguageCode))
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            If LanguageCode = "" Then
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

  Public ReadOnly Property LanguageCode_ToolTip As String
    Get

      LanguageCode_ToolTip = Me.UserDefinedToolTip(NameOf(LanguageCode))
      If LanguageCode_ToolTip = "" Then LanguageCode_ToolTip = "Enter LanguageCode"

    End Get
  End Property

#End Region

#Region " Translation "

  ''' <summary>
  ''' Non-nullable Guid field, so there is no _IsChecked helper; with no model the getter's Return
  ''' Nothing yields the Guid type's default value rather than a null.
  ''' </summary>
  <VSEditor("tblTranslationLanguage", "Translation")>
  Public Property Translation As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.Translation
      Else
        Return Nothing
      End If
    End Get
    Set(Value As Guid)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Guid = ItemModel.Translation
        If Me.ChangePropertyValue(ItemModel.Translation, Value, NameOf(Translation)) Then
          RaisePropertyChanged(NameOf(Translation))
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified(NameOf(Translation), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Translation_Label As String
    Get

      'Get Field Label Dsc

      Dim S As String = ""

      If UserGetLabelDsc(NameOf(Translation), S) = False Then
        S = XperiosLanguage.GetLanguageString(NameOf(Translation), "Translation")
      End If

      Return S

    End Get
  End Property

  ''' <summary>
  ''' Under DefaultVisible this field returns True whatever the view mode, so only
  ''' UserCodeCheckVisibility can hide it.
  ''' </summary>
  Public ReadOnly Property Translation_Visible As Boolean
    Get

      Select Case Me.UserCodeCheckVisibility(NameOf(Translation))
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
          Else
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property Translation_ToolTip As String
    Get

      Translation_ToolTip = Me.UserDefinedToolTip(NameOf(Translation))
      If Translation_ToolTip = "" Then Translation_ToolTip = "Enter Translation"

    End Get
  End Property

#End Region

#Region " TranslationDsc "

  ''' <summary>
  ''' Unlike the other fields, this attribute ties TranslationDsc to the "tblTranslation" table;
  ''' values still flow to and from the same ItemModel.
  ''' </summary>
  <VSEditor("tblTranslation", "TranslationDsc", MaxLength:=2000)>
  Public Property TranslationDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(TranslationDsc Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.TranslationDsc
      Else
        Return Nothing
      End If
    End Get
    Set(Value As String)
      ' As with LanguageCode, Nothing is discarded before any model or modified-flag change
      ' happens.
      If Value Is Nothing Then Return
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As String = ItemModel.TranslationDsc
        If Me.ChangePropertyValue(ItemModel.TranslationDsc, Value, NameOf(TranslationDsc)) Then
          RaisePropertyChanged(NameOf(TranslationDsc))
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified(NameOf(TranslationDsc), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TranslationDsc_Label As String
    Get

      'Get Field Label Dsc

      Dim S As String = ""

      ' The fallback text "Translation" is the same one Translation_Label uses, so both fields
      ' show the same default label unless a user label or language string differs.
      If UserGetLabelDsc(NameOf(TranslationDsc), S) = False Then
        S = XperiosLanguage.GetLanguageString(NameOf(TranslationDsc), "Translation")
      End If

      Return S

    End Get
  End Property

  ''' <summary>
  ''' Empty or null text hides the field only in Display mode under DefaultVisible.
  ''' </summary>
  Public ReadOnly Property TranslationDsc_Visible As Boolean
    Get

      Select Case Me.UserCodeCheckVisibility(NameOf(TranslationDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            If TranslationDsc = "" Then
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

  Public ReadOnly Property TranslationDsc_ToolTip As String
    Get

      TranslationDsc_ToolTip = Me.UserDefinedToolTip(NameOf(TranslationDsc))
      If TranslationDsc_ToolTip = "" Then TranslationDsc_ToolTip = "Enter TranslationDsc"

    End Get
  End Property

#End Region

#Region " TranslationLanguage "

  ''' <summary>
  ''' Guid key field with the same setter sequence; only TranslationLanguage itself is re-raised,
  ''' because its visibility does not depend on the value.
  ''' </summary>
  <VSEditor("tblTranslationLanguage", "TranslationLanguage")>
  Public Property TranslationLanguage As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.TranslationLanguage
      Else
        Return Nothing
      End If
    End Get
    Set(Value As Guid)
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As Guid = ItemModel.TranslationLanguage
        If Me.ChangePropertyValue(ItemModel.TranslationLanguage, Value, NameOf(TranslationLanguage)) Then
          RaisePropertyChanged(NameOf(TranslationLanguage))
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified(NameOf(TranslationLanguage), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TranslationLanguage_Label As String
    Get

      'Get Field Label Dsc

      Dim S As String = ""

      If UserGetLabelDsc(NameOf(TranslationLanguage), S) = False Then
        S = XperiosLanguage.GetLanguageString(NameOf(TranslationLanguage), "Translation Language")
      End If

      Return S

    End Get
  End Property

  ''' <summary>
  ''' As with Translation, DefaultVisible always yields True here, so hiding depends only on
  ''' UserCodeCheckVisibility returning FalseVisible or an unlisted value.
  ''' </summary>
  Public ReadOnly Property TranslationLanguage_Visible As Boolean
    Get

      Select Case Me.UserCodeCheckVisibility(NameOf(TranslationLanguage))
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
          Else
          End If
          Return True
        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property TranslationLanguage_ToolTip As String
    Get

      TranslationLanguage_ToolTip = Me.UserDefinedToolTip(NameOf(TranslationLanguage))
      If TranslationLanguage_ToolTip = "" Then TranslationLanguage_ToolTip = "Enter TranslationLanguage"

    End Get
  End Property

#End Region

#Region " TranslationLanguageDsc "

  ''' <summary>
  ''' MaxLength:=1000 is editor metadata; the setter ignores Nothing and otherwise passes any string
  ''' to ChangePropertyValue.
  ''' </summary>
  <VSEditor("tblTranslationLanguage", "TranslationLanguageDsc", MaxLength:=1000)>
  Public Property TranslationLanguageDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(TranslationLanguageDsc Value)"
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.TranslationLanguageDsc
      Else
        Return Nothing
      End If
    End Get
    Set(Value As String)
      If Value Is Nothing Then Return
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As String = ItemModel.TranslationLanguageDsc
        If Me.ChangePropertyValue(ItemModel.TranslationLanguageDsc, Value, NameOf(TranslationLanguageDsc)) Then
          RaisePropertyChanged(NameOf(TranslationLanguageDsc))
        End If
        Me.ItemModel.MarkAsModified()
        If Me.Attached Then Me.ParentCollection.Modified = True
        Me.Modified = True
        PropertyModified(NameOf(TranslationLanguageDsc), OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property TranslationLanguageDsc_Label As String
    Get

      'Get Field Label Dsc

      Dim S As String = ""

      ' Fallback text "Translation Language" matches TranslationLanguage_Label's default.
      If UserGetLabelDsc(NameOf(TranslationLanguageDsc), S) = False Then
        S = XperiosLanguage.GetLanguageString(NameOf(TranslationLanguageDsc), "Translation Language")
      End If

      Return S

    End Get
  End Property

  Public ReadOnly Property TranslationLanguageDsc_Visible As Boolean
    Get

      Select Case Me.UserCodeCheckVisibility(NameOf(TranslationLanguageDsc))
        Case TortenixCoreEnums.CheckVisibilityEnum.FalseVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.TrueVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisible
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
            If TranslationLanguageDsc = "" Then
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

  Public ReadOnly Property TranslationLanguageDsc_ToolTip As String
    Get

      TranslationLanguageDsc_ToolTip = Me.UserDefinedToolTip(NameOf(TranslationLanguageDsc))
      If TranslationLanguageDsc_ToolTip = "" Then TranslationLanguageDsc_ToolTip = "Enter TranslationLanguageDsc"

    End Get
  End Property

#End Region

#Region " ParentUpdateableViewModel "

  ''' <summary>
  ''' Delegates to the owning collection so the item reports to the same updateable parent as its
  ''' siblings; it returns Nothing when there is no collection.
  ''' </summary>
  Public Overrides ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentUpdateableViewModel
      End If
    End Get
  End Property

#End Region

#Region " ParentContainerViewModel "

  ''' <summary>
  ''' Same delegation as ParentUpdateableViewModel, returning the collection's container view model
  ''' or Nothing when the item has no collection.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentContainerViewModel
      End If
    End Get
  End Property

#End Region

#Region " Constructor & Destructor "

  ''' <summary>
  ''' Attach decides whether the item joins the collection's VmList and whether later edits flag the
  ''' collection as modified.
  ''' </summary>
  Public Sub New(ParentCollection As TranslationLanguage_SelectByTranslationDscViewModelCollection,
                Attach As Boolean)

    MyBase.New()

    ' In design mode the item gets no parent link and stays unattached, which is why the parent
    ' lookups above guard against a missing collection.
    If Bootstrapper.IsDesignMode = False Then
      Me.ParentListCollection = ParentCollection
      Me.Attached = Attach
      ' ParentListCollection is assigned on the line before, so ParentCollection is already set
      ' when Add runs.
      If Attach Then Me.ParentCollection.VmList.Add(Me)
    End If

    ' ItemTypeDsc and the parent link are in place before InitialiseViewModel and
    ' DefineMenuToolBar run.
    Me.ItemTypeDsc = "TranslationLanguage_SelectByTranslationDscs"

    Me.InitialiseViewModel()

    DefineMenuToolBar()

  End Sub


  ''' <summary>
  ''' Builds a sample item for designers: a new empty collection plus an attached item, then a fresh
  ''' empty model assigned directly to ItemModelBase, bypassing the property setters and their
  ''' modified flags.
  ''' </summary>
  Public Shared ReadOnly Property TranslationLanguage_SelectByTranslationDscViewModel_DesignMode As TranslationLanguage_SelectByTranslationDscViewModel
    Get
      ' Outside design mode this constructor call also adds VM to the new collection's VmList
      ' because Attach is True.
      Dim VM As New TranslationLanguage_SelectByTranslationDscViewModel(New TranslationLanguage_SelectByTranslationDscViewModelCollection, True)
      Dim ME1 As New Tortenix.Xperios.Models.TranslationLanguage_SelectByTranslationDscModel
      VM.ItemModelBase = ME1
      Return VM
    End Get
  End Property
#End Region


End Class
