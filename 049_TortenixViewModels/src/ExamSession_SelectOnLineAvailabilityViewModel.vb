' Wraps one exam-session availability record so a bound form can edit it. Each field appears as a
' value property plus label, visibility and tooltip companions, and some also have a formatted or
' checkbox companion. Every companion first asks an overridable hook from the base class and falls
' back to a built-in default when the hook gives nothing. Value setters write into ItemModel,
' raise change notifications, mark the model, this view model and (when attached) the parent
' collection as modified, then report the old value to PropertyModified. In design mode, getters
' return fixed sample values and the item is not wired to any collection.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports System.ComponentModel
Imports Tortenix.Core

''' <summary>
''' The record's data is held in the base class's ItemModelBase. ParentCollection and Attached
''' decide whether edits here also flag the owning list as modified.
''' </summary>
Public Class ExamSession_SelectOnLineAvailabilityViewModel '-------------------------------------------
   Inherits ListItemBaseViewModel
'-------------------------------------------

#Region "Viewmodel Initialisation"
   ''' <summary>
   ''' Stays Nothing in design mode, because the constructor skips the assignment there. The
   ''' navigation properties read through it, and when Attached is set, the setters flag it
   ''' Modified.
   ''' </summary>
   Public Property ParentCollection As ExamSession_SelectOnLineAvailabilityViewModelCollection
   ''' <summary>
   ''' Typed view over ItemModelBase. CType passes Nothing through unchanged but throws if the base
   ''' holds an object of another type. The setters below dereference ItemModel without a check, so
   ''' a model must be assigned before any field is written.
   ''' </summary>
   Public Property ItemModel() As ExamSession_SelectOnLineAvailabilityModel
      Get
         Return CType(ItemModelBase, ExamSession_SelectOnLineAvailabilityModel)
      End Get
      Set(value As ExamSession_SelectOnLineAvailabilityModel)
         ItemModelBase = value
      End Set
   End Property
   ''' <summary>
   ''' Set ParentCollection before adding to its vmList, because the Add goes through
   ''' Me.ParentCollection. When Bootstrapper.isDesignMode is true, both arguments are ignored
   ''' entirely.
   ''' </summary>
   Public Sub New(ByVal ParentCollection As ExamSession_SelectOnLineAvailabilityViewModelCollection,
                  ByVal Attach As Boolean)
      If Not Bootstrapper.isDesignMode Then
         Me.ParentCollection = ParentCollection
         Attached = Attach
         ' Only attached items join vmList. The same Attached flag later decides whether a field
         ' edit sets ParentCollection.Modified.
         If Attach Then
            Me.ParentCollection.vmList.Add(Me)
         End If
      End If

      ' Runs in design mode as well, so the designer still gets the tab index and item type
      ' description.
      ViewModelInitialisation()

   End Sub
   Private Sub ViewModelInitialisation()
      SelectedTabIndex = 0
      Me.ItemTypeDsc = "ExamSession_SelectOnLineAvailabilitys"
      ' Menu and toolbar setup is skipped in design mode. SelectedTabIndex and ItemTypeDsc are
      ' still set above.
      If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()
   End Sub
   ''' <summary>
   ''' Sample instance for the designer. Although Attach:=True is passed, the constructor ignores
   ''' the new collection while in design mode, so the item is not added to its vmList and
   ''' ParentCollection stays Nothing.
   ''' </summary>
   Public Shared ReadOnly Property ExamSession_SelectOnLineAvailabilityViewModel_DesignMode As ExamSession_SelectOnLineAvailabilityViewModel
      Get
         Dim vm As New ExamSession_SelectOnLineAvailabilityViewModel(New ExamSession_SelectOnLineAvailabilityViewModelCollection, Attach:=True)
         Dim p As New ExamSession_SelectOnLineAvailabilityModel
         ' Assigning an empty model keeps ItemModel non-null, so code reading through it does not
         ' fail.
         vm.ItemModelBase = p
         Return vm
      End Get
   End Property
#End Region

#Region "User/System Flags"


#End Region

#Region "Items"

#Region "Tortenix.ViewModels.SelectOnLineAvailabilityModel; tblExamSession"

