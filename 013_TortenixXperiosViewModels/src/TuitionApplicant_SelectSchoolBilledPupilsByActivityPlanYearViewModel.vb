' Wraps one TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearModel row as a list item
' and exposes each column as a bindable property with label, visibility and tooltip companions,
' plus formatted text and a checkbox flag for the two dates. Getters read through ItemModel, or
' return fixed placeholders when Bootstrapper.IsDesignMode is set. Setters share one sequence:
' write through ChangePropertyValue, notify only on a real change, then mark the model, the parent
' collection (when attached) and this item as modified, and report the old value to
' PropertyModified. Companions ask a user hook first and fall back to a default.
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Reaches the row model and the owning collection only through the base's ItemModelBase and
''' ParentListCollection, which the two typed properties below cast.
''' </summary>
Public Class TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearViewModel
  Inherits ListItemBaseViewModel
  ''' <summary>
  ''' Provides a typed reference to the parent view models collection
  ''' </summary>
	Public Overloads ReadOnly Property ParentCollection() As TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearViewModelCollection
		Get
			' CType on a Nothing reference gives Nothing. That is the case in design mode, because
			' the constructor then skips setting ParentListCollection; a collection of any other
			' type would make this cast throw InvalidCastException.
			Return CType(MyBase.ParentListCollection, TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearViewModelCollection)
		End Get
	End Property
		''' <summary>
		''' Provides a typed refererence to the BaseModel data
		''' </summary>
	Public Overloads Property ItemModel() As TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearModel
		Get
			' Returns Nothing until a model has been assigned, and every column getter and setter
			' below tests for that before touching the model.
			Return CType(Me.ItemModelBase, TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearModel)
		End Get
		Set(Value As TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearModel)
			' Assigning a new model here raises no change notifications, so bound columns and
			' companions are not told to re-read.
			MyBase.ItemModelBase = Value
		End Set
	End Property
	
  ''' <summary>
  ''' Provides access to the ActivityPlanType property data
  ''' </summary>
	<Core.VSEditor("tblTuitionApplicant", "ActivityPlanType", MaxLength:=1)>
	Public Property ActivityPlanType() As String
    Get
      ' In design mode a fixed marker string is returned so designers show content without a
      ' model. Outside design mode with no model, the getter ends without Return, which yields
      ' Nothing for a String property.
      If Bootstrapper.IsDesignMode Then
        Return "(ActivityPlanType Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ActivityPlanType
      End If
    End Get
		Set(Value As String)
			' Nothing is discarded before anything else, so a binding cannot clear the column to
			' Nothing; an empty string still passes and is written.
			If Value Is Nothing Then
				Exit Property
			End If
			' With no model the assignment is dropped silently and no modified flag changes.
			If Me.ItemModel IsNot Nothing Then
      ' Captured before ChangePropertyValue runs so that PropertyModified receives the value as it
      ' was, not the new one.
      Dim OldValue As String = ItemModel.ActivityPlanType
        ' Only the notification depends on ChangePropertyValue's result; the modified marking that
        ' follows runs even when the same value is assigned again.
        If ChangePropertyValue(ItemModel.ActivityPlanType, Value, "ActivityPlanType") Then
          RaisePropertyChanged("ActivityPlanType")
        End If
        ItemModel.MarkAsModified()
        ' Only an attached item pushes its dirty state up to the collection; an item constructed
        ' with Attach False leaves ParentCollection.Modified untouched.
        If Attached = True Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        ' Runs last, after the model, collection and item flags are all set, and passes the column
        ' name with the prior value.
        PropertyModified("ActivityPlanType", OldValue)
      End If
    End Set
	End Property

  Public ReadOnly Property ActivityPlanType_Label As String
    Get

      ' Starts empty and is filled by UserGetLabelDsc when that hook handles the column; when the
      ' hook returns False, the language lookup replaces it, with the English text as the default
      ' for the "ActivityPlanType" key.
      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("ActivityPlanType", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
      End If


      Return LabelDsc

    End Get
  End Property


  Public ReadOnly Property ActivityPlanType_Visible As Boolean
    Get
      ' The user hook decides first: NoVisible and Visible are final, UseDefault applies the rule
      ' below, and any other result hides the field. Under UseDefault an empty ActivityPlanType is
      ' hidden only in View mode, so in other modes it stays visible for entry.
      Select Case UserCodeCheckVisibility("ActivityPlanType")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' VB string equality treats Nothing as equal to "", so a missing model,
						' for which the getter returns Nothing, also hides the field in View mode.
						If ActivityPlanType = "" Then Return False
					End If
					Return True

        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property ActivityPlanType_ToolTip As String
    Get

      ' The hook's text wins when it is not empty; otherwise the fixed, unlocalised "Enter" text
      ' with the raw column name is used. Because Nothing = "" is True in VB, a hook that returns
      ' Nothing also falls back.
      Dim TTText As String = UserDefinedToolTip("ActivityPlanType")

      If TTText = "" Then
        TTText = "Enter ActivityPlanType"
      End If

      Return TTText

    End Get
  End Property

  ''' <summary>
  ''' Provides access to the FinishDate property data
  ''' </summary>
  Public ReadOnly Property FinishDate_Formatted() As String
    Get

      ' The month abbreviation comes from CurrentUICulture rather than CurrentCulture, so the text
      ' follows the UI language.
      Dim CurrentCultureInfo As Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentUICulture
      Dim Result As String = ""

      ' A user formatter takes precedence; when it declines and no date is set, the result stays
      ' an empty string rather than a placeholder.
      If Not UserGetFormattedValue("FinishDate", Result) Then

        If FinishDate.HasValue Then
          ' dd-MMM-yy produces a two-digit day, the culture's month abbreviation and a two-digit
          ' year, joined by hyphens; the nullable boxes as its underlying Date because HasValue
          ' was checked first.
          Result = String.Format(CurrentCultureInfo, "{0:dd-MMM-yy}", FinishDate)
        End If

      End If

      Return Result

    End Get
  End Property
	
  ''' <summary>
  ''' Provides access to the FinishDate property data
  ''' </summary>
	<Core.VSEditor("tblTuitionApplicant", "FinishDate")>
	Public Property FinishDate() As Date?
    Get
      ' Design mode yields a fixed parsed date so date editors and FinishDate_Formatted have
      ' something to render.
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        ' An empty model date and a missing model both fall through without Return and give
        ' Nothing, so callers see HasValue False in either case.
        If ItemModel.FinishDate.HasValue Then
          Return ItemModel.FinishDate
        End If
      End If
    End Get
		Set(Value As Date?)
			' Unlike the string columns, there is no Nothing guard here: assigning Nothing clears
			' the date, and FinishDate_IsChecked relies on that.
			If ItemModel IsNot Nothing Then
        Dim OldValue As Date? = ItemModel.FinishDate
        ' The formatted text and the visibility both derive from this date, so they are refreshed
        ' together with it, and only when the value really changed.
        If ChangePropertyValue(ItemModel.FinishDate, Value, "FinishDate") Then
          RaisePropertyChanged("FinishDate")
          RaisePropertyChanged("FinishDate_Formatted")
          RaisePropertyChanged("FinishDate_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified("FinishDate", OldValue)
      End If
    End Set
	End Property
	

  Public ReadOnly Property FinishDate_Label As String
    Get

      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("FinishDate", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
      End If


      Return LabelDsc

    End Get
  End Property
 
  ''' <summary>
  ''' Backs a checkbox beside the date: the getter mirrors HasValue, and the setter clears the date
  ''' or stamps today's date with the time part removed.
  ''' </summary>
  Public Property FinishDate_IsChecked() As Boolean
    Get
      Return FinishDate.HasValue
    End Get
    Set(Value As Boolean)
      ' Read before the date changes so that PropertyModified gets the previous checked state.
      Dim OldValue As Boolean = FinishDate.HasValue
      If Value = False Then
        FinishDate = Nothing
      Else
        ' Checking overwrites any existing date with today; setting True while a date is already
        ' present replaces that date instead of keeping it.
        FinishDate = System.DateTime.Now.Date
      End If
      ' By this point the FinishDate setter has already run its own notifications and, when a
      ' model is present, PropertyModified("FinishDate"). Each toggle therefore reports two
      ' modifications: the date first, then this flag.
      RaisePropertyChanged("FinishDate_IsChecked")
      RaisePropertyChanged("FinishDate_Visible")
      PropertyModified("FinishDate_IsChecked", OldValue)
    End Set
  End Property

  Public ReadOnly Property FinishDate_Visible As Boolean
    Get
      ' Follows the same decision order as the string columns, except that under UseDefault
      ' emptiness means HasValue is False rather than an empty string.
      Select Case UserCodeCheckVisibility("FinishDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Not FinishDate.HasValue Then Return False
					End If
					Return True

        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property FinishDate_ToolTip As String
    Get

      Dim TTText As String = UserDefinedToolTip("FinishDate")

      If TTText = "" Then
        TTText = "Enter FinishDate"
      End If

      Return TTText

    End Get
  End Property

  ''' <summary>
  ''' Provides access to the LeaveReasonDsc property data
  ''' </summary>
  <Core.VSEditor("tblLeaveReason", "LeaveReasonDsc", MaxLength:=30)>
  Public Property LeaveReasonDsc() As String
    Get
      ' The VSEditor attribute names tblLeaveReason with MaxLength 30 rather than
      ' tblTuitionApplicant, yet this getter reads the value from the row model exactly as the
      ' other columns do.
      If Bootstrapper.IsDesignMode Then
        Return "(LeaveReasonDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.LeaveReasonDsc
      End If
    End Get
    Set(Value As String)
      If Value Is Nothing Then
        Exit Property
      End If
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As String = ItemModel.LeaveReasonDsc
        ' Unlike ActivityPlanType, a change here also refreshes LeaveReasonDsc_Visible, so a field
        ' hidden in View mode while empty reappears once text is set.
        If ChangePropertyValue(ItemModel.LeaveReasonDsc, Value, "LeaveReasonDsc") Then
          RaisePropertyChanged("LeaveReasonDsc")
          RaisePropertyChanged("LeaveReasonDsc_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified("LeaveReasonDsc", OldValue)
      End If
    End Set
  End Property


  Public ReadOnly Property LeaveReasonDsc_Label As String
    Get

      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("LeaveReasonDsc", LabelDsc) Then
        ' The default label drops the "Dsc" suffix and reads "Leave Reason", while the lookup key
        ' keeps it.
        LabelDsc = XperiosLanguage.GetLanguageString("LeaveReasonDsc", "Leave Reason")
      End If


      Return LabelDsc

    End Get
  End Property


  Public ReadOnly Property LeaveReasonDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LeaveReasonDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' With ViewMode View and LeaveReasonDsc "", this returns False; any
						' non-empty text, or any other view mode, returns True.
						If LeaveReasonDsc = "" Then Return False
					End If
					Return True

        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property LeaveReasonDsc_ToolTip As String
    Get

      Dim TTText As String = UserDefinedToolTip("LeaveReasonDsc")

      If TTText = "" Then
        TTText = "Enter LeaveReasonDsc"
      End If

      Return TTText

    End Get
  End Property

  ''' <summary>
  ''' Provides access to the PupilFirstName property data
  ''' </summary>
  <Core.VSEditor("", "PupilFirstName", MaxLength:=30)>
  Public Property PupilFirstName() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(PupilFirstName Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilFirstName
      End If
    End Get
    Set(Value As String)
      If Value Is Nothing Then
        Exit Property
      End If
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As String = ItemModel.PupilFirstName
        ' Only PupilFirstName itself is notified; PupilFirstName_Visible is not raised here, so
        ' its bound value is re-read only when something else prompts it.
        If ChangePropertyValue(ItemModel.PupilFirstName, Value, "PupilFirstName") Then
          RaisePropertyChanged("PupilFirstName")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified("PupilFirstName", OldValue)
      End If
    End Set
  End Property


  Public ReadOnly Property PupilFirstName_Label As String
    Get

      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("PupilFirstName", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
      End If


      Return LabelDsc

    End Get
  End Property


  Public ReadOnly Property PupilFirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilFirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Under UseDefault in View mode, a pupil with no first name loaded
						' (Nothing or "") gets a hidden field.
						If PupilFirstName = "" Then Return False
					End If
					Return True

        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property PupilFirstName_ToolTip As String
    Get

      Dim TTText As String = UserDefinedToolTip("PupilFirstName")

      If TTText = "" Then
        TTText = "Enter PupilFirstName"
      End If

      Return TTText

    End Get
  End Property

  ''' <summary>
  ''' Provides access to the PupilLastName property data
  ''' </summary>
  <Core.VSEditor("", "PupilLastName", MaxLength:=30)>
  Public Property PupilLastName() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(PupilLastName Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilLastName
      End If
    End Get
    Set(Value As String)
      If Value Is Nothing Then
        Exit Property
      End If
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As String = ItemModel.PupilLastName
        ' Like the first name, a change raises only the column's own notification, even though
        ' PupilLastName_Visible reads this value.
        If ChangePropertyValue(ItemModel.PupilLastName, Value, "PupilLastName") Then
          RaisePropertyChanged("PupilLastName")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified("PupilLastName", OldValue)
      End If
    End Set
  End Property


  Public ReadOnly Property PupilLastName_Label As String
    Get

      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("PupilLastName", LabelDsc) Then
        ' The language key is the column name and the English fallback is "Pupil Last Name".
        LabelDsc = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
      End If


      Return LabelDsc

    End Get
  End Property


  Public ReadOnly Property PupilLastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilLastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If PupilLastName = "" Then Return False
					End If
					Return True

        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property PupilLastName_ToolTip As String
    Get

      Dim TTText As String = UserDefinedToolTip("PupilLastName")

      If TTText = "" Then
        TTText = "Enter PupilLastName"
      End If

      Return TTText

    End Get
  End Property

  ''' <summary>
  ''' Provides access to the PupilSchoolClass property data
  ''' </summary>
	<Core.VSEditor("tblTuitionApplicant", "PupilSchoolClass", MaxLength:=20)>
	Public Property PupilSchoolClass() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(PupilSchoolClass Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilSchoolClass
      End If
    End Get
		Set(Value As String)
			' The editor attribute declares MaxLength 20, but this setter neither trims nor checks
			' length, so longer text reaches the model unchanged.
			If Value Is Nothing Then
				Exit Property
			End If
			If Me.ItemModel IsNot Nothing Then
      Dim OldValue As String = ItemModel.PupilSchoolClass
        If ChangePropertyValue(ItemModel.PupilSchoolClass, Value, "PupilSchoolClass") Then
          RaisePropertyChanged("PupilSchoolClass")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified("PupilSchoolClass", OldValue)
      End If
    End Set
	End Property

  Public ReadOnly Property PupilSchoolClass_Label As String
    Get

      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("PupilSchoolClass", LabelDsc) Then
        ' Falls back to "Pupil School Class" only when UserGetLabelDsc returns False.
        LabelDsc = XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
      End If


      Return LabelDsc

    End Get
  End Property


  Public ReadOnly Property PupilSchoolClass_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilSchoolClass")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If PupilSchoolClass = "" Then Return False
					End If
					Return True

        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property PupilSchoolClass_ToolTip As String
    Get

      Dim TTText As String = UserDefinedToolTip("PupilSchoolClass")

      If TTText = "" Then
        TTText = "Enter PupilSchoolClass"
      End If

      Return TTText

    End Get
  End Property

  ''' <summary>
  ''' Provides access to the PupilSchoolYear property data
  ''' </summary>
	<Core.VSEditor("tblTuitionApplicant", "PupilSchoolYear", MaxLength:=10)>
	Public Property PupilSchoolYear() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(PupilSchoolYear Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilSchoolYear
      End If
    End Get
		Set(Value As String)
			' The attribute declares MaxLength 10; as with the class column, the setter passes any
			' non-Nothing text straight to ChangePropertyValue.
			If Value Is Nothing Then
				Exit Property
			End If
			If Me.ItemModel IsNot Nothing Then
      Dim OldValue As String = ItemModel.PupilSchoolYear
        If ChangePropertyValue(ItemModel.PupilSchoolYear, Value, "PupilSchoolYear") Then
          RaisePropertyChanged("PupilSchoolYear")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified("PupilSchoolYear", OldValue)
      End If
    End Set
	End Property

  Public ReadOnly Property PupilSchoolYear_Label As String
    Get

      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("PupilSchoolYear", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
      End If


      Return LabelDsc

    End Get
  End Property


  Public ReadOnly Property PupilSchoolYear_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilSchoolYear")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' The school year is compared as text, so a value of "0" counts as present
						' and stays visible in View mode.
						If PupilSchoolYear = "" Then Return False
					End If
					Return True

        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property PupilSchoolYear_ToolTip As String
    Get

      Dim TTText As String = UserDefinedToolTip("PupilSchoolYear")

      If TTText = "" Then
        TTText = "Enter PupilSchoolYear"
      End If

      Return TTText

    End Get
  End Property

  ''' <summary>
  ''' Provides access to the StartDate property data
  ''' </summary>
  Public ReadOnly Property StartDate_Formatted() As String
    Get

      Dim CurrentCultureInfo As Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentUICulture
      Dim Result As String = ""

      ' Same order as FinishDate_Formatted: the user formatter first, then the built-in pattern
      ' only when a start date exists.
      If Not UserGetFormattedValue("StartDate", Result) Then

        If StartDate.HasValue Then
          Result = String.Format(CurrentCultureInfo, "{0:dd-MMM-yy}", StartDate)
        End If

      End If

      Return Result

    End Get
  End Property
	
  ''' <summary>
  ''' Provides access to the StartDate property data
  ''' </summary>
	<Core.VSEditor("tblTuitionApplicant", "StartDate")>
	Public Property StartDate() As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.StartDate.HasValue Then
          Return ItemModel.StartDate
        End If
      End If
    End Get
		Set(Value As Date?)
			' Assigning Nothing clears the start date; StartDate_IsChecked uses this to uncheck.
			If ItemModel IsNot Nothing Then
        Dim OldValue As Date? = ItemModel.StartDate
        ' StartDate_Formatted and StartDate_Visible depend on this value and are raised with it,
        ' only when ChangePropertyValue reports a change.
        If ChangePropertyValue(ItemModel.StartDate, Value, "StartDate") Then
          RaisePropertyChanged("StartDate")
          RaisePropertyChanged("StartDate_Formatted")
          RaisePropertyChanged("StartDate_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified("StartDate", OldValue)
      End If
    End Set
	End Property
	

  Public ReadOnly Property StartDate_Label As String
    Get

      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("StartDate", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
      End If


      Return LabelDsc

    End Get
  End Property
 
  ''' <summary>
  ''' Unchecking while no start date exists still runs the StartDate setter, which marks the model,
  ''' collection and item as modified even though the value did not change.
  ''' </summary>
  Public Property StartDate_IsChecked() As Boolean
    Get
      Return StartDate.HasValue
    End Get
    Set(Value As Boolean)
      Dim OldValue As Boolean = StartDate.HasValue
      If Value = False Then
        StartDate = Nothing
      Else
        ' Checking stamps today's date without its time part, replacing any start date already
        ' set.
        StartDate = System.DateTime.Now.Date
      End If
      RaisePropertyChanged("StartDate_IsChecked")
      RaisePropertyChanged("StartDate_Visible")
      PropertyModified("StartDate_IsChecked", OldValue)
    End Set
  End Property

  Public ReadOnly Property StartDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' A missing start date hides the field only in View mode; in other modes
						' an empty date editor stays visible.
						If Not StartDate.HasValue Then Return False
					End If
					Return True

        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property StartDate_ToolTip As String
    Get

      Dim TTText As String = UserDefinedToolTip("StartDate")

      If TTText = "" Then
        TTText = "Enter StartDate"
      End If

      Return TTText

    End Get
  End Property

  ''' <summary>
  ''' Provides access to the Status property data
  ''' </summary>
	<Core.VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)>
	Public Property Status() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Status Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Status
      End If
    End Get
		Set(Value As String)
			If Value Is Nothing Then
				Exit Property
			End If
			If Me.ItemModel IsNot Nothing Then
      Dim OldValue As String = ItemModel.Status
        ' The editor attribute declares MaxLength 1 for Status; the setter does not enforce it.
        If ChangePropertyValue(ItemModel.Status, Value, "Status") Then
          RaisePropertyChanged("Status")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified("Status", OldValue)
      End If
    End Set
	End Property

  Public ReadOnly Property Status_Label As String
    Get

      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("Status", LabelDsc) Then
        ' The key and the English fallback are both "Status", so the label reads the same whether
        ' or not a translation exists.
        LabelDsc = XperiosLanguage.GetLanguageString("Status", "Status")
      End If


      Return LabelDsc

    End Get
  End Property


  Public ReadOnly Property Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Under UseDefault, an empty Status is hidden only in View mode, following
						' the same rule as the other text columns.
						If Status = "" Then Return False
					End If
					Return True

        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property Status_ToolTip As String
    Get

      Dim TTText As String = UserDefinedToolTip("Status")

      If TTText = "" Then
        TTText = "Enter Status"
      End If

      Return TTText

    End Get
  End Property

  ''' <summary>
  ''' Provides access to the SubjectDsc property data
  ''' </summary>
  <Core.VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
  Public Property SubjectDsc() As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(SubjectDsc Value)"
      ElseIf ItemModel IsNot Nothing Then
        ' The editor attribute names tblSubject; the value itself is read from the row model like
        ' every other column here.
        Return ItemModel.SubjectDsc
      End If
    End Get
    Set(Value As String)
      If Value Is Nothing Then
        Exit Property
      End If
      If Me.ItemModel IsNot Nothing Then
        Dim OldValue As String = ItemModel.SubjectDsc
        If ChangePropertyValue(ItemModel.SubjectDsc, Value, "SubjectDsc") Then
          ' Like LeaveReasonDsc, a change also refreshes SubjectDsc_Visible, so the View-mode
          ' visibility follows the new text at once.
          RaisePropertyChanged("SubjectDsc")
          RaisePropertyChanged("SubjectDsc_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified("SubjectDsc", OldValue)
      End If
    End Set
  End Property


  Public ReadOnly Property SubjectDsc_Label As String
    Get

      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("SubjectDsc", LabelDsc) Then
        ' The default label drops the "Dsc" suffix and reads "Subject".
        LabelDsc = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
      End If


      Return LabelDsc

    End Get
  End Property


  Public ReadOnly Property SubjectDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubjectDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If SubjectDsc = "" Then Return False
					End If
					Return True

        Case Else
          Return False
      End Select

    End Get
  End Property

  Public ReadOnly Property SubjectDsc_ToolTip As String
    Get

      Dim TTText As String = UserDefinedToolTip("SubjectDsc")

      If TTText = "" Then
        TTText = "Enter SubjectDsc"
      End If

      Return TTText

    End Get
  End Property

  ''' <summary>
  ''' Provides access to the TuitionApplicant property data
  ''' </summary>
	<Core.VSEditor("tblTuitionApplicant", "TuitionApplicant")>
	Public Property TuitionApplicant() As System.Guid
    Get
      ' Design mode returns a fixed parsed identifier so bindings to this Guid column have a value
      ' without a model.
      If Bootstrapper.IsDesignMode Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.TuitionApplicant
      End If
    End Get
		Set(Value As System.Guid)
			' No Nothing guard is needed because System.Guid is a value type; only a missing model
			' stops the write.
			If ItemModel IsNot Nothing Then
        Dim OldValue As System.Guid = ItemModel.TuitionApplicant
        If ChangePropertyValue(ItemModel.TuitionApplicant, Value, "TuitionApplicant") Then
          RaisePropertyChanged("TuitionApplicant")
        End If
        ItemModel.MarkAsModified()
        If Attached = True Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified("TuitionApplicant", OldValue)
      End If
    End Set
	End Property
	

  Public ReadOnly Property TuitionApplicant_Label As String
    Get

      Dim LabelDsc As String = ""

      If Not UserGetLabelDsc("TuitionApplicant", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
      End If


      Return LabelDsc

    End Get
  End Property
 
  Public ReadOnly Property TuitionApplicant_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoVisible
          Return False

        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True

        ' Under UseDefault this column is always visible, whatever the view mode, unlike the other
        ' columns, which hide empty values in View mode.
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					Dim MyViewMode As TortenixCoreEnums.ViewModeEnum = ViewMode
          Return True

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TuitionApplicant_ToolTip As String
    Get

      Dim TTText As String = UserDefinedToolTip("TuitionApplicant")

      If TTText = "" Then
        ' As with the other columns, the fallback tooltip uses the raw column name and is not run
        ' through XperiosLanguage.
        TTText = "Enter TuitionApplicant"
      End If

      Return TTText

    End Get
  End Property

  ''' <summary>
  ''' Forwards to the collection's updateable parent; it returns Nothing when the item has no
  ''' collection, as after design-mode construction.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentUpdateableViewModel
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same forwarding for the container parent, with the same Nothing result when no collection is
  ''' linked.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentContainerViewModel
      End If
    End Get
  End Property

  Public Sub New(ByVal ParentCollection As TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearViewModelCollection, ByVal Attach As Boolean)
    MyBase.New()
    ' Outside design mode only: the item is linked to its collection, records whether it is
    ' attached, and joins VmList when attached. In design mode none of this happens, so
    ' ParentCollection stays Nothing.
    If Bootstrapper.IsDesignMode = False Then
      Me.ParentListCollection = ParentCollection
      Me.Attached = Attach
      If Attach Then
        ' The item is added before any model is assigned, so the collection briefly holds an entry
        ' whose getters return Nothing and whose setters do nothing.
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If
    ' ItemTypeDsc is assigned before InitialiseViewModel and DefineMenuToolBar run.
    Me.ItemTypeDsc = "TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYears"
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

	''' <summary>
	''' Builds a throwaway instance for designers: a new empty collection, Attach True, and a fresh
	''' empty row model assigned afterwards.
	''' </summary>
	Public Shared ReadOnly Property TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearViewModel_DesignMode As TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearViewModel
		Get
			' Create new collection viewmodel
			Dim vmTuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYear As New TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearViewModel(New TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearViewModelCollection, True)
			Dim mTuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYear As New TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearModel
			' The model is set through the base ItemModelBase, which is the same store the typed
			' ItemModel setter writes to.
			vmTuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYear.ItemModelBase = mTuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYear
			Return vmTuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYear
			
		End Get
		
	End Property
	
End Class
