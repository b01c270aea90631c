' Exposes a pupil record's fields to a view, each as a value property plus companions for label,
' visibility, tooltip and, for some fields, display text and a check box. Getters read from
' ItemModel when one is loaded and fall back to the LKPupilViewModel lookup only when it is not.
' Setters write into ItemModel through ChangePropertyValue, raise notifications for the value and
' any text derived from it, then report the old value to PropertyModified. Visibility asks
' UserCodeCheckVisibility first and, in View mode, hides empty fields. The constructor wires the
' parent view models and can create the ContactViewModel that DisplayName reads the pupil's name
' from.
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels


Partial Public Class PupilViewModel
  Inherits RecordCardBaseViewModel(Of PupilModel)
  Implements IContactTypeViewModel

  Private m_ShowContactInfomation As Boolean = True

  ''' <summary>
  ''' The attribute pairs the property with table tblPupil and a column of the same name, as every
  ''' editable field below does with its own column.
  ''' </summary>
  <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
  Public Property ContactShareInfoQuestionDate As Date?
    Get
      ' In design mode a fixed date is returned so a designer has a value to draw without any
      ' model loaded.
      If isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        ' A loaded item model always wins, even when its date is Nothing; the lookup view model is
        ' consulted only when there is no item model at all, so a loaded record with no date reads
        ' as Nothing.
        If ItemModel IsNot Nothing Then
          If ItemModel.ContactShareInfoQuestionDate IsNot Nothing Then
            Return ItemModel.ContactShareInfoQuestionDate
          End If
        ElseIf LKPupilViewModel IsNot Nothing Then
          Return LKPupilViewModel.GetValue(Of Date?)("ContactShareInfoQuestionDate")
        End If
      End If
      Return Nothing
    End Get
    Set(value As Date?)
      ' The old value is taken before ChangePropertyValue runs, so PropertyModified can be told
      ' what the field held before this set.
      Dim _originalValue As Date? = ItemModel.ContactShareInfoQuestionDate
      ' Notifications are raised only when ChangePropertyValue reports a change; the _Formatted
      ' name is raised too because its text is derived from this date.
      If ChangePropertyValue(ItemModel.ContactShareInfoQuestionDate, value, "ContactShareInfoQuestionDate") Then
        RaisePropertyChanged("ContactShareInfoQuestionDate")
        RaisePropertyChanged("ContactShareInfoQuestionDate_Formatted")
      End If
      ' PropertyModified is called whether or not the value changed, always with the value
      ' captured before the call.
      PropertyModified("ContactShareInfoQuestionDate", _originalValue)
    End Set
  End Property
  ''' <summary>
  ''' A label description supplied through UserGetLabelDsc wins; otherwise the text is looked up by
  ''' field name, with the spaced name as the default text.
  ''' </summary>
  Public ReadOnly Property ContactShareInfoQuestionDate_Label As String
    Get
      Dim _result As String = ""
      If Not UserGetLabelDsc("ContactShareInfoQuestionDate", _result) Then
        _result = EnsembleViewModel.GetTextString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
      End If
      Return _result
    End Get
  End Property
  ''' <summary>
  ''' Reads True exactly when the date has a value. Setting True stamps today's date with the time
  ''' cut off, so checking it at 15:30 stores that day at midnight; setting False clears the date.
  ''' </summary>
  Public Property ContactShareInfoQuestionDate_IsChecked As Boolean
    Get
      Return (ContactShareInfoQuestionDate IsNot Nothing)
    End Get
    Set(value As Boolean)
      ' Taken from the getter before the date is changed, so PropertyModified gets the checked
      ' state as it was.
      Dim _originalValue As Boolean = (ContactShareInfoQuestionDate IsNot Nothing)
      If value = False Then
        ContactShareInfoQuestionDate = Nothing
      Else
        ContactShareInfoQuestionDate = Date.Now.Date
      End If
      RaisePropertyChanged("ContactShareInfoQuestionDate_IsChecked")
      ' Visibility is raised with it because in View mode the field hides when the date is
      ' Nothing.
      RaisePropertyChanged("ContactShareInfoQuestionDate_Visible")
      PropertyModified("ContactShareInfoQuestionDate_IsChecked", _originalValue)
    End Set
  End Property
  ''' <summary>
  ''' A Hide or Show result from UserCodeCheckVisibility overrides everything; for Default the view
  ''' mode decides, hiding an empty date only in View mode and showing the field in every other
  ''' mode.
  ''' </summary>
  Public ReadOnly Property ContactShareInfoQuestionDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactShareInfoQuestionDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              If (ContactShareInfoQuestionDate Is Nothing) Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
      End Select
      ' Reached only when UserCodeCheckVisibility returns a value other than Hide, Show or
      ' Default.
      Return False
    End Get
  End Property
  Public ReadOnly Property ContactShareInfoQuestionDate_ToolTip As String
    Get
      ' A tooltip from UserDefinedToolTip is used unless it is empty, in which case a fixed prompt
      ' naming the field is returned.
      Dim _result As String = UserDefinedToolTip("ContactShareInfoQuestionDate")
      If _result = "" Then _result = "Enter ContactShareInfoQuestionDate"
      Return _result
    End Get
  End Property

  <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
  Public Property Contact1ShareInfoAllowed As Boolean
    Get
      If isDesignMode Then
        Return False
      Else
        ' Return Nothing in a Boolean property yields False, so with neither an item model nor a
        ' lookup view model the flag reads False.
        If ItemModel IsNot Nothing Then
          Return ItemModel.Contact1ShareInfoAllowed
        ElseIf LKPupilViewModel IsNot Nothing Then
          Return LKPupilViewModel.GetValue(Of Boolean)("Contact1ShareInfoAllowed")
        End If
      End If
      Return Nothing
    End Get
    Set(value As Boolean)
      ' The setter has no lookup fallback: it reads and writes ItemModel directly, so it expects
      ' an item model to be loaded.
      Dim _originalValue As Boolean = ItemModel.Contact1ShareInfoAllowed
      If ChangePropertyValue(ItemModel.Contact1ShareInfoAllowed, value, "Contact1ShareInfoAllowed") Then
        RaisePropertyChanged("Contact1ShareInfoAllowed")
      End If
      PropertyModified("Contact1ShareInfoAllowed", _originalValue)
    End Set
  End Property
  Public ReadOnly Property Contact1ShareInfoAllowed_Label As String
    Get
      Dim _result As String = ""
      If Not UserGetLabelDsc("Contact1ShareInfoAllowed", _result) Then
        _result = EnsembleViewModel.GetTextString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
      End If
      Return _result
    End Get
  End Property
  ''' <summary>
  ''' Both view-mode branches return True, so under Default the flag is shown even in View mode;
  ''' False is still a value worth showing.
  ''' </summary>
  Public ReadOnly Property Contact1ShareInfoAllowed_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact1ShareInfoAllowed")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Contact1ShareInfoAllowed_ToolTip As String
    Get
      Dim _result As String = UserDefinedToolTip("Contact1ShareInfoAllowed")
      If _result = "" Then _result = "Enter Contact1ShareInfoAllowed"
      Return _result
    End Get
  End Property

  ''' <summary>
  ''' Works the same way as Contact1ShareInfoAllowed, on the second contact's flag.
  ''' </summary>
  <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
  Public Property Contact2ShareInfoAllowed As Boolean
    Get
      If isDesignMode Then
        Return False
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.Contact2ShareInfoAllowed
        ElseIf LKPupilViewModel IsNot Nothing Then
          Return LKPupilViewModel.GetValue(Of Boolean)("Contact2ShareInfoAllowed")
        End If
      End If
      Return Nothing
    End Get
    Set(value As Boolean)
      ' Same pattern as the first contact's flag: the old value is kept for PropertyModified,
      ' which runs even when nothing changed.
      Dim _originalValue As Boolean = ItemModel.Contact2ShareInfoAllowed
      If ChangePropertyValue(ItemModel.Contact2ShareInfoAllowed, value, "Contact2ShareInfoAllowed") Then
        RaisePropertyChanged("Contact2ShareInfoAllowed")
      End If
      PropertyModified("Contact2ShareInfoAllowed", _originalValue)
    End Set
  End Property
  Public ReadOnly Property Contact2ShareInfoAllowed_Label As String
    Get
      Dim _result As String = ""
      If Not UserGetLabelDsc("Contact2ShareInfoAllowed", _result) Then
        _result = EnsembleViewModel.GetTextString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
      End If
      Return _result
    End Get
  End Property
  ''' <summary>
  ''' As with the first contact's flag, Default shows the field in every view mode.
  ''' </summary>
  Public ReadOnly Property Contact2ShareInfoAllowed_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Contact2ShareInfoAllowed")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Contact2ShareInfoAllowed_ToolTip As String
    Get
      Dim _result As String = UserDefinedToolTip("Contact2ShareInfoAllowed")
      If _result = "" Then _result = "Enter Contact2ShareInfoAllowed"
      Return _result
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 3 limits the code held in the column to three characters.
  ''' </summary>
  <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
  Public Property NationalityCode As String
    Get
      If isDesignMode Then
        Return "(NationalityCode Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.NationalityCode
        ElseIf LKPupilViewModel IsNot Nothing Then
          Return LKPupilViewModel.GetValue(Of String)("NationalityCode")
        End If
      End If
      Return Nothing
    End Get
    Set(value As String)
      ' A Nothing value is ignored entirely: the model is left as it was and PropertyModified is
      ' not called; an empty string is accepted and written.
      If value IsNot Nothing Then
        Dim _originalValue As String = ItemModel.NationalityCode
        If ChangePropertyValue(ItemModel.NationalityCode, value, "NationalityCode") Then
          RaisePropertyChanged("NationalityCode")
        End If
        PropertyModified("NationalityCode", _originalValue)
      End If
    End Set
  End Property
  Public ReadOnly Property NationalityCode_Label As String
    Get
      Dim _result As String = ""
      If Not UserGetLabelDsc("NationalityCode", _result) Then
        _result = EnsembleViewModel.GetTextString("NationalityCode", "Nationality Code")
      End If
      Return _result
    End Get
  End Property
  Public ReadOnly Property NationalityCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("NationalityCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' In Visual Basic a Nothing string equals "", so a code that is Nothing or empty
              ' hides the field in View mode.
              If NationalityCode = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property NationalityCode_ToolTip As String
    Get
      Dim _result As String = UserDefinedToolTip("NationalityCode")
      If _result = "" Then _result = "Enter NationalityCode"
      Return _result
    End Get
  End Property

  ''' <summary>
  ''' Uses the same read order as the date fields: a loaded item model wins even when its group is
  ''' Nothing, and the lookup is read only when no item model is loaded.
  ''' </summary>
  <VSEditor("tblPupil", "EthnicGroup")>
  Public Property EthnicGroup As Guid?
    Get
      If isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.EthnicGroup IsNot Nothing Then
            Return ItemModel.EthnicGroup
          End If
        ElseIf LKPupilViewModel IsNot Nothing Then
          Return LKPupilViewModel.GetValue(Of Guid?)("EthnicGroup")
        End If
      End If
      Return Nothing
    End Get
    Set(value As Guid?)
      ' As with the other fields, the previous group is kept so PropertyModified can report it.
      Dim _originalValue As Guid? = ItemModel.EthnicGroup
      If ChangePropertyValue(ItemModel.EthnicGroup, value, "EthnicGroup") Then
        RaisePropertyChanged("EthnicGroup")
      End If
      PropertyModified("EthnicGroup", _originalValue)
    End Set
  End Property
  Public ReadOnly Property EthnicGroup_Label As String
    Get
      Dim _result As String = ""
      If Not UserGetLabelDsc("EthnicGroup", _result) Then
        _result = EnsembleViewModel.GetTextString("EthnicGroup", "Ethnic Group")
      End If
      Return _result
    End Get
  End Property
  ''' <summary>
  ''' Reads True when a group is set. Unchecking clears the group and raises the check and
  ''' visibility notifications here; checking instead selects a lookup entry through
  ''' EthnicGroup_EthnicGroupLK and raises no check notification or PropertyModified from this
  ''' property itself.
  ''' </summary>
  Public Property EthnicGroup_IsChecked As Boolean
    Get
      Return (EthnicGroup IsNot Nothing)
    End Get
    Set(value As Boolean)
      Dim _originalValue As Boolean = (EthnicGroup IsNot Nothing)
      If value = False Then

        Me.EthnicGroup = Nothing
        RaisePropertyChanged("EthnicGroup_IsChecked")
        RaisePropertyChanged("EthnicGroup_Visible")
        PropertyModified("EthnicGroup_IsChecked", _originalValue)

      Else

        'Define Default Setting for the views IsChecked Property.
        Select Case True
          ' Select Case True runs the first case whose expression is True: an empty lookup list
          ' shows a message, any other list selects its first entry.
          Case (AvailableEthnicGroupLK.Count = 0)
            ' No group is assigned in this branch, so the property still reads False after the
            ' user tries to check it.
            BaseViewModel.DisplayMessage(String.Concat("Select ", EthnicGroup_Label), String.Concat("No 'Ethnic Groups' found. Please close this form and define at least one 'Ethnic Group' in order to select this option"))
            Exit Select
          Case Else
            ' Which group becomes the default depends only on the order of AvailableEthnicGroupLK.
            Me.EthnicGroup_EthnicGroupLK = AvailableEthnicGroupLK.First
            Me.RaisePropertyChanged("EthnicGroup_EthnicGroupLK")
        End Select

      End If
    End Set
  End Property
  Public ReadOnly Property EthnicGroup_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EthnicGroup")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              If (EthnicGroup Is Nothing) Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property EthnicGroup_ToolTip As String
    Get
      Dim _result As String = UserDefinedToolTip("EthnicGroup")
      If _result = "" Then _result = "Enter EthnicGroup"
      Return _result
    End Get
  End Property

  ''' <summary>
  ''' A formatted value supplied through UserGetFormattedValue wins; otherwise the date is written
  ''' as dd-MMM-yy in the current UI culture, so 5 March 2012 under an English culture becomes
  ''' "05-Mar-12". With no date the text is empty.
  ''' </summary>
  Public ReadOnly Property DOB_Formatted As String
    Get
      Dim _result As String = ""
      If Not UserGetFormattedValue("DOB", _result) Then
        If DOB IsNot Nothing Then
          _result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DOB)
        End If
      End If
      Return _result
    End Get
  End Property
  <VSEditor("tblPupil", "DOB")>
  Public Property DOB As Date?
    Get
      If isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        ' As with the other dates, a loaded item model is used even when its DOB is Nothing, and
        ' the lookup is read only when no item model is loaded.
        If ItemModel IsNot Nothing Then
          If ItemModel.DOB IsNot Nothing Then
            Return ItemModel.DOB
          End If
        ElseIf LKPupilViewModel IsNot Nothing Then
          Return LKPupilViewModel.GetValue(Of Date?)("DOB")
        End If
      End If
      Return Nothing
    End Get
    Set(value As Date?)
      Dim _originalValue As Date? = ItemModel.DOB
      If ChangePropertyValue(ItemModel.DOB, value, "DOB") Then
        RaisePropertyChanged("DOB")
        ' DOB_Formatted is raised with DOB because its text is built from this date.
        RaisePropertyChanged("DOB_Formatted")
      End If
      PropertyModified("DOB", _originalValue)
    End Set
  End Property
  Public ReadOnly Property DOB_Label As String
    Get
      Dim _result As String = ""
      If Not UserGetLabelDsc("DOB", _result) Then
        _result = EnsembleViewModel.GetTextString("DOB", "DOB")
      End If
      Return _result
    End Get
  End Property
  ''' <summary>
  ''' Checking stores today's date at midnight as the date of birth; unchecking clears it, as with
  ''' the other date check boxes.
  ''' </summary>
  Public Property DOB_IsChecked As Boolean
    Get
      Return (DOB IsNot Nothing)
    End Get
    Set(value As Boolean)
      Dim _originalValue As Boolean = (DOB IsNot Nothing)
      If value = False Then
        DOB = Nothing
      Else
        DOB = Date.Now.Date
      End If
      RaisePropertyChanged("DOB_IsChecked")
      RaisePropertyChanged("DOB_Visible")
      PropertyModified("DOB_IsChecked", _originalValue)
    End Set
  End Property
  Public ReadOnly Property DOB_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DOB")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              If (DOB Is Nothing) Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property DOB_ToolTip As String
    Get
      Dim _result As String = UserDefinedToolTip("DOB")
      If _result = "" Then _result = "Enter DOB"
      Return _result
    End Get
  End Property

  ''' <summary>
  ''' A formatted value from UserGetFormattedValue wins; otherwise the single-letter codes F, M, R
  ''' and T map to fixed texts, and Nothing or any other code gives empty text.
  ''' </summary>
  Public ReadOnly Property Gender_Formatted As String
    Get
      Dim _result As String = ""
      If Not UserGetFormattedValue("Gender", _result) Then
        If Gender Is Nothing Then
          _result = ""
        Else
          Select Case Gender
            Case "F"
              _result = "Female"
            Case "M"
              _result = "Male"
            Case "R"
              _result = "Rather no say"
            Case "T"
              _result = "Trans Gender"
            Case Else
              _result = ""
          End Select
        End If
      End If
      Return _result
    End Get
  End Property
  ''' <summary>
  ''' MaxLength 1 matches the single-letter codes that Gender_Formatted translates.
  ''' </summary>
  <VSEditor("tblPupil", "Gender", MaxLength:=1)>
  Public Property Gender As String
    Get
      If isDesignMode Then
        Return "F"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.Gender
        ElseIf LKPupilViewModel IsNot Nothing Then
          Return LKPupilViewModel.GetValue(Of String)("Gender")
        End If
      End If
      Return Nothing
    End Get
    Set(value As String)
      ' Setting Nothing is ignored, leaving the stored code and PropertyModified untouched; an
      ' empty string is written.
      If value IsNot Nothing Then
        Dim _originalValue As String = ItemModel.Gender
        If ChangePropertyValue(ItemModel.Gender, value, "Gender") Then
          RaisePropertyChanged("Gender")
          ' Gender_Formatted is raised too because its text is mapped from this code.
          RaisePropertyChanged("Gender_Formatted")
        End If
        PropertyModified("Gender", _originalValue)
      End If
    End Set
  End Property
  Public ReadOnly Property Gender_Label As String
    Get
      Dim _result As String = ""
      If Not UserGetLabelDsc("Gender", _result) Then
        _result = EnsembleViewModel.GetTextString("Gender", "Gender")
      End If
      Return _result
    End Get
  End Property
  Public ReadOnly Property Gender_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Gender")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              ' A Nothing or empty code hides the field in View mode, since Visual Basic treats
              ' the two as equal here.
              If Gender = "" Then Return False
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property Gender_ToolTip As String
    Get
      Dim _result As String = UserDefinedToolTip("Gender")
      If _result = "" Then _result = "Enter Gender"
      Return _result
    End Get
  End Property

  ''' <summary>
  ''' Uses the same dd-MMM-yy format in the current UI culture as DOB_Formatted, and gives empty
  ''' text when there is no date.
  ''' </summary>
  Public ReadOnly Property ArchivedDate_Formatted As String
    Get
      Dim _result As String = ""
      If Not UserGetFormattedValue("ArchivedDate", _result) Then
        If ArchivedDate IsNot Nothing Then
          _result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ArchivedDate)
        End If
      End If
      Return _result
    End Get
  End Property
  <VSEditor("tblPupil", "ArchivedDate")>
  Public Property ArchivedDate As Date?
    Get
      If isDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        If ItemModel IsNot Nothing Then
          If ItemModel.ArchivedDate IsNot Nothing Then
            Return ItemModel.ArchivedDate
          End If
        ElseIf LKPupilViewModel IsNot Nothing Then
          Return LKPupilViewModel.GetValue(Of Date?)("ArchivedDate")
        End If
      End If
      Return Nothing
    End Get
    Set(value As Date?)
      Dim _originalValue As Date? = ItemModel.ArchivedDate
      ' ArchivedDate_Formatted is raised with the date only when ChangePropertyValue reports a
      ' change.
      If ChangePropertyValue(ItemModel.ArchivedDate, value, "ArchivedDate") Then
        RaisePropertyChanged("ArchivedDate")
        RaisePropertyChanged("ArchivedDate_Formatted")
      End If
      PropertyModified("ArchivedDate", _originalValue)
    End Set
  End Property
  Public ReadOnly Property ArchivedDate_Label As String
    Get
      Dim _result As String = ""
      If Not UserGetLabelDsc("ArchivedDate", _result) Then
        _result = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
      End If
      Return _result
    End Get
  End Property
  ''' <summary>
  ''' Checking sets the archived date to today at midnight; unchecking clears it and so makes the
  ''' field read as not archived.
  ''' </summary>
  Public Property ArchivedDate_IsChecked As Boolean
    Get
      Return (ArchivedDate IsNot Nothing)
    End Get
    Set(value As Boolean)
      Dim _originalValue As Boolean = (ArchivedDate IsNot Nothing)
      If value = False Then
        ArchivedDate = Nothing
      Else
        ArchivedDate = Date.Now.Date
      End If
      RaisePropertyChanged("ArchivedDate_IsChecked")
      RaisePropertyChanged("ArchivedDate_Visible")
      PropertyModified("ArchivedDate_IsChecked", _originalValue)
    End Set
  End Property
  Public ReadOnly Property ArchivedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ArchivedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
              If (ArchivedDate Is Nothing) Then
                Return False
              End If
              Return True
            Case Else
              Return True
          End Select
      End Select
      Return False
    End Get
  End Property
  Public ReadOnly Property ArchivedDate_ToolTip As String
    Get
      Dim _result As String = UserDefinedToolTip("ArchivedDate")
      If _result = "" Then _result = "Enter ArchivedDate"
      Return _result
    End Get
  End Property

  ''' <summary>
  ''' Set by the constructor only when IncludeContact is True; otherwise it stays Nothing until
  ''' something assigns it.
  ''' </summary>
  Public Property ContactViewModel As ContactViewModel

  ''' <summary>
  ''' In design mode a fixed abbreviation is returned. Otherwise GetAbbrv wins; if it is empty the
  ''' lookup view model's abbreviation is used when there is one, else an abbreviation built from
  ''' DisplayName.
  ''' </summary>
  Public ReadOnly Property AbbrvDsc As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "AB"
      Dim _result As String = GetAbbrv()
      If _result = "" Then
        If Me.LKViewModel Is Nothing Then
          _result = CoreFunctions.GetAbbreviation(Me.DisplayName)
        Else
          _result = Me.LKViewModel.AbbrvDsc
        End If
      End If
      Return _result
    End Get
  End Property
  Public ReadOnly Property DisplayName As String
    Get
      ' GetDisplayName wins when it gives text; otherwise the lookup view model's name is used
      ' when there is one, else the contact's name, with Nothing turned into "".
      Dim _result As String = GetDisplayName()
      If _result = "" Then
        If Me.LKViewModel Is Nothing Then
          ' Needs ContactViewModel: the constructor makes it when IncludeContact is True, a contact
          ' card gives its pupil itself, and a new pupil of the console's card gets one (AfterAddItem).
          _result = CoreFunctions.IIf(Me.ContactViewModel.ContactName Is Nothing, "", Me.ContactViewModel.ContactName)
          ' A pupil with no contact name whose item model is newly added shows "Adding New
          ' Record"; any other nameless pupil shows empty text.
          If _result = "" Then
            If ItemModel IsNot Nothing Then
              If ItemModel.IsAdded = True Then _result = "Adding New Record"
            End If
          End If
        Else
          _result = Me.LKViewModel.DisplayName
        End If
      End If
      Return _result
    End Get
  End Property
  Public Property IncludeContact As Boolean

  ''' <summary>
  ''' A user width above zero is used; zero or a negative width falls back to 800.
  ''' </summary>
  Public ReadOnly Property FormWidth As Integer
    Get
      If Me.UserGetFormWidth <= 0 Then Return 800
      Return Me.UserGetFormWidth
    End Get
  End Property

  ''' <summary>
  ''' A user height above zero is used; zero or a negative height falls back to 1310.
  ''' </summary>
  Public ReadOnly Property FormHeight As Integer
    Get
      If Me.UserGetFormHeight <= 0 Then Return 1310
      Return Me.UserGetFormHeight
    End Get
  End Property

#Region "viewmodels"
  Private Property vmLK As ObservableCollection(Of ILKPupilViewModel)
  ''' <summary>
  ''' Exposes LKViewModel as the lookup view model that the field getters fall back to when no item
  ''' model is loaded.
  ''' </summary>
  Public ReadOnly Property LKPupilViewModel As LKPupilViewModel
    Get
      Return Me.LKViewModel
    End Get
  End Property
#End Region

#Region "Constructors and Dispose methods"
  ''' <summary>
  ''' Leaves the parent view models unset, IncludeContact False and ContactViewModel Nothing.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' ParentViewModel falls back to the parent record card when no view model is passed, while the
  ''' new ContactViewModel receives the optional ViewModel exactly as passed, which may be Nothing.
  ''' </summary>
  Public Sub New(IncludeContact As Boolean, ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    If ViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ViewModel
    End If

    Me.IncludeContact = IncludeContact
    ' Only with IncludeContact does this pupil own a ContactViewModel, which DisplayName needs for
    ' the contact's name.
    If IncludeContact Then
      Me.ContactViewModel = New ContactViewModel(ParentRecordCardViewModel, ParentContainerViewModel, ViewModel)
    End If
  End Sub

#End Region

#Region "Lookup methods"
  ''' <summary>
  ''' Reports success; this class loads no lookup values, so the result is always True.
  ''' </summary>
  Protected Overrides Function SetLookupValues() As Boolean
    Dim _result As Boolean = True


    Return _result
  End Function

  Protected Overrides Sub ClearDependencyLists()

  End Sub

  Protected Overrides Sub LoadLinkedTables()

  End Sub

  ''' <summary>
  ''' Stores the given ID as the pupil's PupilID.
  ''' </summary>
  Public Overrides Sub SetRecordID(ID As Guid)
    Me.PupilID = ID
  End Sub

#End Region

#Region "Lookup Tables"
  Public Property DisabilityLK As List(Of LKDisabilityViewModel)
#End Region
End Class
