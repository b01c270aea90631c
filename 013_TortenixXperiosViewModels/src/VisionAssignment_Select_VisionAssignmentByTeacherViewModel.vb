' Presents one row of a teacher's vision-assignment selection as a bindable list item. Each data
' property reads from and writes to the typed ItemModel, and companion _Label, _Visible, _ToolTip,
' _Formatted and _IsChecked properties derive captions, visibility and display text from the same
' values. Every setter follows one sequence: capture the old value, let ChangePropertyValue decide
' whether change notifications are raised, mark the model and this item modified, flag the parent
' collection only when attached, then report through PropertyModified. In design mode the getters
' return fixed values without touching ItemModel, and the constructor skips the parent link. The
' constructor links the item to its parent collection, which in turn leads to the parent
' updateable and container view models.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class VisionAssignment_Select_VisionAssignmentByTeacherViewModel
   Inherits ListItemBaseViewModel

#Region "ParentCollection Shared"
   ''' <summary>
   ''' Shadows the base member to expose ParentListCollection as the concrete collection type, so
   ''' setters can reach ParentCollection.Modified without a cast. Outside design mode the
   ''' constructor assigns it. In design mode this class never sets it.
   ''' </summary>
   Public Shadows ReadOnly Property ParentCollection As VisionAssignment_Select_VisionAssignmentByTeacherViewModelCollection
      Get
         Return Me.ParentListCollection
      End Get
   End Property
#End Region

#Region "ItemModel Shared"

   ''' <summary>
   ''' Typed view over ItemModelBase: both the getter and the setter go straight to the base
   ''' storage, so a model assigned directly to ItemModelBase, as the design-mode factory does, is
   ''' returned here too. While this is Nothing, every data getter below returns a default and every
   ''' setter does nothing.
   ''' </summary>
   Public Shadows Property ItemModel As VisionAssignment_Select_VisionAssignmentByTeacherModel
      Get
         Return Me.ItemModelBase
      End Get

      Set
         Me.ItemModelBase = Value
      End Set
   End Property
#End Region

#Region "Moderator"
   ''' <summary>
   ''' Nullable Guid mirrored from ItemModel.Moderator. Without a model, or when the model holds no
   ''' value, the getter returns an empty Nullable rather than a Guid.
   ''' </summary>
   <Core.VSEditor("tblVisionAssignment", "Moderator")>
   Public Property Moderator As System.Nullable(Of Guid)
      Get
         ' Design mode is tested before the model, so a designer always sees the fixed Guid even
         ' if a model happens to be attached.
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         ElseIf ItemModel IsNot Nothing Then
            If ItemModel.Moderator.HasValue Then
               Return ItemModel.Moderator
            Else
               Return Nothing
            End If
         Else
            Return Nothing
         End If
      End Get

      Set(Value As System.Nullable(Of Guid))
         ' Without a model the assignment is dropped silently: no notification, no modified flag
         ' and no PropertyModified call.
         If ItemModel IsNot Nothing Then
            ' Captured before ChangePropertyValue runs so that PropertyModified receives the
            ' previous value, not the new one.
            Dim oldValue As System.Nullable(Of Guid) = ItemModel.Moderator
            ' ChangePropertyValue's Boolean result gates only the notifications. Moderator_Visible
            ' is raised alongside Moderator because in Browse mode its answer depends on whether
            ' Moderator has a value.
            If Me.ChangePropertyValue(ItemModel.Moderator, Value, "Moderator") Then
               Me.RaisePropertyChanged("Moderator")
               Me.RaisePropertyChanged("Moderator_Visible")
            End If
            ' This and the flags below are set on every call that reaches this point, including
            ' when ChangePropertyValue reports no change, so reassigning the same value still
            ' marks the model and the item as modified.
            ItemModel.MarkAsModified()
            ' Only an item added to the parent's VmList pushes its modified state up to the
            ' collection. A detached item records the change on itself alone.
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            ' Called last, after the model and all flags are updated, so anything it does sees the
            ' finished state; the True argument is passed the same way by every setter in this
            ' class.
            Me.PropertyModified("Moderator", oldValue, True)
         End If
      End Set
   End Property

   ''' <summary>
   ''' Label lookup order: a user-defined label returned through UserGetLabelDsc wins. Only when
   ''' that call returns False is the language string for the key Moderator used, with Moderator as
   ''' the fallback text.
   ''' </summary>
   Public ReadOnly Property Moderator_Label As String
      Get
         Dim propLabel As String = ""
         If Not UserGetLabelDsc("Moderator", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("Moderator", "Moderator")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Check-box companion to Moderator: checked means the Guid holds a value, so the getter changes
   ''' whenever Moderator is set or cleared.
   ''' </summary>
   Public Property Moderator_IsChecked As Boolean
      Get
         Return Me.Moderator.HasValue
      End Get
      Set
         ' The checked state before the assignment, reported to PropertyModified under the name
         ' Moderator_IsChecked rather than Moderator.
         Dim oldValue As Boolean = Me.Moderator.HasValue
         If Value = False Then
            Me.Moderator = Nothing
         Else
            'Try to Restore Previous Value but for now just set to nothing
            Me.Moderator = Nothing
         End If
         ' These notifications are raised even when the checked state did not change. The
         ' Moderator setter has already raised Moderator and Moderator_Visible if the value itself
         ' changed.
         Me.RaisePropertyChanged("Moderator_IsChecked")
         Me.RaisePropertyChanged("Moderator_Visible")
         Me.PropertyModified("Moderator_IsChecked", oldValue, True)
      End Set
   End Property

   ''' <summary>
   ''' Visibility rule shared by the nullable and text fields: a FALSE or TRUE from
   ''' UserCodeCheckVisibility overrides everything. NOTSET falls back to the default, which in
   ''' Browse mode hides the field when Moderator has no value and in every other view mode shows
   ''' it. Any other result hides it.
   ''' </summary>
   Public ReadOnly Property Moderator_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("Moderator")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               ' Worked case: in Browse mode with Moderator empty the result is False. The same
               ' empty value in any non-Browse mode skips this block and reaches Return True
               ' below.
               If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                  If Me.Moderator.HasValue = False Then
                     Return False
                  Else
                     Return True
                  End If
               End If
               Return True
            ' Any enum value other than the three handled above hides the field.
            Case Else
               Return False
         End Select
      End Get
   End Property

   ''' <summary>
   ''' A non-empty user-defined tooltip for the key Moderator is returned as is. Otherwise the fixed
   ''' English prompt is used, which, unlike the label, is not passed through XperiosLanguage.
   ''' </summary>
   Public Readonly Property Moderator_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("Moderator")
         ' Visual Basic's = operator treats Nothing as equal to an empty string, so a Nothing
         ' result from UserDefinedToolTip also falls back to the prompt.
         If toolTip = "" Then
            toolTip = "Enter Moderator"
         End If
         Return toolTip
      End Get
   End Property
#End Region
#Region "ModeratorFirstName"

   ''' <summary>
   ''' Text mirrored from ItemModel.ModeratorFirstName. The attribute records a table, a column and
   ''' a MaxLength of 30; the setter itself does not check the length.
   ''' </summary>
   <Core.VSEditor("tblContact", "ModeratorFirstName", MaxLength:=30)>
   Public Property ModeratorFirstName As String
      Get
         ' Design mode returns a fixed literal so a designer shows text without a model.
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return "(FirstName Value)"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.ModeratorFirstName
         Else
            Return Nothing
         End If
      End Get

      Set(Value As String)
         ' String setters ignore Nothing as well as a missing model. The field can be set to an
         ' empty string but never cleared to Nothing through this property.
         If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            Dim oldValue As String = ItemModel.ModeratorFirstName
            If Me.ChangePropertyValue(ItemModel.ModeratorFirstName, Value, "ModeratorFirstName") Then
               Me.RaisePropertyChanged("ModeratorFirstName")
               ' ModeratorFirstName_Visible is re-evaluated on change because in Browse mode an
               ' empty name hides the field.
               Me.RaisePropertyChanged("ModeratorFirstName_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("ModeratorFirstName", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property ModeratorFirstName_Label As String
      Get
         Dim propLabel As String = ""
         ' If no user label exists, the language string for ModeratorFirstName is used, with
         ' Moderator First Name as the fallback text.
         If Not UserGetLabelDsc("ModeratorFirstName", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("ModeratorFirstName", "Moderator First Name")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Same override order as Moderator_Visible. Under NOTSET in Browse mode an empty first name
   ''' hides the field, and any other view mode shows it.
   ''' </summary>
   Public ReadOnly Property ModeratorFirstName_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("ModeratorFirstName")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                  ' Because = treats Nothing and an empty string alike, a model value of Nothing
                  ' also hides the field in Browse mode.
                  If Me.ModeratorFirstName = "" Then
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

   ''' <summary>
   ''' Looks up the user tooltip under the key FirstName rather than ModeratorFirstName.
   ''' PartnerFirstName_ToolTip and TeacherFirstName_ToolTip use the same key, so one user-defined
   ''' tooltip applies to all three.
   ''' </summary>
   Public Readonly Property ModeratorFirstName_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("FirstName")
         If toolTip = "" Then
            toolTip = "Enter FirstName"
         End If
         Return toolTip
      End Get
   End Property

#End Region

#Region "ModeratorLastName"

   ''' <summary>
   ''' Text mirrored from ItemModel.ModeratorLastName, with the same MaxLength metadata of 30 and
   ''' the same design-mode and no-model behaviour as ModeratorFirstName.
   ''' </summary>
   <Core.VSEditor("tblContact", "ModeratorLastName", MaxLength:=30)>
   Public Property ModeratorLastName As String
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return "(LastName Value)"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.ModeratorLastName
         Else
            Return Nothing
         End If
      End Get

      Set(Value As String)
         ' Same guard as ModeratorFirstName: Nothing is ignored, while an empty string is accepted
         ' and counts as empty for visibility in Browse mode.
         If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            Dim oldValue As String = ItemModel.ModeratorLastName
            If Me.ChangePropertyValue(ItemModel.ModeratorLastName, Value, "ModeratorLastName") Then
               Me.RaisePropertyChanged("ModeratorLastName")
               ' The visibility notification matters only in Browse mode, where an empty last name
               ' hides the field.
               Me.RaisePropertyChanged("ModeratorLastName_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("ModeratorLastName", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property ModeratorLastName_Label As String
      Get
         Dim propLabel As String = ""
         If Not UserGetLabelDsc("ModeratorLastName", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("ModeratorLastName", "Moderator Last Name")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Under NOTSET in Browse mode a Nothing or empty last name hides the field; in other view modes
   ''' it is always shown.
   ''' </summary>
   Public ReadOnly Property ModeratorLastName_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("ModeratorLastName")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                  If Me.ModeratorLastName = "" Then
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

   ''' <summary>
   ''' Shares the key LastName, and its fallback prompt, with PartnerLastname_ToolTip and
   ''' TeacherLastName_ToolTip.
   ''' </summary>
   Public Readonly Property ModeratorLastName_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("LastName")
         If toolTip = "" Then
            toolTip = "Enter LastName"
         End If
         Return toolTip
      End Get
   End Property

#End Region
#Region "ModeratorRequested"
   ''' <summary>
   ''' Display text for ModeratorRequested. A user formatter from UserGetFormattedValue takes
   ''' precedence. Otherwise a set date is formatted with the pattern dd-MMM-yy, and an empty date
   ''' yields an empty string rather than Nothing.
   ''' </summary>
   Public ReadOnly Property ModeratorRequested_Formatted As String
      Get
         Dim propValue As String = ""
         If Not UserGetFormattedValue("ModeratorRequested", propValue) Then
            If Me.ModeratorRequested.HasValue Then
               ' The pattern gives a two-digit day, the abbreviated month name and a two-digit
               ' year joined by hyphens. The day 5 renders as 05. CurrentUICulture supplies the
               ' month abbreviation, so users with different UI languages see different month text
               ' for the same date.
               propValue = String.Format(Global.System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ModeratorRequested)
            End If
         End If
         Return propValue
      End Get
   End Property

   ''' <summary>
   ''' Nullable date mirrored from ItemModel.ModeratorRequested. Without a model, or with no stored
   ''' date, it reads as no value, which the _IsChecked, _Visible and _Formatted companions all test
   ''' through HasValue.
   ''' </summary>
   <Core.VSEditor("tblVisionAssignment", "ModeratorRequested")>
   Public Property ModeratorRequested As System.Nullable(Of Date)
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return CDate("01-Jan-2000")
         ElseIf ItemModel IsNot Nothing Then
            If ItemModel.ModeratorRequested.HasValue Then
               Return ItemModel.ModeratorRequested
            Else
               Return Nothing
            End If
         Else
            Return Nothing
         End If
      End Get

      Set(Value As System.Nullable(Of Date))
         ' A missing model makes the assignment a silent no-op, including from
         ' ModeratorRequested_IsChecked, which routes through this setter.
         If ItemModel IsNot Nothing Then
            Dim oldValue As System.Nullable(Of Date) = ItemModel.ModeratorRequested
            If Me.ChangePropertyValue(ItemModel.ModeratorRequested, Value, "ModeratorRequested") Then
               Me.RaisePropertyChanged("ModeratorRequested")
               ' ModeratorRequested_Formatted is raised as well because its text is derived from
               ' this value; without it a bound display would keep the old text.
               Me.RaisePropertyChanged("ModeratorRequested_Formatted")
               Me.RaisePropertyChanged("ModeratorRequested_Visible")
            End If
            ' Marked even when the date is unchanged, matching every other setter here.
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("ModeratorRequested", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property ModeratorRequested_Label As String
      Get
         Dim propLabel As String = ""
         ' If UserGetLabelDsc supplies no label, the language string for ModeratorRequested is
         ' used, defaulting to Moderator Requested.
         If Not UserGetLabelDsc("ModeratorRequested", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("ModeratorRequested", "Moderator Requested")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Check-box companion for ModeratorRequested: checked means a date is present.
   ''' </summary>
   Public Property ModeratorRequested_IsChecked As Boolean
      Get
         Return Me.ModeratorRequested.HasValue
      End Get
      Set
         Dim oldValue As Boolean = Me.ModeratorRequested.HasValue
         ' Unchecking clears the date. Checking stamps today's date with a zero time of day
         ' through DateTime.Now.Date, replacing any earlier date even if one was already set. Both
         ' assignments go through the ModeratorRequested setter, which does the model update and
         ' modified flags.
         If Value = False Then
            Me.ModeratorRequested = Nothing
         Else
            Me.ModeratorRequested = System.DateTime.Now.Date
         End If
         ' Raised unconditionally after the assignment, so bindings refresh even when the box was
         ' already in the requested state.
         Me.RaisePropertyChanged("ModeratorRequested_IsChecked")
         Me.RaisePropertyChanged("ModeratorRequested_Visible")
         Me.PropertyModified("ModeratorRequested_IsChecked", oldValue, True)
      End Set
   End Property

   ''' <summary>
   ''' Same override and Browse rule as Moderator_Visible, keyed on whether ModeratorRequested holds
   ''' a date.
   ''' </summary>
   Public ReadOnly Property ModeratorRequested_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("ModeratorRequested")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                  ' Worked case: Browse mode with no date returns False. Checking
                  ' ModeratorRequested_IsChecked stamps today and makes this True.
                  If Me.ModeratorRequested.HasValue = False Then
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

   ''' <summary>
   ''' A user tooltip under ModeratorRequested wins; otherwise the fixed English prompt is returned.
   ''' </summary>
   Public Readonly Property ModeratorRequested_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("ModeratorRequested")
         If toolTip = "" Then
            toolTip = "Enter ModeratorRequested"
         End If
         Return toolTip
      End Get
   End Property

#End Region
#Region "ModeratorResponse"

   ''' <summary>
   ''' Non-nullable Byte. Without a model the getter returns 0, so an item without a model and a
   ''' stored 0 read the same.
   ''' </summary>
   <Core.VSEditor("tblVisionAssignment", "ModeratorResponse")>
   Public Property ModeratorResponse As Byte
      Get
         ' Design mode returns 1 so the designer shows a non-zero value.
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return CByte(1)
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.ModeratorResponse
         Else
            Return CByte(0)
         End If
      End Get

      Set(Value As Byte)
         If ItemModel IsNot Nothing Then
            Dim oldValue As Byte = ItemModel.ModeratorResponse
            ' Only ModeratorResponse is raised. Its visibility does not depend on the value under
            ' NOTSET, so no _Visible notification is needed.
            If Me.ChangePropertyValue(ItemModel.ModeratorResponse, Value, "ModeratorResponse") Then
               Me.RaisePropertyChanged("ModeratorResponse")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            ' The old Byte captured above is passed here, so PropertyModified can compare or log
            ' the previous response.
            Me.PropertyModified("ModeratorResponse", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property ModeratorResponse_Label As String
      Get
         Dim propLabel As String = ""
         ' If no user label exists, the language string for ModeratorResponse is used, falling
         ' back to Moderator Response.
         If Not UserGetLabelDsc("ModeratorResponse", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("ModeratorResponse", "Moderator Response")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Under NOTSET this field is shown in Browse and in every other view mode, since a Byte always
   ''' has a value. Only a FALSE from user code or an unhandled enum value hides it.
   ''' </summary>
   Public ReadOnly Property ModeratorResponse_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("ModeratorResponse")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Browse
                     Return True
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   ''' <summary>
   ''' A user tooltip under ModeratorResponse wins; otherwise the fixed English prompt is returned.
   ''' </summary>
   Public Readonly Property ModeratorResponse_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("ModeratorResponse")
         If toolTip = "" Then
            toolTip = "Enter ModeratorResponse"
         End If
         Return toolTip
      End Get
   End Property

#End Region
#Region "ModeratorResponseDate"
   ''' <summary>
   ''' Same formatting path as ModeratorRequested_Formatted, applied to ModeratorResponseDate: user
   ''' formatter first, then dd-MMM-yy in the current UI culture, or an empty string when there is
   ''' no date.
   ''' </summary>
   Public ReadOnly Property ModeratorResponseDate_Formatted As String
      Get
         Dim propValue As String = ""
         If Not UserGetFormattedValue("ModeratorResponseDate", propValue) Then
            If Me.ModeratorResponseDate.HasValue Then
               propValue = String.Format(Global.System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ModeratorResponseDate)
            End If
         End If
         Return propValue
      End Get
   End Property

   ''' <summary>
   ''' Nullable date mirrored from ItemModel.ModeratorResponseDate, reading as no value when there
   ''' is no model or no stored date.
   ''' </summary>
   <Core.VSEditor("tblVisionAssignment", "ModeratorResponseDate")>
   Public Property ModeratorResponseDate As System.Nullable(Of Date)
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return CDate("01-Jan-2000")
         ElseIf ItemModel IsNot Nothing Then
            If ItemModel.ModeratorResponseDate.HasValue Then
               Return ItemModel.ModeratorResponseDate
            Else
               Return Nothing
            End If
         Else
            Return Nothing
         End If
      End Get

      Set(Value As System.Nullable(Of Date))
         ' Silently ignored without a model, as with the other setters.
         If ItemModel IsNot Nothing Then
            Dim oldValue As System.Nullable(Of Date) = ItemModel.ModeratorResponseDate
            If Me.ChangePropertyValue(ItemModel.ModeratorResponseDate, Value, "ModeratorResponseDate") Then
               Me.RaisePropertyChanged("ModeratorResponseDate")
               ' The formatted text and visibility both derive from this date, so both are
               ' refreshed with it.
               Me.RaisePropertyChanged("ModeratorResponseDate_Formatted")
               Me.RaisePropertyChanged("ModeratorResponseDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("ModeratorResponseDate", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property ModeratorResponseDate_Label As String
      Get
         Dim propLabel As String = ""
         ' If no user label exists, the language string for ModeratorResponseDate is used, with
         ' Moderator Response Date as the fallback.
         If Not UserGetLabelDsc("ModeratorResponseDate", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("ModeratorResponseDate", "Moderator Response Date")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Check-box companion for ModeratorResponseDate. Checking writes today's date with no time
   ''' part, unchecking clears it, and the date setter handles the model and modified flags.
   ''' </summary>
   Public Property ModeratorResponseDate_IsChecked As Boolean
      Get
         Return Me.ModeratorResponseDate.HasValue
      End Get
      Set
         Dim oldValue As Boolean = Me.ModeratorResponseDate.HasValue
         If Value = False Then
            Me.ModeratorResponseDate = Nothing
         Else
            Me.ModeratorResponseDate = System.DateTime.Now.Date
         End If
         ' Raised whether or not the checked state actually changed.
         Me.RaisePropertyChanged("ModeratorResponseDate_IsChecked")
         Me.RaisePropertyChanged("ModeratorResponseDate_Visible")
         Me.PropertyModified("ModeratorResponseDate_IsChecked", oldValue, True)
      End Set
   End Property

   ''' <summary>
   ''' Browse mode hides the field while no response date is stored; other view modes always show it
   ''' unless user code decides.
   ''' </summary>
   Public ReadOnly Property ModeratorResponseDate_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("ModeratorResponseDate")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                  If Me.ModeratorResponseDate.HasValue = False Then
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

   ''' <summary>
   ''' A user tooltip under ModeratorResponseDate wins; otherwise the fixed English prompt is
   ''' returned.
   ''' </summary>
   Public Readonly Property ModeratorResponseDate_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("ModeratorResponseDate")
         If toolTip = "" Then
            toolTip = "Enter ModeratorResponseDate"
         End If
         Return toolTip
      End Get
   End Property

#End Region
#Region "ModeratorResponseNote"

   ''' <summary>
   ''' Free-text note mirrored from ItemModel.ModeratorResponseNote. MaxLength 255 is attribute
   ''' metadata; the setter stores any non-Nothing string it is given.
   ''' </summary>
   <Core.VSEditor("tblVisionAssignment", "ModeratorResponseNote", MaxLength:=255)>
   Public Property ModeratorResponseNote As String
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return "(ModeratorResponseNote Value)"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.ModeratorResponseNote
         Else
            Return Nothing
         End If
      End Get

      Set(Value As String)
         ' Nothing is ignored, so a note can be blanked only by assigning an empty string.
         If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            Dim oldValue As String = ItemModel.ModeratorResponseNote
            If Me.ChangePropertyValue(ItemModel.ModeratorResponseNote, Value, "ModeratorResponseNote") Then
               Me.RaisePropertyChanged("ModeratorResponseNote")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("ModeratorResponseNote", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property ModeratorResponseNote_Label As String
      Get
         Dim propLabel As String = ""
         ' If no user label exists, the language string for ModeratorResponseNote is used, falling
         ' back to Moderator Response Note.
         If Not UserGetLabelDsc("ModeratorResponseNote", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("ModeratorResponseNote", "Moderator Response Note")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Under NOTSET in Browse mode an empty or Nothing note hides the field; other view modes show
   ''' it.
   ''' </summary>
   Public ReadOnly Property ModeratorResponseNote_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("ModeratorResponseNote")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                  If Me.ModeratorResponseNote = "" Then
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

   ''' <summary>
   ''' A user tooltip under ModeratorResponseNote wins; otherwise the fixed English prompt is
   ''' returned.
   ''' </summary>
   Public Readonly Property ModeratorResponseNote_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("ModeratorResponseNote")
         If toolTip = "" Then
            toolTip = "Enter ModeratorResponseNote"
         End If
         Return toolTip
      End Get
   End Property

#End Region
#Region "Partner"

   ''' <summary>
   ''' Nullable Guid mirrored from ItemModel.Partner, following the same rules as Moderator: design
   ''' mode first, then the model value, then an empty Nullable without a model.
   ''' </summary>
   <Core.VSEditor("tblVisionAssignment", "Partner")>
   Public Property Partner As System.Nullable(Of Guid)
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         ElseIf ItemModel IsNot Nothing Then
            If ItemModel.Partner.HasValue Then
               Return ItemModel.Partner
            Else
               Return Nothing
            End If
         Else
            Return Nothing
         End If
      End Get

      Set(Value As System.Nullable(Of Guid))
         ' Without a model nothing happens; otherwise the old value is captured, notifications are
         ' gated by ChangePropertyValue, and the flags are set even for an unchanged value.
         If ItemModel IsNot Nothing Then
            Dim oldValue As System.Nullable(Of Guid) = ItemModel.Partner
            If Me.ChangePropertyValue(ItemModel.Partner, Value, "Partner") Then
               Me.RaisePropertyChanged("Partner")
               ' Partner_Visible is raised because Browse mode hides the field when Partner is
               ' empty.
               Me.RaisePropertyChanged("Partner_Visible")
            End If
            ItemModel.MarkAsModified()
            ' Only an attached item marks the parent collection modified.
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("Partner", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property Partner_Label As String
      Get
         Dim propLabel As String = ""
         ' If no user label exists, the language string for Partner is used, falling back to
         ' Partner.
         If Not UserGetLabelDsc("Partner", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("Partner", "Partner")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Check-box companion to Partner: checked means the Guid holds a value.
   ''' </summary>
   Public Property Partner_IsChecked As Boolean
      Get
         Return Me.Partner.HasValue
      End Get
      Set
         Dim oldValue As Boolean = Me.Partner.HasValue
         If Value = False Then
            Me.Partner = Nothing
         Else
            'Try to Restore Previous Value but for now just set to nothing
            Me.Partner = Nothing
         End If
         ' Raised unconditionally; the Partner setter has already raised Partner and
         ' Partner_Visible if the value changed.
         Me.RaisePropertyChanged("Partner_IsChecked")
         Me.RaisePropertyChanged("Partner_Visible")
         Me.PropertyModified("Partner_IsChecked", oldValue, True)
      End Set
   End Property

   ''' <summary>
   ''' Same override order as Moderator_Visible. Under NOTSET, Browse mode hides an empty Partner,
   ''' and other view modes show it.
   ''' </summary>
   Public ReadOnly Property Partner_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("Partner")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                  If Me.Partner.HasValue = False Then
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

   ''' <summary>
   ''' A user tooltip under Partner wins; otherwise the fixed English prompt is returned.
   ''' </summary>
   Public Readonly Property Partner_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("Partner")
         If toolTip = "" Then
            toolTip = "Enter Partner"
         End If
         Return toolTip
      End Get
   End Property
#End Region
#Region "PartnerFirstName"

   ''' <summary>
   ''' Text mirrored from ItemModel.PartnerFirstName, with MaxLength 30 as attribute metadata only.
   ''' </summary>
   <Core.VSEditor("tblContact", "PartnerFirstName", MaxLength:=30)>
   Public Property PartnerFirstName As String
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return "(FirstName Value)"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.PartnerFirstName
         Else
            Return Nothing
         End If
      End Get

      Set(Value As String)
         ' Nothing and a missing model are both ignored; an empty string is stored and hides the
         ' field in Browse mode.
         If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            Dim oldValue As String = ItemModel.PartnerFirstName
            If Me.ChangePropertyValue(ItemModel.PartnerFirstName, Value, "PartnerFirstName") Then
               Me.RaisePropertyChanged("PartnerFirstName")
               ' The visibility notification keeps Browse-mode bindings in step when the name
               ' becomes empty or non-empty.
               Me.RaisePropertyChanged("PartnerFirstName_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("PartnerFirstName", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property PartnerFirstName_Label As String
      Get
         Dim propLabel As String = ""
         ' If no user label exists, the language string for PartnerFirstName is used, falling back
         ' to Partner First Name.
         If Not UserGetLabelDsc("PartnerFirstName", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("PartnerFirstName", "Partner First Name")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Under NOTSET in Browse mode an empty or Nothing first name hides the field; other view modes
   ''' show it.
   ''' </summary>
   Public ReadOnly Property PartnerFirstName_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("PartnerFirstName")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                  If Me.PartnerFirstName = "" Then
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

   ''' <summary>
   ''' Uses the shared key FirstName, like the moderator and teacher first-name tooltips, so they
   ''' all show the same user-defined text.
   ''' </summary>
   Public Readonly Property PartnerFirstName_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("FirstName")
         If toolTip = "" Then
            toolTip = "Enter FirstName"
         End If
         Return toolTip
      End Get
   End Property

#End Region
#Region "PartnerLastname"

   ''' <summary>
   ''' The member is spelled PartnerLastname, and that spelling is used for the model member, the
   ''' notification names, the label key and the visibility key. Bindings and user label or
   ''' visibility settings must match it exactly.
   ''' </summary>
   <Core.VSEditor("tblContact", "PartnerLastname", MaxLength:=30)>
   Public Property PartnerLastname As String
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return "(LastName Value)"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.PartnerLastname
         Else
            Return Nothing
         End If
      End Get

      Set(Value As String)
         ' As with the other text fields, Nothing is ignored and an empty string is accepted.
         If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            Dim oldValue As String = ItemModel.PartnerLastname
            If Me.ChangePropertyValue(ItemModel.PartnerLastname, Value, "PartnerLastname") Then
               Me.RaisePropertyChanged("PartnerLastname")
               ' Raised with the value so Browse-mode visibility follows an empty or non-empty
               ' last name.
               Me.RaisePropertyChanged("PartnerLastname_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("PartnerLastname", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property PartnerLastname_Label As String
      Get
         Dim propLabel As String = ""
         If Not UserGetLabelDsc("PartnerLastname", propLabel) Then
            ' The fallback caption is Partner Lastname, matching the member spelling rather than
            ' the other last-name captions.
            propLabel = XperiosLanguage.GetLanguageString("PartnerLastname", "Partner Lastname")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Under NOTSET in Browse mode an empty or Nothing last name hides the field; other view modes
   ''' show it.
   ''' </summary>
   Public ReadOnly Property PartnerLastname_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("PartnerLastname")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                  If Me.PartnerLastname = "" Then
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

   ''' <summary>
   ''' Uses the shared key LastName rather than PartnerLastname, so it shares its user tooltip with
   ''' the moderator and teacher last-name fields.
   ''' </summary>
   Public Readonly Property PartnerLastname_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("LastName")
         If toolTip = "" Then
            toolTip = "Enter LastName"
         End If
         Return toolTip
      End Get
   End Property

#End Region
#Region "PartnerRequested"
   ''' <summary>
   ''' Display text for PartnerRequested: user formatter first, then dd-MMM-yy in the current UI
   ''' culture, or an empty string when no date is set.
   ''' </summary>
   Public ReadOnly Property PartnerRequested_Formatted As String
      Get
         Dim propValue As String = ""
         If Not UserGetFormattedValue("PartnerRequested", propValue) Then
            If Me.PartnerRequested.HasValue Then
               propValue = String.Format(Global.System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PartnerRequested)
            End If
         End If
         Return propValue
      End Get
   End Property

   ''' <summary>
   ''' Nullable date mirrored from ItemModel.PartnerRequested. Without a model it reads as no value,
   ''' which also makes PartnerRequested_IsChecked False.
   ''' </summary>
   <Core.VSEditor("tblVisionAssignment", "PartnerRequested")>
   Public Property PartnerRequested As System.Nullable(Of Date)
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return CDate("01-Jan-2000")
         ElseIf ItemModel IsNot Nothing Then
            If ItemModel.PartnerRequested.HasValue Then
               Return ItemModel.PartnerRequested
            Else
               Return Nothing
            End If
         Else
            Return Nothing
         End If
      End Get

      Set(Value As System.Nullable(Of Date))
         If ItemModel IsNot Nothing Then
            Dim oldValue As System.Nullable(Of Date) = ItemModel.PartnerRequested
            ' When the value changes, the formatted text and visibility are refreshed together
            ' with the date itself.
            If Me.ChangePropertyValue(ItemModel.PartnerRequested, Value, "PartnerRequested") Then
               Me.RaisePropertyChanged("PartnerRequested")
               Me.RaisePropertyChanged("PartnerRequested_Formatted")
               Me.RaisePropertyChanged("PartnerRequested_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("PartnerRequested", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property PartnerRequested_Label As String
      Get
         Dim propLabel As String = ""
         ' If no user label exists, the language string for PartnerRequested is used, falling back
         ' to Partner Requested.
         If Not UserGetLabelDsc("PartnerRequested", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("PartnerRequested", "Partner Requested")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Check-box companion for PartnerRequested: checking writes today's date with no time part,
   ''' replacing any earlier date; unchecking clears it.
   ''' </summary>
   Public Property PartnerRequested_IsChecked As Boolean
      Get
         Return Me.PartnerRequested.HasValue
      End Get
      Set
         Dim oldValue As Boolean = Me.PartnerRequested.HasValue
         If Value = False Then
            Me.PartnerRequested = Nothing
         Else
            Me.PartnerRequested = System.DateTime.Now.Date
         End If
         ' Raised after the date setter has run, whether or not the checked state changed.
         Me.RaisePropertyChanged("PartnerRequested_IsChecked")
         Me.RaisePropertyChanged("PartnerRequested_Visible")
         Me.PropertyModified("PartnerRequested_IsChecked", oldValue, True)
      End Set
   End Property

   ''' <summary>
   ''' Browse mode hides the field while PartnerRequested is empty; other view modes always show it
   ''' unless user code decides.
   ''' </summary>
   Public ReadOnly Property PartnerRequested_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("PartnerRequested")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                  If Me.PartnerRequested.HasValue = False Then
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

   ''' <summary>
   ''' A user tooltip under PartnerRequested wins; otherwise the fixed English prompt is returned.
   ''' </summary>
   Public Readonly Property PartnerRequested_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("PartnerRequested")
         If toolTip = "" Then
            toolTip = "Enter PartnerRequested"
         End If
         Return toolTip
      End Get
   End Property

#End Region
#Region "PartnerResponse"

   ''' <summary>
   ''' Nullable Byte, unlike the non-nullable ModeratorResponse. Without a model, or with no stored
   ''' response, it reads as no value.
   ''' </summary>
   <Core.VSEditor("tblVisionAssignment", "PartnerResponse")>
   Public Property PartnerResponse As System.Nullable(Of Byte)
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return CByte(1)
         ElseIf ItemModel IsNot Nothing Then
            If ItemModel.PartnerResponse.HasValue Then
               Return ItemModel.PartnerResponse
            Else
               Return Nothing
            End If
         Else
            Return Nothing
         End If
      End Get

      Set(Value As System.Nullable(Of Byte))
         ' A missing model makes this a no-op, including when reached from
         ' PartnerResponse_IsChecked.
         If ItemModel IsNot Nothing Then
            Dim oldValue As System.Nullable(Of Byte) = ItemModel.PartnerResponse
            If Me.ChangePropertyValue(ItemModel.PartnerResponse, Value, "PartnerResponse") Then
               Me.RaisePropertyChanged("PartnerResponse")
               ' PartnerResponse_Visible is raised with the value, although its NOTSET branch
               ' shows the field in every view mode regardless.
               Me.RaisePropertyChanged("PartnerResponse_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("PartnerResponse", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property PartnerResponse_Label As String
      Get
         Dim propLabel As String = ""
         ' If no user label exists, the language string for PartnerResponse is used, falling back
         ' to Partner Response.
         If Not UserGetLabelDsc("PartnerResponse", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("PartnerResponse", "Partner Response")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Check-box companion for PartnerResponse: checked means a response value is stored.
   ''' </summary>
   Public Property PartnerResponse_IsChecked As Boolean
      Get
         Return Me.PartnerResponse.HasValue
      End Get
      Set
         Dim oldValue As Boolean = Me.PartnerResponse.HasValue
         ' Only a False assignment acts, clearing the response through the PartnerResponse setter.
         ' A True assignment leaves the current value as it is.
         If Value = False Then
            Me.PartnerResponse = Nothing
         End If
         ' Raised for both True and False assignments, and PropertyModified receives the state as
         ' it was before the assignment.
         Me.RaisePropertyChanged("PartnerResponse_IsChecked")
         Me.RaisePropertyChanged("PartnerResponse_Visible")
         Me.PropertyModified("PartnerResponse_IsChecked", oldValue, True)
      End Set
   End Property

   ''' <summary>
   ''' Under NOTSET the field is shown in Browse and every other view mode, so an empty
   ''' PartnerResponse does not hide it. Only a FALSE from user code or an unhandled enum value
   ''' hides it.
   ''' </summary>
   Public ReadOnly Property PartnerResponse_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("PartnerResponse")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Browse
                     Return True
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   ''' <summary>
   ''' A user tooltip under PartnerResponse wins; otherwise the fixed English prompt is returned.
   ''' </summary>
   Public Readonly Property PartnerResponse_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("PartnerResponse")
         If toolTip = "" Then
            toolTip = "Enter PartnerResponse"
         End If
         Return toolTip
      End Get
   End Property
#End Region
#Region "PartnerResponseDate"
   ''' <summary>
   ''' Display text for PartnerResponseDate: a user formatter wins, otherwise a set date uses
   ''' dd-MMM-yy in the current UI culture, and an empty date gives an empty string.
   ''' </summary>
   Public ReadOnly Property PartnerResponseDate_Formatted As String
      Get
         Dim propValue As String = ""
         If Not UserGetFormattedValue("PartnerResponseDate", propValue) Then
            If Me.PartnerResponseDate.HasValue Then
               propValue = String.Format(Global.System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PartnerResponseDate)
            End If
         End If
         Return propValue
      End Get
   End Property

   ''' <summary>
   ''' Nullable date mirrored from ItemModel.PartnerResponseDate, reading as no value without a
   ''' model or stored date.
   ''' </summary>
   <Core.VSEditor("tblVisionAssignment", "PartnerResponseDate")>
   Public Property PartnerResponseDate As System.Nullable(Of Date)
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return CDate("01-Jan-2000")
         ElseIf ItemModel IsNot Nothing Then
            If ItemModel.PartnerResponseDate.HasValue Then
               Return ItemModel.PartnerResponseDate
            Else
               Return Nothing
            End If
         Else
            Return Nothing
         End If
      End Get

      Set(Value As System.Nullable(Of Date))
         If ItemModel IsNot Nothing Then
            Dim oldValue As System.Nullable(Of Date) = ItemModel.PartnerResponseDate
            ' The derived formatted text and visibility are notified together with the date so
            ' bound displays stay consistent.
            If Me.ChangePropertyValue(ItemModel.PartnerResponseDate, Value, "PartnerResponseDate") Then
               Me.RaisePropertyChanged("PartnerResponseDate")
               Me.RaisePropertyChanged("PartnerResponseDate_Formatted")
               Me.RaisePropertyChanged("PartnerResponseDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("PartnerResponseDate", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property PartnerResponseDate_Label As String
      Get
         Dim propLabel As String = ""
         ' If no user label exists, the language string for PartnerResponseDate is used, with
         ' Partner Response Date as the fallback.
         If Not UserGetLabelDsc("PartnerResponseDate", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("PartnerResponseDate", "Partner Response Date")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Check-box companion for PartnerResponseDate. Checking stores today's date, unchecking clears
   ''' it, and the model work happens in the date setter.
   ''' </summary>
   Public Property PartnerResponseDate_IsChecked As Boolean
      Get
         Return Me.PartnerResponseDate.HasValue
      End Get
      Set
         Dim oldValue As Boolean = Me.PartnerResponseDate.HasValue
         If Value = False Then
            Me.PartnerResponseDate = Nothing
         Else
            Me.PartnerResponseDate = System.DateTime.Now.Date
         End If
         Me.RaisePropertyChanged("PartnerResponseDate_IsChecked")
         Me.RaisePropertyChanged("PartnerResponseDate_Visible")
         Me.PropertyModified("PartnerResponseDate_IsChecked", oldValue, True)
      End Set
   End Property

   ''' <summary>
   ''' Browse mode hides the field while no partner response date is stored; other view modes show
   ''' it.
   ''' </summary>
   Public ReadOnly Property PartnerResponseDate_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("PartnerResponseDate")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                  If Me.PartnerResponseDate.HasValue = False Then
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

   ''' <summary>
   ''' A user tooltip under PartnerResponseDate wins; otherwise the fixed English prompt is
   ''' returned.
   ''' </summary>
   Public Readonly Property PartnerResponseDate_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("PartnerResponseDate")
         If toolTip = "" Then
            toolTip = "Enter PartnerResponseDate"
         End If
         Return toolTip
      End Get
   End Property

#End Region
#Region "PartnerResponseNote"

   ''' <summary>
   ''' Free-text note mirrored from ItemModel.PartnerResponseNote. MaxLength 255 is attribute
   ''' metadata and is not enforced by the setter.
   ''' </summary>
   <Core.VSEditor("tblVisionAssignment", "PartnerResponseNote", MaxLength:=255)>
   Public Property PartnerResponseNote As String
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return "(PartnerResponseNote Value)"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.PartnerResponseNote
         Else
            Return Nothing
         End If
      End Get

      Set(Value As String)
         ' Nothing is ignored; assigning an empty string is the only way to blank the note through
         ' this property.
         If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            Dim oldValue As String = ItemModel.PartnerResponseNote
            If Me.ChangePropertyValue(ItemModel.PartnerResponseNote, Value, "PartnerResponseNote") Then
               Me.RaisePropertyChanged("PartnerResponseNote")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("PartnerResponseNote", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property PartnerResponseNote_Label As String
      Get
         Dim propLabel As String = ""
         ' If no user label exists, the language string for PartnerResponseNote is used, falling
         ' back to Partner Response Note.
         If Not UserGetLabelDsc("PartnerResponseNote", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("PartnerResponseNote", "Partner Response Note")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Under NOTSET in Browse mode an empty or Nothing note hides the field; other view modes show
   ''' it.
   ''' </summary>
   Public ReadOnly Property PartnerResponseNote_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("PartnerResponseNote")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                  If Me.PartnerResponseNote = "" Then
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

   ''' <summary>
   ''' A user tooltip under PartnerResponseNote wins; otherwise the fixed English prompt is
   ''' returned.
   ''' </summary>
   Public Readonly Property PartnerResponseNote_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("PartnerResponseNote")
         If toolTip = "" Then
            toolTip = "Enter PartnerResponseNote"
         End If
         Return toolTip
      End Get
   End Property

#End Region
#Region "TeacherFirstName"

   ''' <summary>
   ''' Text mirrored from ItemModel.TeacherFirstName, with MaxLength 30 as metadata only and the
   ''' same Nothing-is-ignored setter rule as the other names.
   ''' </summary>
   <Core.VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)>
   Public Property TeacherFirstName As String
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return "(FirstName Value)"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.TeacherFirstName
         Else
            Return Nothing
         End If
      End Get

      Set(Value As String)
         If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            Dim oldValue As String = ItemModel.TeacherFirstName
            ' Only TeacherFirstName is notified on change. TeacherFirstName_Visible still applies
            ' the Browse empty-name rule whenever it is read.
            If Me.ChangePropertyValue(ItemModel.TeacherFirstName, Value, "TeacherFirstName") Then
               Me.RaisePropertyChanged("TeacherFirstName")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("TeacherFirstName", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property TeacherFirstName_Label As String
      Get
         Dim propLabel As String = ""
         ' If no user label exists, the language string for TeacherFirstName is used, falling back
         ' to Teacher First Name.
         If Not UserGetLabelDsc("TeacherFirstName", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Under NOTSET in Browse mode an empty or Nothing teacher first name hides the field; other
   ''' view modes show it.
   ''' </summary>
   Public ReadOnly Property TeacherFirstName_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("TeacherFirstName")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                  If Me.TeacherFirstName = "" Then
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

   ''' <summary>
   ''' Shares the key FirstName, and its fallback prompt, with the moderator and partner first-name
   ''' tooltips.
   ''' </summary>
   Public Readonly Property TeacherFirstName_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("FirstName")
         If toolTip = "" Then
            toolTip = "Enter FirstName"
         End If
         Return toolTip
      End Get
   End Property

#End Region
#Region "TeacherID"

   ''' <summary>
   ''' Non-nullable Guid mirrored from ItemModel.TeacherID. Without a model, Return Nothing gives
   ''' the Guid default value, which cannot be told apart from a stored default.
   ''' </summary>
   <Core.VSEditor("tblVisionAssignment", "TeacherID")>
   Public Property TeacherID As Guid
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.TeacherID
         Else
            Return Nothing
         End If
      End Get

      Set(Value As Guid)
         If ItemModel IsNot Nothing Then
            Dim oldValue As Guid = ItemModel.TeacherID
            ' Only TeacherID is notified; its visibility never depends on the value.
            If Me.ChangePropertyValue(ItemModel.TeacherID, Value, "TeacherID") Then
               Me.RaisePropertyChanged("TeacherID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("TeacherID", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property TeacherID_Label As String
      Get
         Dim propLabel As String = ""
         ' If no user label exists, the language string for TeacherID is used, falling back to
         ' Teacher ID.
         If Not UserGetLabelDsc("TeacherID", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Under NOTSET the field is shown in every view mode, since a Guid always has a value; only
   ''' user code or an unhandled enum value hides it.
   ''' </summary>
   Public ReadOnly Property TeacherID_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("TeacherID")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Browse
                     Return True
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   ''' <summary>
   ''' A user tooltip under TeacherID wins; otherwise the fixed English prompt is returned.
   ''' </summary>
   Public Readonly Property TeacherID_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("TeacherID")
         If toolTip = "" Then
            toolTip = "Enter TeacherID"
         End If
         Return toolTip
      End Get
   End Property
#End Region
#Region "TeacherLastName"

   ''' <summary>
   ''' Text mirrored from ItemModel.TeacherLastName, with MaxLength 30 as attribute metadata and
   ''' Nothing ignored by the setter.
   ''' </summary>
   <Core.VSEditor("tblContact", "TeacherLastName", MaxLength:=30)>
   Public Property TeacherLastName As String
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return "(LastName Value)"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.TeacherLastName
         Else
            Return Nothing
         End If
      End Get

      Set(Value As String)
         If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            Dim oldValue As String = ItemModel.TeacherLastName
            ' Only the value itself is notified; the visibility getter is re-read by whatever next
            ' asks for it.
            If Me.ChangePropertyValue(ItemModel.TeacherLastName, Value, "TeacherLastName") Then
               Me.RaisePropertyChanged("TeacherLastName")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("TeacherLastName", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property TeacherLastName_Label As String
      Get
         Dim propLabel As String = ""
         ' If no user label exists, the language string for TeacherLastName is used, falling back
         ' to Teacher Last Name.
         If Not UserGetLabelDsc("TeacherLastName", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Under NOTSET in Browse mode an empty or Nothing last name hides the field; other view modes
   ''' show it.
   ''' </summary>
   Public ReadOnly Property TeacherLastName_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("TeacherLastName")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                  If Me.TeacherLastName = "" Then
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

   ''' <summary>
   ''' Uses the shared key LastName, like the moderator and partner last-name tooltips.
   ''' </summary>
   Public Readonly Property TeacherLastName_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("LastName")
         If toolTip = "" Then
            toolTip = "Enter LastName"
         End If
         Return toolTip
      End Get
   End Property

#End Region
#Region "VisionAssignment"

   ''' <summary>
   ''' Non-nullable Guid mirrored from ItemModel.VisionAssignment. Without a model the getter
   ''' returns the Guid default, like TeacherID.
   ''' </summary>
   <Core.VSEditor("tblVisionAssignment", "VisionAssignment")>
   Public Property VisionAssignment As Guid
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.VisionAssignment
         Else
            Return Nothing
         End If
      End Get

      Set(Value As Guid)
         If ItemModel IsNot Nothing Then
            Dim oldValue As Guid = ItemModel.VisionAssignment
            ' ChangePropertyValue gates only the VisionAssignment notification; the modified flags
            ' below are set regardless.
            If Me.ChangePropertyValue(ItemModel.VisionAssignment, Value, "VisionAssignment") Then
               Me.RaisePropertyChanged("VisionAssignment")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("VisionAssignment", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property VisionAssignment_Label As String
      Get
         Dim propLabel As String = ""
         ' If no user label exists, the language string for VisionAssignment is used, falling back
         ' to Vision Assignment.
         If Not UserGetLabelDsc("VisionAssignment", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("VisionAssignment", "Vision Assignment")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Under NOTSET the field is shown in Browse and every other view mode.
   ''' </summary>
   Public ReadOnly Property VisionAssignment_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("VisionAssignment")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Browse
                     Return True
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   ''' <summary>
   ''' A user tooltip under VisionAssignment wins; otherwise the fixed English prompt is returned.
   ''' </summary>
   Public Readonly Property VisionAssignment_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("VisionAssignment")
         If toolTip = "" Then
            toolTip = "Enter VisionAssignment"
         End If
         Return toolTip
      End Get
   End Property
#End Region
#Region "VisionPeriod"

   ''' <summary>
   ''' Non-nullable Guid mirrored from ItemModel.VisionPeriod, returning the Guid default when there
   ''' is no model.
   ''' </summary>
   <Core.VSEditor("tblVisionAssignment", "VisionPeriod")>
   Public Property VisionPeriod As Guid
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.VisionPeriod
         Else
            Return Nothing
         End If
      End Get

      Set(Value As Guid)
         If ItemModel IsNot Nothing Then
            Dim oldValue As Guid = ItemModel.VisionPeriod
            ' Only VisionPeriod is notified; VisionPeriodDsc is a separate model member and gets
            ' no notification from this setter.
            If Me.ChangePropertyValue(ItemModel.VisionPeriod, Value, "VisionPeriod") Then
               Me.RaisePropertyChanged("VisionPeriod")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("VisionPeriod", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property VisionPeriod_Label As String
      Get
         Dim propLabel As String = ""
         ' If no user label exists, the language string for VisionPeriod is used, falling back to
         ' Vision Period.
         If Not UserGetLabelDsc("VisionPeriod", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("VisionPeriod", "Vision Period")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Under NOTSET the field is shown in every view mode, because a Guid always has a value.
   ''' </summary>
   Public ReadOnly Property VisionPeriod_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("VisionPeriod")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Browse
                     Return True
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   ''' <summary>
   ''' A user tooltip under VisionPeriod wins; otherwise the fixed English prompt is returned.
   ''' </summary>
   Public Readonly Property VisionPeriod_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("VisionPeriod")
         If toolTip = "" Then
            toolTip = "Enter VisionPeriod"
         End If
         Return toolTip
      End Get
   End Property
#End Region
#Region "VisionPeriodDsc"

   ''' <summary>
   ''' Description text mirrored from ItemModel.VisionPeriodDsc. Unlike the other editor attributes
   ''' in this class, its table name is empty, and it carries a MaxLength of 358.
   ''' </summary>
   <Core.VSEditor("", "VisionPeriodDsc", MaxLength:=358)>
   Public Property VisionPeriodDsc As String
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return "(VisionPeriodDsc Value)"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.VisionPeriodDsc
         Else
            Return Nothing
         End If
      End Get

      Set(Value As String)
         ' Nothing is ignored, and any other string is passed on through ChangePropertyValue
         ' without a length check.
         If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            Dim oldValue As String = ItemModel.VisionPeriodDsc
            If Me.ChangePropertyValue(ItemModel.VisionPeriodDsc, Value, "VisionPeriodDsc") Then
               Me.RaisePropertyChanged("VisionPeriodDsc")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("VisionPeriodDsc", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property VisionPeriodDsc_Label As String
      Get
         Dim propLabel As String = ""
         If Not UserGetLabelDsc("VisionPeriodDsc", propLabel) Then
            ' The fallback caption is Vision Period, the same text as VisionPeriod_Label, so both
            ' fields show the same caption unless a user label or language string separates them.
            propLabel = XperiosLanguage.GetLanguageString("VisionPeriodDsc", "Vision Period")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Under NOTSET in Browse mode an empty or Nothing description hides the field; other view modes
   ''' show it.
   ''' </summary>
   Public ReadOnly Property VisionPeriodDsc_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("VisionPeriodDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                  If Me.VisionPeriodDsc = "" Then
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

   ''' <summary>
   ''' A user tooltip under VisionPeriodDsc wins; otherwise the fixed English prompt is returned.
   ''' </summary>
   Public Readonly Property VisionPeriodDsc_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("VisionPeriodDsc")
         If toolTip = "" Then
            toolTip = "Enter VisionPeriodDsc"
         End If
         Return toolTip
      End Get
   End Property

#End Region
#Region "VisionWorkflow"

   ''' <summary>
   ''' Non-nullable Guid mirrored from ItemModel.VisionWorkflow, returning the Guid default when
   ''' there is no model.
   ''' </summary>
   <Core.VSEditor("tblVisionAssignment", "VisionWorkflow")>
   Public Property VisionWorkflow As Guid
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.VisionWorkflow
         Else
            Return Nothing
         End If
      End Get

      Set(Value As Guid)
         If ItemModel IsNot Nothing Then
            Dim oldValue As Guid = ItemModel.VisionWorkflow
            ' Only VisionWorkflow is notified; VisionWorkflowDsc is held separately on the model
            ' and is not refreshed here.
            If Me.ChangePropertyValue(ItemModel.VisionWorkflow, Value, "VisionWorkflow") Then
               Me.RaisePropertyChanged("VisionWorkflow")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("VisionWorkflow", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property VisionWorkflow_Label As String
      Get
         Dim propLabel As String = ""
         ' If no user label exists, the language string for VisionWorkflow is used, falling back
         ' to Vision Workflow.
         If Not UserGetLabelDsc("VisionWorkflow", propLabel) Then
            propLabel = XperiosLanguage.GetLanguageString("VisionWorkflow", "Vision Workflow")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Under NOTSET the field is shown in Browse and every other view mode.
   ''' </summary>
   Public ReadOnly Property VisionWorkflow_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("VisionWorkflow")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               Select Case Me.ViewMode
                  Case TortenixCoreEnums.ViewModeEnum.Browse
                     Return True
                  Case Else
                     Return True
               End Select
            Case Else
               Return False
         End Select
      End Get
   End Property

   ''' <summary>
   ''' A user tooltip under VisionWorkflow wins; otherwise the fixed English prompt is returned.
   ''' </summary>
   Public Readonly Property VisionWorkflow_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("VisionWorkflow")
         If toolTip = "" Then
            toolTip = "Enter VisionWorkflow"
         End If
         Return toolTip
      End Get
   End Property
#End Region
#Region "VisionWorkflowDsc"

   ''' <summary>
   ''' Description text mirrored from ItemModel.VisionWorkflowDsc. The attribute names the table
   ''' tblVisionWorkflow with MaxLength 100, and the setter does not enforce that length.
   ''' </summary>
   <Core.VSEditor("tblVisionWorkflow", "VisionWorkflowDsc", MaxLength:=100)>
   Public Property VisionWorkflowDsc As String
      Get
         If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            Return "(VisionWorkflowDsc Value)"
         ElseIf ItemModel IsNot Nothing Then
            Return ItemModel.VisionWorkflowDsc
         Else
            Return Nothing
         End If
      End Get

      Set(Value As String)
         ' Nothing is ignored; an empty string is stored and hides the field in Browse mode.
         If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
            Dim oldValue As String = ItemModel.VisionWorkflowDsc
            If Me.ChangePropertyValue(ItemModel.VisionWorkflowDsc, Value, "VisionWorkflowDsc") Then
               Me.RaisePropertyChanged("VisionWorkflowDsc")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
               ParentCollection.Modified = True
            End If
            Me.Modified = True
            Me.PropertyModified("VisionWorkflowDsc", oldValue, True)
         End If
      End Set
   End Property

   Public ReadOnly Property VisionWorkflowDsc_Label As String
      Get
         Dim propLabel As String = ""
         If Not UserGetLabelDsc("VisionWorkflowDsc", propLabel) Then
            ' The fallback caption is Vision Workflow, identical to VisionWorkflow_Label's, so
            ' both fields share a caption by default.
            propLabel = XperiosLanguage.GetLanguageString("VisionWorkflowDsc", "Vision Workflow")
         End If
         Return propLabel
      End Get
   End Property

   ''' <summary>
   ''' Under NOTSET in Browse mode an empty or Nothing description hides the field; other view modes
   ''' show it.
   ''' </summary>
   Public ReadOnly Property VisionWorkflowDsc_Visible As Boolean
      Get
         Select Case Me.UserCodeCheckVisibility("VisionWorkflowDsc")
            Case TortenixCoreEnums.CheckVisibilityEnum.FALSE : Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.TRUE : Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.NOTSET
               If ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                  If Me.VisionWorkflowDsc = "" Then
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

   ''' <summary>
   ''' A user tooltip under VisionWorkflowDsc wins; otherwise the fixed English prompt is returned.
   ''' </summary>
   Public Readonly Property VisionWorkflowDsc_ToolTip As String
      Get
         'Check UserDef ToolTip Property
         Dim toolTip As String = Me.UserDefinedToolTip("VisionWorkflowDsc")
         If toolTip = "" Then
            toolTip = "Enter VisionWorkflowDsc"
         End If
         Return toolTip
      End Get
   End Property
#End Region
#Region "Parent Shared ViewModel"
   ''' <summary>
   ''' Resolved through the parent collection with the null-conditional operator, so an item whose
   ''' ParentListCollection was never set, as in design mode, returns Nothing instead of throwing.
   ''' </summary>
   Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
      Get
         Return ParentCollection?.ParentUpdateableViewModel
      End Get
   End Property

   ''' <summary>
   ''' Same lookup as ParentUpdateableViewModel, for the container view model held by the parent
   ''' collection; Nothing when there is no collection.
   ''' </summary>
   Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
      Get
         Return ParentCollection?.ParentContainerViewModel
      End Get
   End Property
#End Region
   ''' <summary>
   ''' Builds an item for the given collection. Attach decides whether the item joins the
   ''' collection's VmList and whether later edits mark the collection modified.
   ''' </summary>
   Public Sub New(ParentCollection As VisionAssignment_Select_VisionAssignmentByTeacherViewModelCollection, Attach As Boolean)
      ' Attach Screen Controller Action is not Attachd to the Parent
      ' OR
      ' Attachd to Parents' listBaseView
      ' and is to be added to the ListView

      If Not Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
         ' The parent link is stored even when Attach is False, so the parent view-model lookups
         ' still resolve for a detached item.
         Me.ParentListCollection = ParentCollection
         Me.Attached = Attach
         ' The item adds itself to VmList once per construction; constructing a second attached
         ' item for the same row gives the list a second entry.
         If Attach Then
            Me.ParentCollection.VmList.Add(Me)
         End If
      End If
      ' Set in both modes, before the two initialisation calls below.
      Me.ItemTypeDsc = "VisionAssignment_Select_VisionAssignmentByTeachers"
      ' InitialiseViewModel and DefineMenuToolBar run after the parent link, the attached flag and
      ' ItemTypeDsc are set, so anything they read from those members sees the final values.
      InitialiseViewModel()
      DefineMenuToolBar()
   End Sub

   ''' <summary>
   ''' Builds a new item on every access, with a fresh empty collection, Attach True and an empty
   ''' model. In design mode the constructor skips the attach step, so the collection stays empty.
   ''' Outside design mode the item is added to that new collection's VmList.
   ''' </summary>
   Public Shared ReadOnly Property VisionAssignment_Select_VisionAssignmentByTeacherViewModel_DesignMode As VisionAssignment_Select_VisionAssignmentByTeacherViewModel
      Get

         Dim viewmodel As New VisionAssignment_Select_VisionAssignmentByTeacherViewModel(New VisionAssignment_Select_VisionAssignmentByTeacherViewModelCollection, True)
         Dim newModel As New VisionAssignment_Select_VisionAssignmentByTeacherModel
         ' Assigned through ItemModelBase, which the ItemModel property reads, so ItemModel
         ' returns this empty model. In design mode the getters still return their fixed values
         ' instead of the model's.
         viewmodel.ItemModelBase = newModel

         Return viewmodel
      End Get
   End Property

End Class
