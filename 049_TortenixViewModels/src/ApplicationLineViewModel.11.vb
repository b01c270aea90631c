' Exposes the fields of an application line record as bindable properties for an editor view. Each
' value property reads through to ItemModel and writes back through ChangePropertyValue. It then
' marks the model, the parent collection when attached, and the view model as modified, and passes
' the old value to PropertyModified. Companion _Label, _Visible and _ToolTip properties ask
' user-code hooks first and fall back to generated text or rules. The _IsChecked properties switch
' optional Guid links on and off. The setters read ItemModel without a check, so it must be set
' before any value is assigned.
#Region "Imports statements"
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core
#End Region

Partial Public Class ApplicationLineViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Event Handlers"
#End Region

#Region "Methods and Functions"

#End Region

#Region "Properties"


#Region "Generated Source Code "


#Region "Editor Properties"
#Region "ExamCentre  Properties"
  ''' <summary>
  ''' Visibility is decided in three steps. The user-code hook can force the field hidden or
  ''' visible. When the hook returns IgnoreUserCode, editable modes show the field, and ReadOnly
  ''' mode shows it only when ExamCentre holds a value. Any other hook result falls out of the
  ''' Select, so the Boolean default False is returned and the field is hidden.
  ''' </summary>
  Public ReadOnly Property ExamCentre_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamCentre")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.IgnoreUserCode
          ' Outside ReadOnly mode an empty field is still shown, so it stays editable.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            'Only relevant in ReadOnly mode
            If ExamCentre Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

      End Select
    End Get
  End Property

  Public ReadOnly Property ExamCentre_ToolTip As String
    Get
      ' A user-defined tooltip wins. The generated "Enter ..." hint is used only when the hook
      ' yields an empty result, and because VB treats Nothing as equal to "" here, a Nothing
      ' result also falls back.
      Dim s = UserDefinedToolTip("ExamCentre")
      If s = "" Then
        s = "Enter ExamCentre"
      End If
      Return s
    End Get
  End Property

#End Region

