' Exposes the SourceID, SourceType and Status values of an adjustment item to a bound UI, with
' label, visibility, formatting and tooltip companions. Getters read from ItemModel, or from
' LKDLAdjustmentViewModel.GetValue when no item is loaded, and return fixed values in design mode.
' Setters write through ChangePropertyValue and raise notifications for the value and any
' dependent properties. They then mark the item, this view model and, when attached, its parent
' collection as modified, and report the old value to PropertyModified. Visibility, label and
' formatting properties ask a user-code hook first and use the built-in rules only when the hook
' declines.
Imports Tortenix.Core
Imports Tortenix.Core.Validation
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class DLAdjustmentViewModel

#Region "Fields"

  ''' <summary>
  ''' The getter checks design mode first, so a designer gets a fixed Guid without touching any
  ''' model. Without an ItemModel it falls back to the lookup view model's "SourceID" value. If
  ''' neither exists it returns Nothing.
  ''' </summary>
  <VSEditor("tblDLAdjustment", "SourceID")>
  Public Property SourceID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel Is Nothing Then
        If Me.LKDLAdjustmentViewModel IsNot Nothing Then
          Return LKDLAdjustmentViewModel.GetValue(Of Guid?)("SourceID")
        End If
        Return Nothing
      End If
      Return ItemModel.SourceID
    End Get
    Set(value As Guid?)
      ' Writes made while no ItemModel is loaded are dropped silently, even though the getter may
      ' still show a value from the lookup view model.
      If ItemModel Is Nothing Then Return
      Dim _old = ItemModel.SourceID
      ' Change notifications fire only when ChangePropertyValue reports that the value differs.
      ' SourceID_Visible is re-raised because in Border mode it depends on whether SourceID is
      ' Nothing.
      If ChangePropertyValue(Of Guid?)(ItemModel.SourceID, value, "SourceID") Then
        RaisePropertyChanged("SourceID")
        RaisePropertyChanged("SourceID_Visible")
      End If
      ' The item is flagged as modified on every assignment that reaches this point, including one
      ' that stores the same value.
      ItemModel.MarkAsModified()
      ' The parent collection is flagged only while this view model is attached to it.
      If Me.Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      ' The old value was captured before ChangePropertyValue ran, so PropertyModified receives
      ' the previous value and not the new one.
      PropertyModified("SourceID", _old, True)
    End Set
  End Property
  Public ReadOnly Property SourceID_Label() As String
    Get
      Dim strLabelText As String = ""
      ' The hook can supply the label through its ByRef argument. Otherwise the language table is
      ' looked up by key "SourceID", with "Source ID" as the fallback text.
      If UserGetLabelDsc("SourceID", strLabelText) = False Then
        strLabelText = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
      End If
      Return strLabelText
    End Get
  End Property

  ''' <summary>
  ''' Reports True whenever SourceID has a value. Setting False clears SourceID through its setter,
  ''' which does its own notifying and dirty-marking. Setting True leaves SourceID untouched and
  ''' only raises notifications, so a checkbox cannot create an ID by itself.
  ''' </summary>
  Public Property SourceID_IsChecked As Boolean
    Get
      Return SourceID IsNot Nothing
    End Get
    Set(value As Boolean)
      ' The checked state is captured before any clearing, so PropertyModified receives the state
      ' as it was before the assignment.
      Dim _old = SourceID IsNot Nothing
      If value = False Then
        SourceID = Nothing
      End If
      RaisePropertyChanged("SourceID_IsChecked")
      RaisePropertyChanged("SourceID_Visible")
      PropertyModified("SourceID_IsChecked", _old, True)
    End Set
  End Property

  ''' <summary>
  ''' A user-code result overrides everything else. In DefaultMode the Border view hides an empty
  ''' SourceID, and every other view mode shows it. Any hook result outside the three known values
  ''' hides the field.
  ''' </summary>
  Public ReadOnly Property SourceID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceID")
        Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleByUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultMode
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Border
              If SourceID Is Nothing Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property


  Public ReadOnly Property SourceID_ToolTip As String
    Get
      ' Whatever the hook returns is passed through unchanged, so an empty hook result gives an
      ' empty tooltip.
      Dim _str As String = UserDefinedToolTip("SourceID")
      If _str = "" Then
        _str = ""
      End If
      Return _str
    End Get
  End Property
#End Region
  ''' <summary>
  ''' The hook gets the first chance to format the value. Otherwise each numeric code maps to a
  ''' fixed English name, so 12 gives "Event Charge" and 19 gives "Delivery Charge". The cases are
  ''' listed out of numeric order, but Select Case matches by value, so order does not matter. A
  ''' code with no case, such as 8, falls to Case Else and gives an empty string.
  ''' </summary>
  Public ReadOnly Property SourceType_Formatted() As String
    Get
      Dim strRetVal As String = ""
      If UserGetFormattedValue("SourceType", strRetVal) = False Then
        Select Case SourceType
          Case 0
            strRetVal = "Manual"
          Case 1
            strRetVal = "Tuition Charge"
          Case 11
            strRetVal = "Audition"
          Case 12
            strRetVal = "Event Charge"
          Case 13
            strRetVal = "Study Charge"
          Case 15
            strRetVal = "Exam Session Charge"
          Case 16
            strRetVal = "Group Membership Extra"
          Case 17
            strRetVal = "Event Extra"
          Case 18
            strRetVal = "Exam Session Accompanist"
          Case 19
            strRetVal = "Delivery Charge"
          Case 2
            strRetVal = "Group Membership"
          Case 3
            strRetVal = "Hire Charge"
          Case 4
            strRetVal = "School Contract"
          Case 5
            strRetVal = "Tuition Subsidy"
          Case 6
            strRetVal = "Hire Subsidy"
          Case 7
            strRetVal = "SLA"
          Case Else
            strRetVal = ""
        End Select
      End If
      Return strRetVal
    End Get
  End Property

  ''' <summary>
  ''' Reads come from the same sources as SourceID. In design mode the value 0 is returned, and
  ''' SourceType_Formatted shows that as "Manual".
  ''' </summary>
  <VSEditor("tblDLAdjustment", "SourceType")>
  Public Property SourceType As Byte?
    Get
      If Bootstrapper.IsDesignMode Then Return CByte(0)
      If ItemModel Is Nothing Then
        If Me.LKDLAdjustmentViewModel IsNot Nothing Then
          Return LKDLAdjustmentViewModel.GetValue(Of Byte?)("SourceType")
        End If
        Return Nothing
      End If
      Return ItemModel.SourceType
    End Get
    Set(value As Byte?)
      ' A Nothing value is ignored, so SourceType cannot be cleared through this setter, unlike
      ' SourceID.
      If value Is Nothing Then Return
      If ItemModel Is Nothing Then Return
      Dim _old As Byte? = ItemModel.SourceType
      ' The unwrapped byte is passed to ChangePropertyValue. SourceType_Formatted is re-raised
      ' with SourceType because its text is derived from the code.
      If ChangePropertyValue(Of Byte)(ItemModel.SourceType, value.Value, "SourceType") Then
        RaisePropertyChanged("SourceType")
        RaisePropertyChanged("SourceType_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then Me.ParentCollection.Modified = True
      Me.Modified = True
      ' The old value is captured as Byte? before the change, matching the nullable type of the
      ' property.
      PropertyModified("SourceType", _old, True)
    End Set
  End Property
  Public ReadOnly Property SourceType_Label() As String
    Get
      Dim strLabelText As String = ""
      If UserGetLabelDsc("SourceType", strLabelText) = False Then
        strLabelText = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
      End If
      Return strLabelText
    End Get
  End Property
  ''' <summary>
  ''' Unlike SourceID, the default mode shows this field in every view mode, even when the value is
  ''' Nothing.
  ''' </summary>
  Public ReadOnly Property SourceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceType")
        Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleByUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultMode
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
  ''' Each option of the source type has its own visibility key of the form
  ''' "SourceType_&lt;name&gt;". By default every option is visible, so only user code can hide one.
  ''' The same pattern repeats for each option below, each with its own key.
  ''' </summary>
  Public ReadOnly Property SourceType_Manual_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceType_Manual")
        Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleByUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property SourceType_TuitionCharge_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceType_TuitionCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleByUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property SourceType_Audition_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceType_Audition")
        Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleByUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property SourceType_EventCharge_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceType_EventCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleByUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property SourceType_StudyCharge_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceType_StudyCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleByUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property SourceType_ExamSessionCharge_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceType_ExamSessionCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleByUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property SourceType_GroupMembershipExtra_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceType_GroupMembershipExtra")
        Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleByUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property SourceType_EventExtra_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceType_EventExtra")
        Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleByUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property SourceType_ExamSessionAccompanist_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceType_ExamSessionAccompanist")
        Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleByUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property SourceType_DeliveryCharge_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceType_DeliveryCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleByUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' As with the other options, this one is hidden only when the hook returns InvisibleByUserCode
  ''' or a value outside the known three.
  ''' </summary>
  Public ReadOnly Property SourceType_GroupMembership_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SourceType_GroupMembership")
        Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleByUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property




  ''' <summary>
  ''' This overrides the base formatting. After the hook declines, a Nothing Status returns an empty
  ''' string at once. "A", "P" and "R" map to Authorised, Pending and Rejected, so "P" gives
  ''' "Pending". Any other code gives an empty string.
  ''' </summary>
  Public Overrides ReadOnly Property Status_Formatted() As String
    Get
      Dim strRetVal As String = ""
      If UserGetFormattedValue("Status", strRetVal) = False Then
        If Status Is Nothing Then Return ""
        Select Case Status
          Case "A"
            strRetVal = "Authorised"
          Case "P"
            strRetVal = "Pending"
          Case "R"
            strRetVal = "Rejected"
          Case Else
            strRetVal = ""
        End Select
      End If
      Return strRetVal
    End Get
  End Property

  ''' <summary>
  ''' The rules mirror SourceID_Visible. In VB, comparing a Nothing string with "" using = is True,
  ''' so in Border mode the field is hidden both when Status is Nothing and when it is empty.
  ''' </summary>
  Public Overrides ReadOnly Property Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleByUserCode
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleByUserCode
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.DefaultMode
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Border
              If Status = "" Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
        Case Else
          Return False
      End Select
    End Get
  End Property

End Class
