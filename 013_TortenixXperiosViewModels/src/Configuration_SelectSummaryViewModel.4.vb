' Binds one configuration record's fields to the UI as properties of a list-item view model: six
' Boolean consent flags, six matching label strings and a reply email. Each field has a value
' property that reads and writes through ItemModel, plus _Label, _Visible and _ToolTip companions.
' The companions check user-defined overrides first and fall back to localized defaults. Every
' accepted write runs the same sequence: capture the old value, call ChangePropertyValue, notify,
' mark ItemModel modified, flag ParentCollection when Attached, set Modified, then report
' PropertyModified. In AsDropDown mode, the string fields' Visible checks call their own value
' getters, so visibility follows the current model contents.
Option Explicit On
Option Strict On
Option Infer Off
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class Configuration_SelectSummaryViewModel
    Inherits ListItemBaseViewModel


  ''' <summary>
  ''' Returns the user-defined tooltip for PupilConsent1 when there is one. Otherwise it looks up
  ''' the localized text under "PupilConsent1_ToolTip", with the English text as the fallback
  ''' argument.
  ''' </summary>
  Public ReadOnly Property PupilConsent1_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("PupilConsent1")
      ' VB string equality treats Nothing as equal to "", so a missing override and an empty
      ' override both lead to the localized lookup.
      If result = "" Then Return XperiosLanguage.GetLanguageString("PupilConsent1_ToolTip", "Enter Pupil Consent 1")
      Return result
    End Get
  End Property
  ''' <summary>
  ''' The attribute ties this property to the PupilConsent1Label column of tblConfiguration with a
  ''' MaxLength of 50. The value itself lives on ItemModel, not in this view model.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent1Label", MaxLength:=50)>
  Public Property PupilConsent1Label() As String
    Get
      ' At design time a non-empty placeholder is returned without touching ItemModel. Because it
      ' is non-empty, PupilConsent1Label_Visible reports True in drop-down mode at design time.
      If Bootstrapper.IsDesignMode = True Then Return "(PupilConsent1Label Value)"
      ' With no model, the getter yields Nothing. PupilConsent1Label_Visible compares that with ""
      ' and so hides the field in drop-down mode.
      If ItemModel Is Nothing Then Return CType(Nothing, String)
      Return ItemModel.PupilConsent1Label
    End Get
    Set(ByVal value As String)
      ' Assigning Nothing is dropped with no notification and no modified flags. An empty string,
      ' by contrast, takes the full write path below.
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      ' Captured before ChangePropertyValue runs, so PropertyModified at the end receives the
      ' value as it stood before this assignment.
      Dim OriginalValue As String = ItemModel.PupilConsent1Label
      ' ChangePropertyValue gets the current model value, the new value and the property name. Its
      ' True result alone decides whether change notification is raised.
      If ChangePropertyValue(ItemModel.PupilConsent1Label, value, "PupilConsent1Label") Then
        RaisePropertyChanged("PupilConsent1Label")
      End If
      ' From here on, each assignment that passed both guards flags the model, the parent
      ' collection (when attached) and this view model as modified. This happens whether or not
      ' ChangePropertyValue reported a change.
      ItemModel.MarkAsModified()
      ' ParentCollection is read only when Attached is True, so an item that is not attached can
      ' still be edited.
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      ' Hands the base class the property name and the pre-assignment value. Every setter in this
      ' file passes True as the final argument.
      PropertyModified(Of String)("PupilConsent1Label", OriginalValue, True)
    End Set
  End Property

  ''' <summary>
  ''' UserGetLabelDsc is called with the field name and result. When it reports True, result is
  ''' returned as it stands after the call. On False, the localized string keyed
  ''' "PupilConsent1Label" is used, with "Pupil Consent 1 Label" as its default.
  ''' </summary>
  Public ReadOnly Property PupilConsent1Label_Label() As String
    Get
      Dim result As String = String.Empty
      If UserGetLabelDsc("PupilConsent1Label", result) = False Then
        result = XperiosLanguage.GetLanguageString("PupilConsent1Label", "Pupil Consent 1 Label")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' User code is asked first: Hide and Show are final. Only Notspecified falls through to the
  ''' ViewMode rule.
  ''' </summary>
  Public ReadOnly Property PupilConsent1Label_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent1Label")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' In AsDropDown mode the field shows only when PupilConsent1Label is non-empty. For
          ' example, "" or Nothing gives False and "Allow photos" gives True. Every other view
          ' mode shows it.
          Select Case ViewMode
          Case TortenixCoreEnums.ViewModeEnum.AsDropDown
            If PupilConsent1Label = "" Then Return False
            Return True
          Case Else
            Return True
            End Select
      End Select
      ' Reached only when UserCodeCheckVisibility returns an enum value other than Hide, Show or
      ' Notspecified, and that hides the field.
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Same override-then-localized fallback as the other tooltips, keyed
  ''' "PupilConsent1Label_ToolTip".
  ''' </summary>
  Public ReadOnly Property PupilConsent1Label_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("PupilConsent1Label")
      If result = "" Then Return XperiosLanguage.GetLanguageString("PupilConsent1Label_ToolTip", "Enter Pupil Consent 1 Label")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' The flag is backed by ItemModel.PupilConsent2. It has no Nothing check on the incoming value
  ''' because a Boolean cannot be Nothing.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent2")>
  Public Property PupilConsent2() As Boolean
    Get
      ' CType(Nothing, Boolean) is False, so both design mode and a missing ItemModel read as an
      ' unticked flag.
      If Bootstrapper.IsDesignMode = True Then Return CType(Nothing, Boolean)
      If ItemModel Is Nothing Then Return CType(Nothing, Boolean)
      Return ItemModel.PupilConsent2
    End Get
    Set(ByVal value As Boolean)
      ' Only the missing-model guard applies here. Past it, the write sequence matches
      ' PupilConsent1Label, including the modified flags when the value is unchanged.
      If ItemModel Is Nothing Then Exit Property
      Dim OriginalValue As Boolean = ItemModel.PupilConsent2
      If ChangePropertyValue(ItemModel.PupilConsent2, value, "PupilConsent2") Then
        RaisePropertyChanged("PupilConsent2")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      ' The generic argument is Boolean here, matching the type of OriginalValue.
      PropertyModified(Of Boolean)("PupilConsent2", OriginalValue, True)
    End Set
  End Property

  ''' <summary>
  ''' The caption lookup mirrors PupilConsent1Label_Label, with "PupilConsent2" as both the override
  ''' key and the language key.
  ''' </summary>
  Public ReadOnly Property PupilConsent2_Label() As String
    Get
      Dim result As String = String.Empty
      If UserGetLabelDsc("PupilConsent2", result) = False Then
        result = XperiosLanguage.GetLanguageString("PupilConsent2", "Pupil Consent 2")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' For the Boolean flags, the Notspecified branch holds only Case Else, so ViewMode never hides
  ''' them. The result is False only for Hide or an unlisted enum value.
  ''' </summary>
  Public ReadOnly Property PupilConsent2_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
          Case Else
            Return True
            End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' When the override is empty or Nothing, the localized text under "PupilConsent2_ToolTip" is
  ''' returned.
  ''' </summary>
  Public ReadOnly Property PupilConsent2_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("PupilConsent2")
      If result = "" Then Return XperiosLanguage.GetLanguageString("PupilConsent2_ToolTip", "Enter Pupil Consent 2")
      Return result
    End Get
  End Property
  ''' <summary>
  ''' The second label string has a MaxLength of 50, a design-time placeholder and a setter that
  ''' ignores Nothing, as with PupilConsent1Label.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent2Label", MaxLength:=50)>
  Public Property PupilConsent2Label() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(PupilConsent2Label Value)"
      If ItemModel Is Nothing Then Return CType(Nothing, String)
      Return ItemModel.PupilConsent2Label
    End Get
    Set(ByVal value As String)
      ' Nothing is rejected before ItemModel is checked. Either guard leaves the model and every
      ' modified flag as they were.
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim OriginalValue As String = ItemModel.PupilConsent2Label
      If ChangePropertyValue(ItemModel.PupilConsent2Label, value, "PupilConsent2Label") Then
        RaisePropertyChanged("PupilConsent2Label")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      ' OriginalValue goes to PropertyModified rather than the new value, so the base class sees
      ' what the field held before.
      PropertyModified(Of String)("PupilConsent2Label", OriginalValue, True)
    End Set
  End Property

  Public ReadOnly Property PupilConsent2Label_Label() As String
    Get
      Dim result As String = String.Empty
      If UserGetLabelDsc("PupilConsent2Label", result) = False Then
        result = XperiosLanguage.GetLanguageString("PupilConsent2Label", "Pupil Consent 2 Label")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' This check reads the PupilConsent2Label getter. In AsDropDown mode it is therefore False
  ''' whenever ItemModel is Nothing outside design mode.
  ''' </summary>
  Public ReadOnly Property PupilConsent2Label_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent2Label")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
          Case TortenixCoreEnums.ViewModeEnum.AsDropDown
            ' The "" comparison also matches Nothing, so an unset label and an empty label are
            ' both hidden from the drop-down.
            If PupilConsent2Label = "" Then Return False
            Return True
          Case Else
            Return True
            End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' The localized fallback for this tooltip is keyed "PupilConsent2Label_ToolTip".
  ''' </summary>
  Public ReadOnly Property PupilConsent2Label_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("PupilConsent2Label")
      If result = "" Then Return XperiosLanguage.GetLanguageString("PupilConsent2Label_ToolTip", "Enter Pupil Consent 2 Label")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' The third consent flag reads False when there is no model or in design mode. Writes follow the
  ''' Boolean pattern of PupilConsent2.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent3")>
  Public Property PupilConsent3() As Boolean
    Get
      If Bootstrapper.IsDesignMode = True Then Return CType(Nothing, Boolean)
      If ItemModel Is Nothing Then Return CType(Nothing, Boolean)
      Return ItemModel.PupilConsent3
    End Get
    Set(ByVal value As Boolean)
      ' With no ItemModel there is nothing to write to, so the assignment is dropped before
      ' OriginalValue is read.
      If ItemModel Is Nothing Then Exit Property
      Dim OriginalValue As Boolean = ItemModel.PupilConsent3
      If ChangePropertyValue(ItemModel.PupilConsent3, value, "PupilConsent3") Then
        ' Notification fires only when ChangePropertyValue reports a change. The flags below do
        ' not depend on that result.
        RaisePropertyChanged("PupilConsent3")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified(Of Boolean)("PupilConsent3", OriginalValue, True)
    End Set
  End Property

  ''' <summary>
  ''' When UserGetLabelDsc reports False, the caption falls back to the language string
  ''' "PupilConsent3", defaulting to "Pupil Consent 3".
  ''' </summary>
  Public ReadOnly Property PupilConsent3_Label() As String
    Get
      Dim result As String = String.Empty
      If UserGetLabelDsc("PupilConsent3", result) = False Then
        result = XperiosLanguage.GetLanguageString("PupilConsent3", "Pupil Consent 3")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' The flag stays visible in every view mode unless user code returns Hide.
  ''' </summary>
  Public ReadOnly Property PupilConsent3_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent3")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
          Case Else
            Return True
            End Select
      End Select
      Return False
    End Get
  End Property


  Public ReadOnly Property PupilConsent3_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("PupilConsent3")
      If result = "" Then Return XperiosLanguage.GetLanguageString("PupilConsent3_ToolTip", "Enter Pupil Consent 3")
      Return result
    End Get
  End Property
  ''' <summary>
  ''' This label string has a MaxLength of 50. Its placeholder, model fallback and Nothing guard
  ''' match the other consent labels.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent3Label", MaxLength:=50)>
  Public Property PupilConsent3Label() As String
    Get
      ' Design mode short-circuits before the ItemModel check, so the placeholder appears even
      ' when no model exists.
      If Bootstrapper.IsDesignMode = True Then Return "(PupilConsent3Label Value)"
      If ItemModel Is Nothing Then Return CType(Nothing, String)
      Return ItemModel.PupilConsent3Label
    End Get
    Set(ByVal value As String)
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim OriginalValue As String = ItemModel.PupilConsent3Label
      If ChangePropertyValue(ItemModel.PupilConsent3Label, value, "PupilConsent3Label") Then
        RaisePropertyChanged("PupilConsent3Label")
      End If
      ItemModel.MarkAsModified()
      ' Attached guards the ParentCollection access. A detached item records its change only on
      ' itself and its model.
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified(Of String)("PupilConsent3Label", OriginalValue, True)
    End Set
  End Property

  ''' <summary>
  ''' The caption comes from the user override first, then the language key "PupilConsent3Label".
  ''' </summary>
  Public ReadOnly Property PupilConsent3Label_Label() As String
    Get
      Dim result As String = String.Empty
      If UserGetLabelDsc("PupilConsent3Label", result) = False Then
        result = XperiosLanguage.GetLanguageString("PupilConsent3Label", "Pupil Consent 3 Label")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property PupilConsent3Label_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent3Label")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
          Case TortenixCoreEnums.ViewModeEnum.AsDropDown
            ' Only this drop-down case looks at the field's value. Other view modes show the label
            ' even when it is empty.
            If PupilConsent3Label = "" Then Return False
            Return True
          Case Else
            Return True
            End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Tooltip text comes from the override first, then "PupilConsent3Label_ToolTip".
  ''' </summary>
  Public ReadOnly Property PupilConsent3Label_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("PupilConsent3Label")
      If result = "" Then Return XperiosLanguage.GetLanguageString("PupilConsent3Label_ToolTip", "Enter Pupil Consent 3 Label")
      Return result
    End Get
  End Property
  ''' <summary>
  ''' The fourth consent flag follows the same Boolean read and write rules as PupilConsent2 and
  ''' PupilConsent3.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent4")>
  Public Property PupilConsent4() As Boolean
    Get
      If Bootstrapper.IsDesignMode = True Then Return CType(Nothing, Boolean)
      If ItemModel Is Nothing Then Return CType(Nothing, Boolean)
      Return ItemModel.PupilConsent4
    End Get
    Set(ByVal value As Boolean)
      ' This guard on a missing model is the only one before the change is attempted.
      If ItemModel Is Nothing Then Exit Property
      Dim OriginalValue As Boolean = ItemModel.PupilConsent4
      If ChangePropertyValue(ItemModel.PupilConsent4, value, "PupilConsent4") Then
        RaisePropertyChanged("PupilConsent4")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      ' PropertyModified receives the flag's value from before ChangePropertyValue ran.
      PropertyModified(Of Boolean)("PupilConsent4", OriginalValue, True)
    End Set
  End Property

  ''' <summary>
  ''' The caption is keyed "PupilConsent4", with the default "Pupil Consent 4".
  ''' </summary>
  Public ReadOnly Property PupilConsent4_Label() As String
    Get
      Dim result As String = String.Empty
      If UserGetLabelDsc("PupilConsent4", result) = False Then
        result = XperiosLanguage.GetLanguageString("PupilConsent4", "Pupil Consent 4")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Only user code can hide this flag. Notspecified always yields True.
  ''' </summary>
  Public ReadOnly Property PupilConsent4_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent4")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
          Case Else
            Return True
            End Select
      End Select
      Return False
    End Get
  End Property


  Public ReadOnly Property PupilConsent4_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("PupilConsent4")
      If result = "" Then Return XperiosLanguage.GetLanguageString("PupilConsent4_ToolTip", "Enter Pupil Consent 4")
      Return result
    End Get
  End Property
  ''' <summary>
  ''' The fourth label string is limited to 50 by its attribute and stored on
  ''' ItemModel.PupilConsent4Label.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent4Label", MaxLength:=50)>
  Public Property PupilConsent4Label() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(PupilConsent4Label Value)"
      If ItemModel Is Nothing Then Return CType(Nothing, String)
      Return ItemModel.PupilConsent4Label
    End Get
    Set(ByVal value As String)
      ' A Nothing assignment is ignored entirely. An empty string is stored and still raises all
      ' modified flags.
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim OriginalValue As String = ItemModel.PupilConsent4Label
      If ChangePropertyValue(ItemModel.PupilConsent4Label, value, "PupilConsent4Label") Then
        RaisePropertyChanged("PupilConsent4Label")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified(Of String)("PupilConsent4Label", OriginalValue, True)
    End Set
  End Property

  Public ReadOnly Property PupilConsent4Label_Label() As String
    Get
      Dim result As String = String.Empty
      ' The override is preferred; otherwise the language string "PupilConsent4Label" applies.
      If UserGetLabelDsc("PupilConsent4Label", result) = False Then
        result = XperiosLanguage.GetLanguageString("PupilConsent4Label", "Pupil Consent 4 Label")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property PupilConsent4Label_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent4Label")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
          Case TortenixCoreEnums.ViewModeEnum.AsDropDown
            ' The drop-down hides this label while the getter returns "" or Nothing.
            If PupilConsent4Label = "" Then Return False
            Return True
          Case Else
            Return True
            End Select
      End Select
      Return False
    End Get
  End Property


  Public ReadOnly Property PupilConsent4Label_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("PupilConsent4Label")
      If result = "" Then Return XperiosLanguage.GetLanguageString("PupilConsent4Label_ToolTip", "Enter Pupil Consent 4 Label")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' The fifth consent flag reads False with no model or in design mode.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent5")>
  Public Property PupilConsent5() As Boolean
    Get
      If Bootstrapper.IsDesignMode = True Then Return CType(Nothing, Boolean)
      If ItemModel Is Nothing Then Return CType(Nothing, Boolean)
      Return ItemModel.PupilConsent5
    End Get
    Set(ByVal value As Boolean)
      ' This setter has no value guard because Boolean has no Nothing state.
      If ItemModel Is Nothing Then Exit Property
      Dim OriginalValue As Boolean = ItemModel.PupilConsent5
      If ChangePropertyValue(ItemModel.PupilConsent5, value, "PupilConsent5") Then
        RaisePropertyChanged("PupilConsent5")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      ' Every setter reports to PropertyModified last, after all the modified flags are set.
      PropertyModified(Of Boolean)("PupilConsent5", OriginalValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Caption lookup uses the key "PupilConsent5", defaulting to "Pupil Consent 5".
  ''' </summary>
  Public ReadOnly Property PupilConsent5_Label() As String
    Get
      Dim result As String = String.Empty
      If UserGetLabelDsc("PupilConsent5", result) = False Then
        result = XperiosLanguage.GetLanguageString("PupilConsent5", "Pupil Consent 5")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' As with the other flags, Notspecified means visible in any view mode.
  ''' </summary>
  Public ReadOnly Property PupilConsent5_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent5")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
          Case Else
            Return True
            End Select
      End Select
      Return False
    End Get
  End Property


  Public ReadOnly Property PupilConsent5_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("PupilConsent5")
      If result = "" Then Return XperiosLanguage.GetLanguageString("PupilConsent5_ToolTip", "Enter Pupil Consent 5")
      Return result
    End Get
  End Property
  ''' <summary>
  ''' The fifth label string is capped at 50 and read and written through
  ''' ItemModel.PupilConsent5Label.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent5Label", MaxLength:=50)>
  Public Property PupilConsent5Label() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(PupilConsent5Label Value)"
      If ItemModel Is Nothing Then Return CType(Nothing, String)
      Return ItemModel.PupilConsent5Label
    End Get
    Set(ByVal value As String)
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim OriginalValue As String = ItemModel.PupilConsent5Label
      If ChangePropertyValue(ItemModel.PupilConsent5Label, value, "PupilConsent5Label") Then
        ' Listeners hear about the change only when ChangePropertyValue reported True.
        RaisePropertyChanged("PupilConsent5Label")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified(Of String)("PupilConsent5Label", OriginalValue, True)
    End Set
  End Property

  Public ReadOnly Property PupilConsent5Label_Label() As String
    Get
      Dim result As String = String.Empty
      ' When there is no user caption, the caption is the localized "PupilConsent5Label".
      If UserGetLabelDsc("PupilConsent5Label", result) = False Then
        result = XperiosLanguage.GetLanguageString("PupilConsent5Label", "Pupil Consent 5 Label")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property PupilConsent5Label_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent5Label")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
          Case TortenixCoreEnums.ViewModeEnum.AsDropDown
            ' An empty or unset label hides this field in drop-down mode.
            If PupilConsent5Label = "" Then Return False
            Return True
          Case Else
            Return True
            End Select
      End Select
      Return False
    End Get
  End Property


  Public ReadOnly Property PupilConsent5Label_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("PupilConsent5Label")
      If result = "" Then Return XperiosLanguage.GetLanguageString("PupilConsent5Label_ToolTip", "Enter Pupil Consent 5 Label")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' The sixth and last consent flag follows the same Boolean pattern.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent6")>
  Public Property PupilConsent6() As Boolean
    Get
      If Bootstrapper.IsDesignMode = True Then Return CType(Nothing, Boolean)
      If ItemModel Is Nothing Then Return CType(Nothing, Boolean)
      Return ItemModel.PupilConsent6
    End Get
    Set(ByVal value As Boolean)
      If ItemModel Is Nothing Then Exit Property
      Dim OriginalValue As Boolean = ItemModel.PupilConsent6
      If ChangePropertyValue(ItemModel.PupilConsent6, value, "PupilConsent6") Then
        RaisePropertyChanged("PupilConsent6")
      End If
      ' The model is marked modified even when the new value equals the old one.
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified(Of Boolean)("PupilConsent6", OriginalValue, True)
    End Set
  End Property

  ''' <summary>
  ''' The caption falls back to the language key "PupilConsent6".
  ''' </summary>
  Public ReadOnly Property PupilConsent6_Label() As String
    Get
      Dim result As String = String.Empty
      If UserGetLabelDsc("PupilConsent6", result) = False Then
        result = XperiosLanguage.GetLanguageString("PupilConsent6", "Pupil Consent 6")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property PupilConsent6_Visible() As Boolean
    Get
      ' Only a Hide answer or an unlisted enum value hides this flag.
      Select Case UserCodeCheckVisibility("PupilConsent6")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
          Case Else
            Return True
            End Select
      End Select
      Return False
    End Get
  End Property


  Public ReadOnly Property PupilConsent6_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("PupilConsent6")
      If result = "" Then Return XperiosLanguage.GetLanguageString("PupilConsent6_ToolTip", "Enter Pupil Consent 6")
      Return result
    End Get
  End Property
  ''' <summary>
  ''' The sixth label string is limited to 50 and stored on ItemModel.PupilConsent6Label.
  ''' </summary>
  <VSEditor("tblConfiguration", "PupilConsent6Label", MaxLength:=50)>
  Public Property PupilConsent6Label() As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(PupilConsent6Label Value)"
      If ItemModel Is Nothing Then Return CType(Nothing, String)
      Return ItemModel.PupilConsent6Label
    End Get
    Set(ByVal value As String)
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim OriginalValue As String = ItemModel.PupilConsent6Label
      If ChangePropertyValue(ItemModel.PupilConsent6Label, value, "PupilConsent6Label") Then
        RaisePropertyChanged("PupilConsent6Label")
      End If
      ' The same bookkeeping order applies: model first, then the parent collection if attached,
      ' then this view model.
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified(Of String)("PupilConsent6Label", OriginalValue, True)
    End Set
  End Property

  Public ReadOnly Property PupilConsent6Label_Label() As String
    Get
      Dim result As String = String.Empty
      If UserGetLabelDsc("PupilConsent6Label", result) = False Then
        ' The caption comes from the override, or else from the localized "PupilConsent6Label".
        result = XperiosLanguage.GetLanguageString("PupilConsent6Label", "Pupil Consent 6 Label")
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property PupilConsent6Label_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilConsent6Label")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
          Case TortenixCoreEnums.ViewModeEnum.AsDropDown
            ' Visibility in drop-down mode depends on this label being non-empty.
            If PupilConsent6Label = "" Then Return False
            Return True
          Case Else
            Return True
            End Select
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' The tooltip fallback key is "PupilConsent6Label_ToolTip".
  ''' </summary>
  Public ReadOnly Property PupilConsent6Label_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("PupilConsent6Label")
      If result = "" Then Return XperiosLanguage.GetLanguageString("PupilConsent6Label_ToolTip", "Enter Pupil Consent 6 Label")
      Return result
    End Get
  End Property
  ''' <summary>
  ''' The reply address is a string field with a MaxLength of 128, read and written through
  ''' ItemModel.ReplyEmail. It has the same companion properties as the consent labels.
  ''' </summary>
  <VSEditor("tblConfiguration", "ReplyEmail", MaxLength:=128)>
  Public Property ReplyEmail() As String
    Get
      ' At design time a placeholder is returned, so the drop-down visibility rule sees a
      ' non-empty value.
      If Bootstrapper.IsDesignMode = True Then Return "(ReplyEmail Value)"
      If ItemModel Is Nothing Then Return CType(Nothing, String)
      Return ItemModel.ReplyEmail
    End Get
    Set(ByVal value As String)
      ' Assigning Nothing leaves the stored address and all modified flags untouched. Assigning ""
      ' goes through the full write sequence.
      If value Is Nothing Then Exit Property
      If ItemModel Is Nothing Then Exit Property
      Dim OriginalValue As String = ItemModel.ReplyEmail
      ' The property name passed to ChangePropertyValue, RaisePropertyChanged and PropertyModified
      ' must match this property's name for bindings to pick up the change.
      If ChangePropertyValue(ItemModel.ReplyEmail, value, "ReplyEmail") Then
        RaisePropertyChanged("ReplyEmail")
      End If
      ItemModel.MarkAsModified()
      If Attached = True Then
        ParentCollection.Modified = True
      End If
      ' Modified is set on this view model in all cases that reach this line.
      Modified = True
      PropertyModified(Of String)("ReplyEmail", OriginalValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Caption resolution tries UserGetLabelDsc, then the language string "ReplyEmail", defaulting to
  ''' "Reply Email".
  ''' </summary>
  Public ReadOnly Property ReplyEmail_Label() As String
    Get
      Dim result As String = String.Empty
      If UserGetLabelDsc("ReplyEmail", result) = False Then
        result = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
      End If
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Hide and Show from user code override everything. Notspecified falls to the ViewMode rule
  ''' below.
  ''' </summary>
  Public ReadOnly Property ReplyEmail_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ReplyEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
          Case TortenixCoreEnums.ViewModeEnum.AsDropDown
            ' In AsDropDown mode an empty address, or Nothing when there is no model, hides the
            ' field. Any non-empty address shows it.
            If ReplyEmail = "" Then Return False
            Return True
          Case Else
            Return True
            End Select
      End Select
      ' Only an enum value outside the three handled cases reaches this line.
      Return False
    End Get
  End Property


  ''' <summary>
  ''' The user tooltip takes precedence over the localized one.
  ''' </summary>
  Public ReadOnly Property ReplyEmail_ToolTip() As String
    Get
      Dim result As String = UserDefinedToolTip("ReplyEmail")
      ' An override of "" or Nothing falls back to "ReplyEmail_ToolTip", with "Enter Reply Email"
      ' as the default.
      If result = "" Then Return XperiosLanguage.GetLanguageString("ReplyEmail_ToolTip", "Enter Reply Email")
      Return result
    End Get
  End Property
End Class