#Region "UnavailableDates  Properties"
  ''' <summary>
  ''' The attribute ties this property to the UnavailableDates column of tblApplicationLine and
  ''' gives the editor a 256-character limit; the setter itself applies no length check.
  ''' </summary>
  <VSEditor("tblApplicationLine", "UnavailableDates", maxLength:=256)>
  Public Property UnavailableDates As String
    Get
      ' Design mode is tested first, so a designer surface gets fixed text without needing an
      ' ItemModel; at runtime with no model the getter yields Nothing.
      If Bootstrapper.isDesignMode Then
        Return "(UnavailableDates Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.UnavailableDates
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Assigning Nothing is ignored entirely: no value change, no modified flags and no
      ' PropertyModified call, so a bound control that sends Nothing cannot clear the stored text.
      If value IsNot Nothing Then
        ' The prior value is captured before ChangePropertyValue runs, so PropertyModified can
        ' report the transition, e.g. from "A" to "B".
        Dim oldValue = ItemModel.UnavailableDates
        ' PropertyChanged fires only when ChangePropertyValue reports a change, but the modified
        ' flags below are set on every non-Nothing assignment, even when the new text equals the
        ' old.
        If ChangePropertyValue(Of String)(ItemModel.UnavailableDates, value, "UnavailableDates") Then
          RaisePropertyChanged("UnavailableDates")
        End If
        ItemModel.MarkAsModified()
        ' The parent collection is flagged only while this item is attached to it; a detached item
        ' marks just itself and its model.
        If Attached Then
          ParentCollection.Modified = True
        End If
        MyBase.Modified = True
        PropertyModified(Of String)("UnavailableDates", oldValue, True)

      End If
    End Set
  End Property

  Public ReadOnly Property UnavailableDates_Label As String
    Get
      Dim s = ""
      ' UserGetLabelDsc gets the first say. When it returns False, the caption comes from
      ' EnsembleViewModel.GetTextString, keyed by the field name, with "Unavailable Dates" as the
      ' default text.
      If UserGetLabelDsc("UnavailableDates", s) = False Then
        s = EnsembleViewModel.GetTextString("UnavailableDates", "Unavailable Dates")
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Same three-way rule as the other fields. Here an empty value means Nothing or "", and either
  ''' one hides the field in ReadOnly mode when user code is ignored.
  ''' </summary>
  Public ReadOnly Property UnavailableDates_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("UnavailableDates")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.IgnoreUserCode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            'Only relevant in ReadOnly mode
            If UnavailableDates = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

      End Select
    End Get
  End Property

  ''' <summary>
  ''' Without a user tooltip this falls back to the fixed "Enter UnavailableDates" hint.
  ''' </summary>
  Public ReadOnly Property UnavailableDates_ToolTip As String
    Get
      Dim s = UserDefinedToolTip("UnavailableDates")
      If s = "" Then
        s = "Enter UnavailableDates"
      End If
      Return s
    End Get
  End Property

#End Region

#Region "OfferAccompanist  Properties"
  <VSEditor("tblApplicationLine", "OfferAccompanist")>
  Public Property OfferAccompanist As Boolean
    Get
      ' Design mode shows the box unchecked without touching ItemModel.
      If Bootstrapper.isDesignMode Then
        Return False
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.OfferAccompanist
      Else
        ' Returning Nothing from a Boolean getter converts to False, so a missing ItemModel reads
        ' as unchecked.
        Return Nothing
      End If
    End Get
    Set(value As Boolean)
      ' Unlike the text setters there is no Nothing guard, because a Boolean always carries a
      ' value; every assignment runs the full change-and-flag sequence, so ItemModel must be
      ' present.
      Dim oldValue = ItemModel.OfferAccompanist
      If ChangePropertyValue(Of Boolean)(ItemModel.OfferAccompanist, value, "OfferAccompanist") Then
        RaisePropertyChanged("OfferAccompanist")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      MyBase.Modified = True
      PropertyModified(Of Boolean)("OfferAccompanist", oldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' The caption defaults to "Offer Accompanist" when the user hook supplies none.
  ''' </summary>
  Public ReadOnly Property OfferAccompanist_Label As String
    Get
      Dim s = ""
      If UserGetLabelDsc("OfferAccompanist", s) = False Then
        s = EnsembleViewModel.GetTextString("OfferAccompanist", "Offer Accompanist")
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' A Boolean always has a value, so with user code ignored the box is shown in both ReadOnly and
  ''' editable modes; only the hook can hide it.
  ''' </summary>
  Public ReadOnly Property OfferAccompanist_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("OfferAccompanist")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.IgnoreUserCode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            'Only relevant in ReadOnly mode
            Return True
          Else
            Return True
          End If

      End Select
    End Get
  End Property

  Public ReadOnly Property OfferAccompanist_ToolTip As String
    Get
      Dim s = UserDefinedToolTip("OfferAccompanist")
      If s = "" Then
        s = "Enter OfferAccompanist"
      End If
      Return s
    End Get
  End Property

#End Region