#Region "ExamSession   "


   ''' <summary>
   ''' The getter returns, in order: a fixed sample in design mode, the model's value, or Nothing.
   ''' For a Guid, Nothing means Guid.Empty.
   ''' </summary>
   <VSEditor("tblExamSession", "ExamSession")>
   Public Property ExamSession As System.Guid
      Get
         If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         If ItemModel IsNot Nothing Then Return ItemModel.ExamSession
         Return Nothing
      End Get
      Set(value As System.Guid)
         ' The old value is captured before ChangePropertyValue runs, so PropertyModified receives
         ' the value from before the edit.
         Dim tmpOldVal As System.Guid = ItemModel.ExamSession
         ' The boolean result only gates the PropertyChanged notification. The modified marking
         ' below runs even when the new value equals the old one, so re-assigning the same Guid
         ' still flags the record as changed.
         If ChangePropertyValue(ItemModel.ExamSession, value, NameOf(ItemModel.ExamSession)) Then
            Call Me.RaisePropertyChanged(NameOf(ItemModel.ExamSession))
         End If
         ItemModel.MarkAsModified()
         ' An item that is not attached marks only itself and its model. The parent collection's
         ' Modified flag is left alone.
         If Me.Attached Then Me.ParentCollection.Modified = True
         Modified = True
         PropertyModified(NameOf(ItemModel.ExamSession), tmpOldVal, True)
      End Set
   End Property
   Public ReadOnly Property ExamSession_Label As String
      Get
         Dim Label = ""
         ' When the label hook reports that it supplied text, that text is returned. Otherwise
         ' GetTextString is called with the field key and a default caption.
         If Not UserGetLabelDsc(NameOf(ItemModel.ExamSession), Label) Then
            Label = EnsembleViewModel.GetTextString("ExamSession", "Exam Session")
         End If
         Return Label
      End Get
   End Property
   Public ReadOnly Property ExamSession_Visible As Boolean
      Get
         ' ForceHidden and ForceShow from the hook override everything. Default defers to
         ' ViewMode, and this field is shown in every view mode. The trailing Return False is
         ' reached only when the hook returns a value outside these three cases.
         Select Case UserCodeCheckVisibility(NameOf(ItemModel.ExamSession))
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Default
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.View
                     ' Tested MArch 2016
                     Return True
                  Case Else
                     Return True
               End Select
         End Select
         Return False
      End Get
   End Property
   Public ReadOnly Property ExamSession_ToolTip As String
      Get
         ' VB's "=" treats Nothing as equal to "", so a hook returning either an empty string or
         ' Nothing gets the "Enter ..." default.
         Dim ToolTip As String = UserDefinedToolTip(NameOf(ItemModel.ExamSession))
         If ToolTip = "" Then ToolTip = "Enter ExamSession"
         Return ToolTip
      End Get
   End Property

#End Region

#Region "ExamSessionDsc   "

   <VSEditor("tblExamSession", "ExamSessionDsc", MaxLength:=100)>
   Public Property ExamSessionDsc As String
      Get
         ' Design mode shows a placeholder string so the bound layout has visible text.
         If Bootstrapper.isDesignMode Then Return "(ExamSessionDsc Value)"
         If ItemModel IsNot Nothing Then Return ItemModel.ExamSessionDsc
         Return Nothing
      End Get
      Set(value As String)
         ' Assigning Nothing is ignored completely: the model, the modified flags and
         ' PropertyModified are all left untouched. An empty string passes the guard and is
         ' stored.
         If Not value Is Nothing Then
            Dim tmpOldVal As String = ItemModel.ExamSessionDsc
            If ChangePropertyValue(ItemModel.ExamSessionDsc, value, NameOf(ItemModel.ExamSessionDsc)) Then
               Call Me.RaisePropertyChanged(NameOf(ItemModel.ExamSessionDsc))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.ExamSessionDsc), tmpOldVal, True)
         End If
      End Set
   End Property
   Public ReadOnly Property ExamSessionDsc_Label As String
      Get
         Dim Label = ""
         If Not UserGetLabelDsc(NameOf(ItemModel.ExamSessionDsc), Label) Then
            Label = EnsembleViewModel.GetTextString("ExamSessionDsc", "Exam Session")
         End If
         Return Label
      End Get
   End Property
   Public ReadOnly Property ExamSessionDsc_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(ItemModel.ExamSessionDsc))
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Default
               Select Case Me.ViewMode
                  ' In View mode, an empty or Nothing description hides the field. In any other
                  ' mode it is always shown so it can be filled in.
                  Case TortenixCoreEnums.ViewModeEnum.View
                     ' Tested MArch 2016
                     If ExamSessionDsc = "" Then Return False

                     Return True
                  Case Else
                     Return True
               End Select
         End Select
         Return False
      End Get
   End Property
   Public ReadOnly Property ExamSessionDsc_ToolTip As String
      Get
         Dim ToolTip As String = UserDefinedToolTip(NameOf(ItemModel.ExamSessionDsc))
         If ToolTip = "" Then ToolTip = "Enter ExamSessionDsc"
         Return ToolTip
      End Get
   End Property

#End Region

#Region "FullDsc   "

   ''' <summary>
   ''' MaxLength here is 10000, against 100 for ExamSessionDsc and 30 for ExamSessionCode.
   ''' </summary>
   <VSEditor("tblExamSession", "FullDsc", MaxLength:=10000)>
   Public Property FullDsc As String
      Get
         If Bootstrapper.isDesignMode Then Return "(FullDsc Value)"
         If ItemModel IsNot Nothing Then Return ItemModel.FullDsc
         Return Nothing
      End Get
      Set(value As String)
         ' Same Nothing guard as ExamSessionDsc: only a non-Nothing string reaches the model.
         If Not value Is Nothing Then
            Dim tmpOldVal As String = ItemModel.FullDsc
            If ChangePropertyValue(ItemModel.FullDsc, value, NameOf(ItemModel.FullDsc)) Then
               Call Me.RaisePropertyChanged(NameOf(ItemModel.FullDsc))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.FullDsc), tmpOldVal, True)
         End If
      End Set
   End Property
   Public ReadOnly Property FullDsc_Label As String
      Get
         Dim Label = ""
         If Not UserGetLabelDsc(NameOf(ItemModel.FullDsc), Label) Then
            Label = EnsembleViewModel.GetTextString("FullDsc", "Full")
         End If
         Return Label
      End Get
   End Property
   Public ReadOnly Property FullDsc_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(ItemModel.FullDsc))
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Default
               Select Case Me.ViewMode
                  ' Hidden in View mode when empty, shown otherwise, the same as ExamSessionDsc.
                  Case TortenixCoreEnums.ViewModeEnum.View
                     ' Tested MArch 2016
                     If FullDsc = "" Then Return False

                     Return True
                  Case Else
                     Return True
               End Select
         End Select
         Return False
      End Get
   End Property
   Public ReadOnly Property FullDsc_ToolTip As String
      Get
         Dim ToolTip As String = UserDefinedToolTip(NameOf(ItemModel.FullDsc))
         If ToolTip = "" Then ToolTip = "Enter FullDsc"
         Return ToolTip
      End Get
   End Property

#End Region

#Region "Cost   "


   ''' <summary>
   ''' Without a hook override, "{0:c}" formats using the current thread culture's currency. For
   ''' example, 12.5 under an English (US) culture becomes "$12.50".
   ''' </summary>
   Public ReadOnly Property Cost_Formatted As String
      Get
         Dim FormattedValue = ""
         If Not UserGetFormattedValue(NameOf(ItemModel.Cost), FormattedValue) Then
            FormattedValue = String.Format("{0:c}", Cost)
         End If
         Return FormattedValue
      End Get
   End Property

   <VSEditor("tblExamSession", "Cost")>
   Public Property Cost As System.Decimal
      Get
         ' Design mode returns 1, a non-zero sample. With that value Cost_Visible still passes its
         ' zero test in View mode.
         If Bootstrapper.isDesignMode Then Return 1
         If ItemModel IsNot Nothing Then Return ItemModel.Cost
         ' Nothing for a Decimal is 0, which Cost_Visible treats as "no cost" in View mode.
         Return Nothing
      End Get
      Set(value As System.Decimal)
         Dim tmpOldVal As System.Decimal = ItemModel.Cost
         ' Cost_Formatted is also notified, because it is computed from Cost. A bound formatted
         ' display would otherwise keep showing the old amount.
         If ChangePropertyValue(ItemModel.Cost, value, NameOf(ItemModel.Cost)) Then
            Call Me.RaisePropertyChanged(NameOf(ItemModel.Cost))
            Call Me.RaisePropertyChanged(NameOf(Cost_Formatted))
         End If
         ItemModel.MarkAsModified()
         If Me.Attached Then Me.ParentCollection.Modified = True
         Modified = True
         PropertyModified(NameOf(ItemModel.Cost), tmpOldVal, True)
      End Set
   End Property
   Public ReadOnly Property Cost_Label As String
      Get
         Dim Label = ""
         If Not UserGetLabelDsc(NameOf(ItemModel.Cost), Label) Then
            Label = EnsembleViewModel.GetTextString("Cost", "Cost")
         End If
         Return Label
      End Get
   End Property
   Public ReadOnly Property Cost_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(ItemModel.Cost))
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Default
               Select Case Me.ViewMode
                  ' In View mode a cost of exactly 0 hides the field, so an unset cost of 0 shows
                  ' nothing. In other modes, 0 is still shown so it can be edited.
                  Case TortenixCoreEnums.ViewModeEnum.View
                     ' Tested MArch 2016
                     If Cost = 0 Then Return False

                     Return True
                  Case Else
                     Return True
               End Select
         End Select
         Return False
      End Get
   End Property
   Public ReadOnly Property Cost_ToolTip As String
      Get
         Dim ToolTip As String = UserDefinedToolTip(NameOf(ItemModel.Cost))
         If ToolTip = "" Then ToolTip = "Enter Cost"
         Return ToolTip
      End Get
   End Property

#End Region

#Region "StartDate   "

   ''' <summary>
   ''' The pattern gives a two-digit day, an abbreviated month name and a two-digit year. The month
   ''' name comes from CurrentUICulture, not CurrentCulture, so it follows the UI language.
   ''' </summary>
   Public ReadOnly Property StartDate_Formatted As String
      Get
         Dim FormattedValue = ""
         If Not UserGetFormattedValue(NameOf(ItemModel.StartDate), FormattedValue) Then
            FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
         End If
         Return FormattedValue
      End Get
   End Property

   <VSEditor("tblExamSession", "StartDate")>
   Public Property StartDate As System.DateTime
      Get
         ' The literal is a string and is converted implicitly to DateTime on return, using VB's
         ' string-to-date conversion.
         If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
         If ItemModel IsNot Nothing Then Return ItemModel.StartDate
         ' Nothing for a DateTime is Date.MinValue, which StartDate_Visible treats as unset.
         Return Nothing
      End Get
      Set(value As System.DateTime)
         Dim tmpOldVal As System.DateTime = ItemModel.StartDate
         If ChangePropertyValue(ItemModel.StartDate, value, NameOf(ItemModel.StartDate)) Then
            ' StartDate_Formatted is notified too, so a bound formatted date refreshes together
            ' with the raw value.
            Call Me.RaisePropertyChanged(NameOf(ItemModel.StartDate))
            Call Me.RaisePropertyChanged(NameOf(StartDate_Formatted))
         End If
         ItemModel.MarkAsModified()
         If Me.Attached Then Me.ParentCollection.Modified = True
         Modified = True
         PropertyModified(NameOf(ItemModel.StartDate), tmpOldVal, True)
      End Set
   End Property
   Public ReadOnly Property StartDate_Label As String
      Get
         Dim Label = ""
         If Not UserGetLabelDsc(NameOf(ItemModel.StartDate), Label) Then
            Label = EnsembleViewModel.GetTextString("StartDate", "Start Date")
         End If
         Return Label
      End Get
   End Property
   Public ReadOnly Property StartDate_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(ItemModel.StartDate))
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Default
               Select Case Me.ViewMode
                  ' In View mode, Date.MinValue counts as "no date" and hides the field. Any real
                  ' date, or any non-View mode, shows it.
                  Case TortenixCoreEnums.ViewModeEnum.View
                     ' Tested MArch 2016
                     If StartDate = Date.MinValue Then Return False

                     Return True
                  Case Else
                     Return True
               End Select
         End Select
         Return False
      End Get
   End Property
   Public ReadOnly Property StartDate_ToolTip As String
      Get
         Dim ToolTip As String = UserDefinedToolTip(NameOf(ItemModel.StartDate))
         If ToolTip = "" Then ToolTip = "Enter StartDate"
         Return ToolTip
      End Get
   End Property

#End Region

#Region "EndDate   "

   ''' <summary>
   ''' Same culture-aware pattern and hook precedence as StartDate_Formatted, applied to EndDate.
   ''' </summary>
   Public ReadOnly Property EndDate_Formatted As String
      Get
         Dim FormattedValue = ""
         If Not UserGetFormattedValue(NameOf(ItemModel.EndDate), FormattedValue) Then
            FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
         End If
         Return FormattedValue
      End Get
   End Property

   <VSEditor("tblExamSession", "EndDate")>
   Public Property EndDate As System.DateTime
      Get
         ' Implicit string-to-DateTime conversion, as in StartDate's design-mode value.
         If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
         If ItemModel IsNot Nothing Then Return ItemModel.EndDate
         Return Nothing
      End Get
      Set(value As System.DateTime)
         Dim tmpOldVal As System.DateTime = ItemModel.EndDate
         If ChangePropertyValue(ItemModel.EndDate, value, NameOf(ItemModel.EndDate)) Then
            ' Also notifies EndDate_Formatted, which is derived from EndDate.
            Call Me.RaisePropertyChanged(NameOf(ItemModel.EndDate))
            Call Me.RaisePropertyChanged(NameOf(EndDate_Formatted))
         End If
         ItemModel.MarkAsModified()
         If Me.Attached Then Me.ParentCollection.Modified = True
         Modified = True
         PropertyModified(NameOf(ItemModel.EndDate), tmpOldVal, True)
      End Set
   End Property
   Public ReadOnly Property EndDate_Label As String
      Get
         Dim Label = ""
         If Not UserGetLabelDsc(NameOf(ItemModel.EndDate), Label) Then
            Label = EnsembleViewModel.GetTextString("EndDate", "End Date")
         End If
         Return Label
      End Get
   End Property
   Public ReadOnly Property EndDate_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(ItemModel.EndDate))
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Default
               Select Case Me.ViewMode
                  ' Hidden in View mode only when EndDate is still Date.MinValue.
                  Case TortenixCoreEnums.ViewModeEnum.View
                     ' Tested MArch 2016
                     If EndDate = Date.MinValue Then Return False

                     Return True
                  Case Else
                     Return True
               End Select
         End Select
         Return False
      End Get
   End Property
   Public ReadOnly Property EndDate_ToolTip As String
      Get
         Dim ToolTip As String = UserDefinedToolTip(NameOf(ItemModel.EndDate))
         If ToolTip = "" Then ToolTip = "Enter EndDate"
         Return ToolTip
      End Get
   End Property