#Region "TeacherGivenPermission  Properties"
  ''' <summary>
  ''' Stored as a plain Boolean on ItemModel; reads in design mode or without a model come back
  ''' False.
  ''' </summary>
  <VSEditor("tblApplicationLine", "TeacherGivenPermission")>
  Public Property TeacherGivenPermission As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.TeacherGivenPermission
      Else
        Return Nothing
      End If
    End Get
    Set(value As Boolean)
      ' The order matters: the old value is read, the model is updated and notified, then the
      ' item, parent collection and view model are flagged, and finally PropertyModified receives
      ' the old value.
      Dim oldValue = ItemModel.TeacherGivenPermission
      If ChangePropertyValue(Of Boolean)(ItemModel.TeacherGivenPermission, value, "TeacherGivenPermission") Then
        RaisePropertyChanged("TeacherGivenPermission")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      MyBase.Modified = True
      PropertyModified(Of Boolean)("TeacherGivenPermission", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property TeacherGivenPermission_Label As String
    Get
      Dim s = ""
      If UserGetLabelDsc("TeacherGivenPermission", s) = False Then
        s = EnsembleViewModel.GetTextString("TeacherGivenPermission", "Teacher Given Permission")
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Visible unless the hook returns VisibilityHidden or an unlisted result; an unchecked value
  ''' does not hide it in ReadOnly mode.
  ''' </summary>
  Public ReadOnly Property TeacherGivenPermission_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherGivenPermission")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.IgnoreUserCode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            'Only relevant in ReadOnly mode
            Return True
          Else
            Return True
          End If

      End Select
    End Get
  End Property

  Public ReadOnly Property TeacherGivenPermission_ToolTip As String
    Get
      Dim s = UserDefinedToolTip("TeacherGivenPermission")
      If s = "" Then
        s = "Enter TeacherGivenPermission"
      End If
      Return s
    End Get
  End Property

#End Region

#Region "PrerequisiteResult  Properties"
  <VSEditor("tblApplicationLine", "PrerequisiteResult")>
  Public Property PrerequisiteResult As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PrerequisiteResult
      Else
        Return Nothing
      End If
    End Get
    Set(value As Boolean)
      Dim oldValue = ItemModel.PrerequisiteResult
      ' If ChangePropertyValue returns False, for example when True is set over True, no
      ' PropertyChanged is raised, yet the item is still marked modified.
      If ChangePropertyValue(Of Boolean)(ItemModel.PrerequisiteResult, value, "PrerequisiteResult") Then
        RaisePropertyChanged("PrerequisiteResult")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      MyBase.Modified = True
      PropertyModified(Of Boolean)("PrerequisiteResult", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property PrerequisiteResult_Label As String
    Get
      Dim s = ""
      If UserGetLabelDsc("PrerequisiteResult", s) = False Then
        s = EnsembleViewModel.GetTextString("PrerequisiteResult", "Prerequisite Result")
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' With user code ignored this box is shown in every view mode, matching the other Boolean
  ''' fields.
  ''' </summary>
  Public ReadOnly Property PrerequisiteResult_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PrerequisiteResult")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.IgnoreUserCode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            'Only relevant in ReadOnly mode
            Return True
          Else
            Return True
          End If

      End Select
    End Get
  End Property

  Public ReadOnly Property PrerequisiteResult_ToolTip As String
    Get
      Dim s = UserDefinedToolTip("PrerequisiteResult")
      If s = "" Then
        s = "Enter PrerequisiteResult"
      End If
      Return s
    End Get
  End Property

#End Region

#Region "PrerequisiteDate  Properties"
  ''' <summary>
  ''' The attribute gives the editor a 4-character limit for PrerequisiteDate, and the value is held
  ''' as text rather than as a date type.
  ''' </summary>
  <VSEditor("tblApplicationLine", "PrerequisiteDate", maxLength:=4)>
  Public Property PrerequisiteDate As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(PrerequisiteDate Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PrerequisiteDate
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' As with the other text fields, Nothing is ignored while "" is stored, so clearing the
      ' field needs an empty string.
      If value IsNot Nothing Then
        Dim oldValue = ItemModel.PrerequisiteDate
        If ChangePropertyValue(Of String)(ItemModel.PrerequisiteDate, value, "PrerequisiteDate") Then
          RaisePropertyChanged("PrerequisiteDate")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        MyBase.Modified = True
        PropertyModified(Of String)("PrerequisiteDate", oldValue, True)

      End If
    End Set
  End Property

  Public ReadOnly Property PrerequisiteDate_Label As String
    Get
      Dim s = ""
      If UserGetLabelDsc("PrerequisiteDate", s) = False Then
        s = EnsembleViewModel.GetTextString("PrerequisiteDate", "Prerequisite Date")
      End If
      Return s
    End Get
  End Property

  Public ReadOnly Property PrerequisiteDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PrerequisiteDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.IgnoreUserCode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            'Only relevant in ReadOnly mode
            If PrerequisiteDate = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

      End Select
    End Get
  End Property

  Public ReadOnly Property PrerequisiteDate_ToolTip As String
    Get
      Dim s = UserDefinedToolTip("PrerequisiteDate")
      If s = "" Then
        s = "Enter PrerequisiteDate"
      End If
      Return s
    End Get
  End Property

#End Region

#Region "ExamBoardGrade  Properties"
  ''' <summary>
  ''' An optional Guid reference where Nothing means no grade is linked; ExamBoardGrade_IsChecked
  ''' mirrors that state.
  ''' </summary>
  <VSEditor("tblApplicationLine", "ExamBoardGrade")>
  Public Property ExamBoardGrade As Guid?
    Get
      ' In design mode a fixed Guid parsed from a constant string is returned, so the getter never
      ' reaches ItemModel.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.ExamBoardGrade IsNot Nothing Then
          Return ItemModel.ExamBoardGrade
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' Nothing is a valid value here and clears the link; unlike the text fields there is no
      ' guard against it, so unchecking can pass through this setter.
      Dim oldValue = ItemModel.ExamBoardGrade
      If ChangePropertyValue(Of Guid?)(ItemModel.ExamBoardGrade, value, "ExamBoardGrade") Then
        RaisePropertyChanged("ExamBoardGrade")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      MyBase.Modified = True
      PropertyModified(Of Guid?)("ExamBoardGrade", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property ExamBoardGrade_Label As String
    Get
      Dim s = ""
      If UserGetLabelDsc("ExamBoardGrade", s) = False Then
        s = EnsembleViewModel.GetTextString("ExamBoardGrade", "Exam Board Grade")
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' A check-box view of the optional link: it reads True whenever ExamBoardGrade has a value.
  ''' </summary>
  Public Property ExamBoardGrade_IsChecked As Boolean
    Get
      Return ExamBoardGrade IsNot Nothing
    End Get
    Set(value As Boolean)
      ' HasValue is read before any change, so PropertyModified reports the box's prior state.
      Dim oldValue As Boolean = ExamBoardGrade.HasValue
      If value = False Then
        ' Clearing goes through the ExamBoardGrade setter, so the model is marked modified and the
        ' Guid change is reported apart from the IsChecked change.
        ExamBoardGrade = Nothing
      Else
        ' Checking the box with no lookup rows shows a message and leaves ExamBoardGrade as it
        ' was, so the getter still returns False if nothing was linked before.
        If AvailableExamBoardGradeLK.Count = 0 Then
          DisplayMessage("Select " & ExamBoardGrade_Label, "No '" & "Exam Board Grades" & "' found. Please close this form and " &
                         "define at least one '" & "Exam Board Grade" & "' in order to select this option")
        Else
          ' Otherwise the first available lookup item is assigned, e.g. with three grades loaded,
          ' index 0 is chosen, and the change to that lookup property is raised.
          ExamBoardGrade_ExamBoardGradeLK = AvailableExamBoardGradeLK(0)
          RaisePropertyChanged(NameOf(ExamBoardGrade_ExamBoardGradeLK))
        End If
      End If
      ' IsChecked and Visible are raised on every path, including the no-lookup path, so a bound
      ' check box rereads the getter and shows the real state.
      RaisePropertyChanged(NameOf(ExamBoardGrade_IsChecked))
      RaisePropertyChanged(NameOf(ExamBoardGrade_Visible))
      PropertyModified(Of Boolean)(NameOf(ExamBoardGrade_IsChecked), oldValue, True)
    End Set
  End Property

  Public ReadOnly Property ExamBoardGrade_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamBoardGrade")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.IgnoreUserCode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            'Only relevant in ReadOnly mode
            If ExamBoardGrade Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

      End Select
    End Get
  End Property

  Public ReadOnly Property ExamBoardGrade_ToolTip As String
    Get
      Dim s = UserDefinedToolTip("ExamBoardGrade")
      If s = "" Then
        s = "Enter ExamBoardGrade"
      End If
      Return s
    End Get
  End Property

#End Region

#Region "Subject  Properties"
  ''' <summary>
  ''' An optional Guid link following the same read and write rules as ExamBoardGrade: Nothing
  ''' clears the link and marks the item modified.
  ''' </summary>
  <VSEditor("tblApplicationLine", "Subject")>
  Public Property Subject As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.Subject IsNot Nothing Then
          Return ItemModel.Subject
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      Dim oldValue = ItemModel.Subject
      If ChangePropertyValue(Of Guid?)(ItemModel.Subject, value, "Subject") Then
        RaisePropertyChanged("Subject")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      MyBase.Modified = True
      PropertyModified(Of Guid?)("Subject", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property Subject_Label As String
    Get
      Dim s = ""
      If UserGetLabelDsc("Subject", s) = False Then
        s = EnsembleViewModel.GetTextString("Subject", "Subject")
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' The same toggle rule as ExamBoardGrade_IsChecked, driven by AvailableSubjectLK and
  ''' Subject_SubjectLK.
  ''' </summary>
  Public Property Subject_IsChecked As Boolean
    Get
      Return Subject IsNot Nothing
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = Subject.HasValue
      If value = False Then
        Subject = Nothing
      Else
        ' With an empty AvailableSubjectLK the user is told to define a Subject first, and Subject
        ' keeps its current value.
        If AvailableSubjectLK.Count = 0 Then
          DisplayMessage("Select " & Subject_Label, "No '" & "Subjects" & "' found. Please close this form and " &
                         "define at least one '" & "Subject" & "' in order to select this option")
        Else
          ' The first entry of AvailableSubjectLK becomes the selection; a list of two subjects
          ' yields the item at index 0.
          Subject_SubjectLK = AvailableSubjectLK(0)
          RaisePropertyChanged(NameOf(Subject_SubjectLK))
        End If
      End If
      RaisePropertyChanged(NameOf(Subject_IsChecked))
      RaisePropertyChanged(NameOf(Subject_Visible))
      PropertyModified(Of Boolean)(NameOf(Subject_IsChecked), oldValue, True)
    End Set
  End Property

  Public ReadOnly Property Subject_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subject")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.IgnoreUserCode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            'Only relevant in ReadOnly mode
            If Subject Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

      End Select
    End Get
  End Property

  Public ReadOnly Property Subject_ToolTip As String
    Get
      Dim s = UserDefinedToolTip("Subject")
      If s = "" Then
        s = "Enter Subject"
      End If
      Return s
    End Get
  End Property

#End Region

#Region "Notes  Properties"
  ''' <summary>
  ''' Notes text with a 1000-character editor limit given on the attribute.
  ''' </summary>
  <VSEditor("tblApplicationLine", "Notes", maxLength:=1000)>
  Public Property Notes As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Notes Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Notes
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Nothing assignments are dropped here too, leaving Notes and every modified flag untouched.
      If value IsNot Nothing Then
        Dim oldValue = ItemModel.Notes
        If ChangePropertyValue(Of String)(ItemModel.Notes, value, "Notes") Then
          RaisePropertyChanged("Notes")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        MyBase.Modified = True
        PropertyModified(Of String)("Notes", oldValue, True)

      End If
    End Set
  End Property

  Public ReadOnly Property Notes_Label As String
    Get
      Dim s = ""
      If UserGetLabelDsc("Notes", s) = False Then
        s = EnsembleViewModel.GetTextString("Notes", "Notes")
      End If
      Return s
    End Get
  End Property

  Public ReadOnly Property Notes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Notes")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.IgnoreUserCode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            'Only relevant in ReadOnly mode
            If Notes = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

      End Select
    End Get
  End Property

  Public ReadOnly Property Notes_ToolTip As String
    Get
      Dim s = UserDefinedToolTip("Notes")
      If s = "" Then
        s = "Enter Notes"
      End If
      Return s
    End Get
  End Property

#End Region

#Region "ExamSessionGrade  Properties"
  ''' <summary>
  ''' An optional Guid link read and written like the other Guid fields; in design mode the same
  ''' fixed parsed Guid is returned.
  ''' </summary>
  <VSEditor("tblApplicationLine", "ExamSessionGrade")>
  Public Property ExamSessionGrade As Guid?
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.ExamSessionGrade IsNot Nothing Then
          Return ItemModel.ExamSessionGrade
        Else
          Return Nothing
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      Dim oldValue = ItemModel.ExamSessionGrade
      If ChangePropertyValue(Of Guid?)(ItemModel.ExamSessionGrade, value, "ExamSessionGrade") Then
        RaisePropertyChanged("ExamSessionGrade")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      MyBase.Modified = True
      PropertyModified(Of Guid?)("ExamSessionGrade", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property ExamSessionGrade_Label As String
    Get
      Dim s = ""
      If UserGetLabelDsc("ExamSessionGrade", s) = False Then
        s = EnsembleViewModel.GetTextString("ExamSessionGrade", "Exam Session Grade")
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Checking this box only raises notifications: no lookup is consulted and ExamSessionGrade is
  ''' left as it was, so the getter keeps returning False until a Guid is assigned through
  ''' ExamSessionGrade itself.
  ''' </summary>
  Public Property ExamSessionGrade_IsChecked As Boolean
    Get
      Return ExamSessionGrade IsNot Nothing
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = ExamSessionGrade.HasValue
      If value = False Then
        ' Unchecking clears the Guid through the property setter, which flags the model as
        ' modified before the IsChecked notifications below.
        ExamSessionGrade = Nothing
      Else
      End If
      RaisePropertyChanged(NameOf(ExamSessionGrade_IsChecked))
      RaisePropertyChanged(NameOf(ExamSessionGrade_Visible))
      PropertyModified(Of Boolean)(NameOf(ExamSessionGrade_IsChecked), oldValue, True)
    End Set
  End Property

  Public ReadOnly Property ExamSessionGrade_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ExamSessionGrade")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.IgnoreUserCode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            'Only relevant in ReadOnly mode
            If ExamSessionGrade Is Nothing Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If

      End Select
    End Get
  End Property

  Public ReadOnly Property ExamSessionGrade_ToolTip As String
    Get
      Dim s = UserDefinedToolTip("ExamSessionGrade")
      If s = "" Then
        s = "Enter ExamSessionGrade"
      End If
      Return s
    End Get
  End Property

#End Region

#Region "AccompanistRequired  Properties"
  ''' <summary>
  ''' Stored as a Boolean on ItemModel; without a model the getter returns Nothing, which VB
  ''' converts to False.
  ''' </summary>
  <VSEditor("tblApplicationLine", "AccompanistRequired")>
  Public Property AccompanistRequired As Boolean
    Get
      If Bootstrapper.isDesignMode Then
        Return False
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.AccompanistRequired
      Else
        Return Nothing
      End If
    End Get
    Set(value As Boolean)
      ' Each assignment, including one that repeats the current value, marks the item modified and
      ' reports the old value.
      Dim oldValue = ItemModel.AccompanistRequired
      If ChangePropertyValue(Of Boolean)(ItemModel.AccompanistRequired, value, "AccompanistRequired") Then
        RaisePropertyChanged("AccompanistRequired")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      MyBase.Modified = True
      PropertyModified(Of Boolean)("AccompanistRequired", oldValue, True)
    End Set
  End Property

  Public ReadOnly Property AccompanistRequired_Label As String
    Get
      Dim s = ""
      If UserGetLabelDsc("AccompanistRequired", s) = False Then
        s = EnsembleViewModel.GetTextString("AccompanistRequired", "Accompanist Required")
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' With user code ignored the box is shown in all view modes; only VisibilityHidden or an
  ''' unlisted hook result hides it.
  ''' </summary>
  Public ReadOnly Property AccompanistRequired_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AccompanistRequired")
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityHidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.IgnoreUserCode
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
            'Only relevant in ReadOnly mode
            Return True
          Else
            Return True
          End If

      End Select
    End Get
  End Property

  Public ReadOnly Property AccompanistRequired_ToolTip As String
    Get
      Dim s = UserDefinedToolTip("AccompanistRequired")
      If s = "" Then
        s = "Enter AccompanistRequired"
      End If
      Return s
    End Get
  End Property

#End Region

#End Region

  ''' <summary>
  ''' The formatting hook gets the first say. Otherwise AccompanistCost is rendered with the "c"
  ''' currency format of the current culture, e.g. 12.5 becomes "$12.50" under en-US.
  ''' </summary>
  Public ReadOnly Property AccompanistCost_Formatted As String
    Get
      Dim s = ""
      If UserGetFormattedValue("AccompanistCost", s) = False Then
        s = String.Format("{0:c}", AccompanistCost)
      End If
      Return s
    End Get
  End Property

#End Region

#End Region


End Class