#End Region

#Region "ExamSessionCode   "

   ''' <summary>
   ''' A Nothing assignment is ignored by the guard below, as with the other string fields.
   ''' </summary>
   <VSEditor("tblExamSession", "ExamSessionCode", MaxLength:=30)>
   Public Property ExamSessionCode As String
      Get
         If Bootstrapper.isDesignMode Then Return "(ExamSessionCode Value)"
         If ItemModel IsNot Nothing Then Return ItemModel.ExamSessionCode
         Return Nothing
      End Get
      Set(value As String)
         If Not value Is Nothing Then
            Dim tmpOldVal As String = ItemModel.ExamSessionCode
            If ChangePropertyValue(ItemModel.ExamSessionCode, value, NameOf(ItemModel.ExamSessionCode)) Then
               Call Me.RaisePropertyChanged(NameOf(ItemModel.ExamSessionCode))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(ItemModel.ExamSessionCode), tmpOldVal, True)
         End If
      End Set
   End Property
   Public ReadOnly Property ExamSessionCode_Label As String
      Get
         Dim Label = ""
         If Not UserGetLabelDsc(NameOf(ItemModel.ExamSessionCode), Label) Then
            Label = EnsembleViewModel.GetTextString("ExamSessionCode", "Exam Session Code")
         End If
         Return Label
      End Get
   End Property
   Public ReadOnly Property ExamSessionCode_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(ItemModel.ExamSessionCode))
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Default
               Select Case Me.ViewMode
                  ' An empty or Nothing code hides the field in View mode only.
                  Case TortenixCoreEnums.ViewModeEnum.View
                     ' Tested MArch 2016
                     If ExamSessionCode = "" Then Return False

                     Return True
                  Case Else
                     Return True
               End Select
         End Select
         Return False
      End Get
   End Property
   Public ReadOnly Property ExamSessionCode_ToolTip As String
      Get
         Dim ToolTip As String = UserDefinedToolTip(NameOf(ItemModel.ExamSessionCode))
         If ToolTip = "" Then ToolTip = "Enter ExamSessionCode"
         Return ToolTip
      End Get
   End Property

#End Region

#Region "ActivityLevel   "


   ''' <summary>
   ''' Optional reference: Nothing means no activity level is chosen. ActivityLevel_IsChecked and
   ''' ActivityLevel_Visible both depend on whether it has a value.
   ''' </summary>
   <VSEditor("tblExamSession", "ActivityLevel")>
   Public Property ActivityLevel As Nullable(Of System.Guid)
      Get
         If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         If ItemModel IsNot Nothing Then
            ' Both branches end the same way: a model without a value yields a Nullable with no
            ' value, and otherwise the stored Guid is returned.
            If ItemModel.ActivityLevel.HasValue Then
               Return ItemModel.ActivityLevel
            Else
               Return Nothing
            End If
         End If
         Return Nothing
      End Get
      Set(value As Nullable(Of System.Guid))
         ' Unlike the string fields, Nothing is accepted here and clears the reference.
         ' ActivityLevel_IsChecked relies on this to uncheck.
         Dim tmpOldVal As Nullable(Of System.Guid) = ItemModel.ActivityLevel
         If ChangePropertyValue(ItemModel.ActivityLevel, value, NameOf(ItemModel.ActivityLevel)) Then
            Call Me.RaisePropertyChanged(NameOf(ItemModel.ActivityLevel))
         End If
         ItemModel.MarkAsModified()
         If Me.Attached Then Me.ParentCollection.Modified = True
         Modified = True
         PropertyModified(NameOf(ItemModel.ActivityLevel), tmpOldVal, True)
      End Set
   End Property
   Public ReadOnly Property ActivityLevel_Label As String
      Get
         Dim Label = ""
         If Not UserGetLabelDsc(NameOf(ItemModel.ActivityLevel), Label) Then
            Label = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
         End If
         Return Label
      End Get
   End Property
   ''' <summary>
   ''' Checkbox bound to whether a level is set. The getter reads ActivityLevel.HasValue, so the box
   ''' shows checked only while a value exists.
   ''' </summary>
   Public Property ActivityLevel_IsChecked As Boolean
      Get
         Return ActivityLevel.HasValue
      End Get
      Set(value As Boolean)
         Dim tmpOldVal As Boolean = ActivityLevel.HasValue
         ' Unchecking clears the value through the ActivityLevel setter, which runs that setter's
         ' own notification and modified marking. Checking changes nothing here, so the getter
         ' stays False until a level is assigned some other way.
         If value = False Then
            ActivityLevel = Nothing
         Else
         End If
         ' ActivityLevel_Visible is notified because, in View mode, it depends on whether a value
         ' exists.
         Call Me.RaisePropertyChanged(NameOf(ActivityLevel_IsChecked))
         Call Me.RaisePropertyChanged(NameOf(ActivityLevel_Visible))
         ' Reported under the checkbox name with the old boolean. This is separate from the
         ' PropertyModified call already made by the ActivityLevel setter when unchecking.
         PropertyModified(NameOf(ActivityLevel_IsChecked), tmpOldVal, True)
      End Set
   End Property
   Public ReadOnly Property ActivityLevel_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(ItemModel.ActivityLevel))
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Default
               Select Case Me.ViewMode
                  ' A Nullable with no value compares Is Nothing as True, so an unset level is
                  ' hidden in View mode.
                  Case TortenixCoreEnums.ViewModeEnum.View
                     ' Tested MArch 2016
                     If ActivityLevel Is Nothing Then Return False

                     Return True
                  Case Else
                     Return True
               End Select
         End Select
         Return False
      End Get
   End Property
   Public ReadOnly Property ActivityLevel_ToolTip As String
      Get
         Dim ToolTip As String = UserDefinedToolTip(NameOf(ItemModel.ActivityLevel))
         If ToolTip = "" Then ToolTip = "Enter ActivityLevel"
         Return ToolTip
      End Get
   End Property

#End Region

#Region "ActivitySection   "


   ''' <summary>
   ''' Same shape as ActivityLevel: an optional Guid, cleared by assigning Nothing, with an
   ''' IsChecked companion.
   ''' </summary>
   <VSEditor("tblExamSession", "ActivitySection")>
   Public Property ActivitySection As Nullable(Of System.Guid)
      Get
         If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
         If ItemModel IsNot Nothing Then
            ' A model without a value yields an empty Nullable. Otherwise the stored Guid is
            ' returned.
            If ItemModel.ActivitySection.HasValue Then
               Return ItemModel.ActivitySection
            Else
               Return Nothing
            End If
         End If
         Return Nothing
      End Get
      Set(value As Nullable(Of System.Guid))
         ' Nothing is accepted and clears the section. This is what ActivitySection_IsChecked
         ' relies on.
         Dim tmpOldVal As Nullable(Of System.Guid) = ItemModel.ActivitySection
         If ChangePropertyValue(ItemModel.ActivitySection, value, NameOf(ItemModel.ActivitySection)) Then
            Call Me.RaisePropertyChanged(NameOf(ItemModel.ActivitySection))
         End If
         ItemModel.MarkAsModified()
         If Me.Attached Then Me.ParentCollection.Modified = True
         Modified = True
         PropertyModified(NameOf(ItemModel.ActivitySection), tmpOldVal, True)
      End Set
   End Property
   Public ReadOnly Property ActivitySection_Label As String
      Get
         Dim Label = ""
         If Not UserGetLabelDsc(NameOf(ItemModel.ActivitySection), Label) Then
            Label = EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
         End If
         Return Label
      End Get
   End Property
   Public Property ActivitySection_IsChecked As Boolean
      Get
         ' Checked exactly while a section is set.
         Return ActivitySection.HasValue
      End Get
      Set(value As Boolean)
         Dim tmpOldVal As Boolean = ActivitySection.HasValue
         ' Only unchecking acts, by clearing the section through its setter. Setting True leaves
         ' the value, and therefore the checkbox state, unchanged.
         If value = False Then
            ActivitySection = Nothing
         Else
         End If
         ' Visibility is re-notified because, in View mode, it turns on HasValue.
         Call Me.RaisePropertyChanged(NameOf(ActivitySection_IsChecked))
         Call Me.RaisePropertyChanged(NameOf(ActivitySection_Visible))
         PropertyModified(NameOf(ActivitySection_IsChecked), tmpOldVal, True)
      End Set
   End Property
   Public ReadOnly Property ActivitySection_Visible As Boolean
      Get
         Select Case UserCodeCheckVisibility(NameOf(ItemModel.ActivitySection))
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
               Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
               Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Default
               Select Case Me.ViewMode
                  ' An unset section is hidden in View mode and shown in editing modes.
                  Case TortenixCoreEnums.ViewModeEnum.View
                     ' Tested MArch 2016
                     If ActivitySection Is Nothing Then Return False

                     Return True
                  Case Else
                     Return True
               End Select
         End Select
         Return False
      End Get
   End Property
   Public ReadOnly Property ActivitySection_ToolTip As String
      Get
         Dim ToolTip As String = UserDefinedToolTip(NameOf(ItemModel.ActivitySection))
         If ToolTip = "" Then ToolTip = "Enter ActivitySection"
         Return ToolTip
      End Get
   End Property

#End Region

#End Region

#End Region


#Region "View Properties"

   ''' <summary>
   ''' The hook is consulted and, when its result is positive, called a second time to return it. A
   ''' result of 0 or less falls back to 800; for example, a hook returning 0 gives 800, and one
   ''' returning 640 gives 640.
   ''' </summary>
   Public ReadOnly Property FormWidth As Integer
      Get
         If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
         Return 800
      End Get
   End Property
   ''' <summary>
   ''' Same rule as FormWidth, with a default of 300 when the hook does not return a positive
   ''' height.
   ''' </summary>
   Public ReadOnly Property FormHeight As Integer
      Get
         If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
         Return 300
      End Get
   End Property

#End Region

#Region "Navigation Properties"
   ''' <summary>
   ''' Returns Nothing when there is no parent collection, as with the design-mode instance.
   ''' Otherwise it forwards the collection's record card.
   ''' </summary>
   Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
      Get
         If ParentCollection Is Nothing Then Return Nothing
         Return ParentCollection.ParentRecordCardViewModel
      End Get
   End Property
   ''' <summary>
   ''' Null-safe forward to the collection's container, following the same rule as
   ''' ParentRecordCardViewModel.
   ''' </summary>
   Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
      Get
         If ParentCollection Is Nothing Then Return Nothing
         Return ParentCollection.ParentContainerViewModel
      End Get
   End Property
#End Region

#Region "User Preferences"


#End Region

End Class
