' Exposes the fields of an application line model to a bound view, one group of properties per
' field: a value property backed by ItemModel, plus _Label, _Visible, _ToolTip and, for some
' fields, _Formatted and _IsChecked companions. Each value setter keeps the old model value and
' passes the new one to ChangePropertyValue. It raises change notifications for the value and its
' dependent companions only when that call reports True. It then flags the model, the parent
' collection when attached, and this view model as modified, and reports the old value to
' PropertyModified. The _IsChecked properties write through the value setters, so their
' notifications and modification tracking run in the same order. Label and visibility text defer
' first to user hooks and fall back to built-in rules.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel
  <VSEditor("tblApplicationLine", "SiblingDiscountValue")>
  Public Property SiblingDiscountValue() As Single


    Get
      If Bootstrapper.IsDesignMode = True Then Return (1) '1 as the design view can handle it up to two decimal places
      If ItemModel Is Nothing = False Then Return (ItemModel.SiblingDiscountValue)
      ' Returning Nothing from a Single getter yields 0, which is the same value the Yes_If
      ' visibility rule treats as unset.
      Return (Nothing)
    End Get
    Set(ByVal value As Single)
      If (ItemModel Is Nothing) = False Then
        ' The old value is captured before ChangePropertyValue runs, so PropertyModified below
        ' receives the value as it was. For example, it receives 0.5 when the user replaces 0.5
        ' with 0.75.
        Dim low As Single = ItemModel.SiblingDiscountValue

        If ChangePropertyValue(Of Single)(ItemModel.SiblingDiscountValue, value, "SiblingDiscountValue") = True Then
          'The Value Has Changed...

          Me.RaisePropertyChanged("SiblingDiscountValue")
          ' _Formatted is raised alongside the value because bindings to the formatted text get no
          ' other signal that the number moved.
          Me.RaisePropertyChanged("SiblingDiscountValue_Formatted")

        End If

        ' These modification steps run whether or not ChangePropertyValue reported a change, so
        ' writing the same value again still marks the model and this view model as modified.
        ItemModel.MarkAsModified()
        ' ParentCollection is touched only while the line is attached, so a detached line never
        ' flags a collection.
        If Me.Attached = True Then ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified("SiblingDiscountValue", low)
      End If
    End Set
  End Property
  Public ReadOnly Property SiblingDiscountValue_Label() As String
    Get
      Dim lbl As String = ""
      ' A label supplied through UserGetLabelDsc wins. When that call reports False, the text
      ' comes from XperiosLanguage, keyed by the field name, with the English default as the
      ' fallback.
      If UserGetLabelDsc("SiblingDiscountValue", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
      Return lbl
    End Get
  End Property

  Public ReadOnly Property SiblingDiscountValue_Visible() As Boolean
    Get
      ' UserCodeCheckVisibility decides first: No hides and Yes shows. Yes_If shows the field in
      ' every mode except DisplayMode, where it is hidden while the value is 0. Any other result
      ' falls through to the final False.
      Select Case UserCodeCheckVisibility("SiblingDiscountValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes_If
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplayMode
              ' This is exact equality on a Single, so a value of 0.001 still counts as set and
              ' keeps the field visible.
              If Me.SiblingDiscountValue = 0 Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return (False)
    End Get
  End Property
  Public ReadOnly Property SiblingDiscountValue_ToolTip() As String
    Get
      ' The tooltip is whatever UserDefinedToolTip returns for this field name, and an empty
      ' result stays empty.
      Dim val As String = UserDefinedToolTip("SiblingDiscountValue")
      If val = "" Then val = ""
      Return (val)
    End Get
  End Property
  Public ReadOnly Property StartDate_Formatted() As String
    Get
      Dim lbl As String = ""
      If UserGetFormattedValue("StartDate", lbl) = False Then
        ' With no user-formatted value, an empty StartDate gives an empty string. Otherwise the
        ' date is shown as a two-digit day, abbreviated month name and two-digit year under the
        ' current UI culture, so the month abbreviation follows the UI language.
        If Me.StartDate.HasValue = True Then lbl = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
      End If
      Return lbl
    End Get
  End Property
  <VSEditor("tblApplicationLine", "StartDate")>
  Public Property StartDate() As Nullable(Of Date)

    Get
      If Bootstrapper.IsDesignMode = True Then Return ("01-Jan-2000")
      If ItemModel Is Nothing = False Then
        ' An absent model date and a missing ItemModel both come back as a Nullable with no value.
        If ItemModel.StartDate.HasValue = True Then
          Return (ItemModel.StartDate)
        Else
          Return (Nothing)
        End If
      End If

      Return (Nothing)
    End Get
    Set(ByVal value As Nullable(Of Date))
      If ItemModel Is Nothing = False Then
        Dim low As Nullable(Of Date) = ItemModel.StartDate
        If ChangePropertyValue(Of Nullable(Of Date))(ItemModel.StartDate, value, "StartDate") = True Then
          'The Value Has Changed...

          Me.RaisePropertyChanged("StartDate")
          Me.RaisePropertyChanged("StartDate_Formatted")
          ' StartDate_Visible is raised too, because in DisplayMode its result depends on whether
          ' a date is present.
          Me.RaisePropertyChanged("StartDate_Visible")

        End If
        ItemModel.MarkAsModified()
        If Me.Attached = True Then ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified("StartDate", low)
      End If

    End Set
  End Property
  Public ReadOnly Property StartDate_Label() As String
    Get
      Dim lbl As String = ""
      If UserGetLabelDsc("StartDate", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
      Return lbl
    End Get
  End Property

  ''' <summary>
  ''' The checked state is derived only from StartDate having a value; no separate flag is stored.
  ''' </summary>
  Public Property StartDate_IsChecked() As Boolean
    Get
      If StartDate.HasValue = True Then Return (True)
      Return (False)
    End Get
    Set(value As Boolean)

      ' low holds the checked state from before the change, so PropertyModified reports the
      ' previous flag.
      Dim low As Boolean = StartDate.HasValue
      If value = True Then
        ' Checking sets today's date from the local clock with the time part dropped. It goes
        ' through the StartDate setter, so that setter's notifications and modification tracking
        ' also run.
        StartDate = System.DateTime.Now.Date
      Else
        ' Unchecking assigns Nothing, which clears the date through the same setter.
        StartDate = Nothing
      End If
      Me.RaisePropertyChanged("StartDate_IsChecked")
      Me.RaisePropertyChanged("StartDate_Visible")
      Me.PropertyModified("StartDate_IsChecked", low)
    End Set
  End Property

  Public ReadOnly Property StartDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("StartDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes_If
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplayMode
              ' In DisplayMode the field is hidden when no start date is set; in other modes it
              ' stays visible so a date can be entered.
              If Me.StartDate.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return (False)
    End Get
  End Property
  Public ReadOnly Property StartDate_ToolTip() As String
    Get
      Dim val As String = UserDefinedToolTip("StartDate")
      If val = "" Then val = ""
      Return (val)
    End Get
  End Property
  <VSEditor("tblApplicationLine", "Subject")>
  Public Property Subject() As Nullable(Of Guid)

    Get
      If Bootstrapper.IsDesignMode = True Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
      If ItemModel Is Nothing = False Then
        If ItemModel.Subject.HasValue = True Then
          Return (ItemModel.Subject)
        Else
          Return (Nothing)
        End If
      End If

      Return (Nothing)
    End Get
    Set(ByVal value As Nullable(Of Guid))
      If ItemModel Is Nothing = False Then
        Dim low As Nullable(Of Guid) = ItemModel.Subject
        If ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.Subject, value, "Subject") = True Then
          'The Value Has Changed...

          Me.RaisePropertyChanged("Subject")
          Me.RaisePropertyChanged("Subject_Visible")

        ' Subject_SubjectLK is raised only on an actual change, so the lookup selection shown in
        ' the view follows Subject.
        Me.RaisePropertyChanged("Subject_SubjectLK")

        End If
        ItemModel.MarkAsModified()
        If Me.Attached = True Then ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified("Subject", low)
      End If

    End Set
  End Property
  Public ReadOnly Property Subject_Label() As String
    Get
      Dim lbl As String = ""
      If UserGetLabelDsc("Subject", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("Subject", "Subject")
      Return lbl
    End Get
  End Property

  Public Property Subject_IsChecked() As Boolean
    Get
      If Subject.HasValue = True Then Return (True)
      Return (False)
    End Get
    Set(value As Boolean)

      Dim low As Boolean = Subject.HasValue
      If value = True Then
        ' With no entries in AvailableSubjectLK, the user is told to define a Subject first and
        ' Subject keeps no value. The getter of this property therefore still reports False after
        ' the notifications below.
        If Me.AvailableSubjectLK.Count = 0 Then
          DisplayMessage("Select " & Subject_Label, "No 'Subjects' found. Please close this form and define at least one 'Subject' in order to select this option")
        Else
          ' Otherwise the first available entry becomes the default choice by being assigned to
          ' Subject_SubjectLK.
          Subject_SubjectLK = Me.AvailableSubjectLK(0)
          Me.RaisePropertyChanged("Subject_SubjectLK")
        End If
      Else
        Subject = Nothing
      End If
      ' These notifications fire on every set, including the empty-list case, so a bound check box
      ' re-reads the actual checked state.
      Me.RaisePropertyChanged("Subject_IsChecked")
      Me.RaisePropertyChanged("Subject_Visible")
      Me.PropertyModified("Subject_IsChecked", low)
    End Set
  End Property

  Public ReadOnly Property Subject_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subject")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes_If
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplayMode
              If Me.Subject.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return (False)
    End Get
  End Property
  Public ReadOnly Property Subject_ToolTip() As String
    Get
      Dim val As String = UserDefinedToolTip("Subject")
      If val = "" Then val = ""
      Return (val)
    End Get
  End Property
  <VSEditor("tblApplicationLine", "Subsidy")>
  Public Property Subsidy() As Nullable(Of Guid)

    Get
      If Bootstrapper.IsDesignMode = True Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
      If ItemModel Is Nothing = False Then
        If ItemModel.Subsidy.HasValue = True Then
          Return (ItemModel.Subsidy)
        Else
          Return (Nothing)
        End If
      End If

      Return (Nothing)
    End Get
    Set(ByVal value As Nullable(Of Guid))
      If ItemModel Is Nothing = False Then
        Dim low As Nullable(Of Guid) = ItemModel.Subsidy
        If ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.Subsidy, value, "Subsidy") = True Then
          'The Value Has Changed...

          Me.RaisePropertyChanged("Subsidy")
          Me.RaisePropertyChanged("Subsidy_Visible")

        End If
        ItemModel.MarkAsModified()
        If Me.Attached = True Then ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified("Subsidy", low)
      End If

    End Set
  End Property
  Public ReadOnly Property Subsidy_Label() As String
    Get
      Dim lbl As String = ""
      If UserGetLabelDsc("Subsidy", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
      Return lbl
    End Get
  End Property

  Public Property Subsidy_IsChecked() As Boolean
    Get
      If Subsidy.HasValue = True Then Return (True)
      Return (False)
    End Get
    Set(value As Boolean)

      Dim low As Boolean = Subsidy.HasValue
      ' Only unchecking acts here, clearing Subsidy through its setter. A True value assigns
      ' nothing, so the getter keeps reporting whether Subsidy already has a value.
      If value = False Then
        Subsidy = Nothing
      End If
      Me.RaisePropertyChanged("Subsidy_IsChecked")
      Me.RaisePropertyChanged("Subsidy_Visible")
      Me.PropertyModified("Subsidy_IsChecked", low)
    End Set
  End Property

  Public ReadOnly Property Subsidy_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subsidy")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes_If
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplayMode
              If Me.Subsidy.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return (False)
    End Get
  End Property
  Public ReadOnly Property Subsidy_ToolTip() As String
    Get
      Dim val As String = UserDefinedToolTip("Subsidy")
      If val = "" Then val = ""
      Return (val)
    End Get
  End Property
  Public ReadOnly Property SubsidyAmt_Formatted() As String
    Get
      Dim lbl As String = ""
      If UserGetFormattedValue("SubsidyAmt", lbl) = False Then
        ' The amount is formatted as currency under the current culture. For example, 1234.5 shows
        ' as 1,234.50 with the culture's symbol in a culture that uses comma grouping and a point
        ' decimal.
        lbl = String.Format("{0:c}", SubsidyAmt)
      End If
      Return lbl
    End Get
  End Property
  <VSEditor("tblApplicationLine", "SubsidyAmt")>
  Public Property SubsidyAmt() As Decimal


    Get
      If Bootstrapper.IsDesignMode = True Then Return (1)
      ' A missing ItemModel yields Nothing, which becomes 0D for a Decimal and so hides the amount
      ' under the Yes_If rule in DisplayMode.
      If ItemModel Is Nothing = False Then Return (ItemModel.SubsidyAmt)
      Return (Nothing)
    End Get
    Set(ByVal value As Decimal)
      If (ItemModel Is Nothing) = False Then
        Dim low As Decimal = ItemModel.SubsidyAmt

        If ChangePropertyValue(Of Decimal)(ItemModel.SubsidyAmt, value, "SubsidyAmt") = True Then
          'The Value Has Changed...

          Me.RaisePropertyChanged("SubsidyAmt")
          ' _Formatted is raised so the currency text refreshes together with the raw amount.
          Me.RaisePropertyChanged("SubsidyAmt_Formatted")

        End If

        ItemModel.MarkAsModified()
        If Me.Attached = True Then ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified("SubsidyAmt", low)
      End If
    End Set
  End Property
  Public ReadOnly Property SubsidyAmt_Label() As String
    Get
      Dim lbl As String = ""
      If UserGetLabelDsc("SubsidyAmt", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
      Return lbl
    End Get
  End Property

  Public ReadOnly Property SubsidyAmt_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubsidyAmt")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes_If
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplayMode
              ' Only zero hides the amount in DisplayMode; both negative and positive amounts are
              ' shown.
              If Me.SubsidyAmt = 0D Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return (False)
    End Get
  End Property
  Public ReadOnly Property SubsidyAmt_ToolTip() As String
    Get
      Dim val As String = UserDefinedToolTip("SubsidyAmt")
      If val = "" Then val = ""
      Return (val)
    End Get
  End Property
  <VSEditor("tblApplicationLine", "TeacherGivenPermission")>
  Public Property TeacherGivenPermission() As Boolean

    Get
      If Bootstrapper.IsDesignMode = True Then Return (False)
      If ItemModel Is Nothing = False Then Return (ItemModel.TeacherGivenPermission)
      ' Without a model, Nothing converts to False for this Boolean.
      Return (Nothing)
    End Get
    Set(ByVal value As Boolean)
      If (ItemModel Is Nothing) = False Then
        Dim low As Boolean = ItemModel.TeacherGivenPermission

        If ChangePropertyValue(Of Boolean)(ItemModel.TeacherGivenPermission, value, "TeacherGivenPermission") = True Then
          'The Value Has Changed...

          Me.RaisePropertyChanged("TeacherGivenPermission")

        End If

        ItemModel.MarkAsModified()
        If Me.Attached = True Then ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified("TeacherGivenPermission", low)
      End If
    End Set
  End Property
  Public ReadOnly Property TeacherGivenPermission_Label() As String
    Get
      Dim lbl As String = ""
      If UserGetLabelDsc("TeacherGivenPermission", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("TeacherGivenPermission", "Teacher Given Permission")
      Return lbl
    End Get
  End Property

  Public ReadOnly Property TeacherGivenPermission_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherGivenPermission")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes_If
          ' For this Boolean field, Yes_If has no emptiness test: both branches show it, so only a
          ' No result hides it.
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplayMode
              Return True
            Case Else
              Return True
          End Select
      End Select

      Return (False)
    End Get
  End Property
  Public ReadOnly Property TeacherGivenPermission_ToolTip() As String
    Get
      Dim val As String = UserDefinedToolTip("TeacherGivenPermission")
      If val = "" Then val = ""
      Return (val)
    End Get
  End Property
  <VSEditor("tblApplicationLine", "TimeInCare", MaxLength:=50)>
  Public Property TimeInCare() As String

    Get
      If Bootstrapper.IsDesignMode = True Then Return ("(TimeInCare Value)")
      If ItemModel Is Nothing = False Then Return (ItemModel.TimeInCare)
      Return (Nothing)
    End Get
    Set(ByVal value As String)
      ' An assignment of Nothing is dropped entirely: there is no model write, no notification and
      ' no modified flag.
      If value Is Nothing = False Then

        If ItemModel Is Nothing = False Then
          Dim low As String = ItemModel.TimeInCare

          If ChangePropertyValue(Of String)(ItemModel.TimeInCare, value, "TimeInCare") = True Then
            'The Value Has Changed...

            Me.RaisePropertyChanged("TimeInCare")

          End If

          ItemModel.MarkAsModified()
          If Me.Attached = True Then ParentCollection.Modified = True
          Me.Modified = True
          Me.PropertyModified("TimeInCare", low)
        End If


      End If

    End Set
  End Property
  Public ReadOnly Property TimeInCare_Label() As String
    Get
      Dim lbl As String = ""
      If UserGetLabelDsc("TimeInCare", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
      Return lbl
    End Get
  End Property

  Public ReadOnly Property TimeInCare_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TimeInCare")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes_If
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplayMode
              ' VB string equality treats Nothing as equal to "". A missing TimeInCare, including
              ' the Nothing returned when there is no model, therefore hides the field in
              ' DisplayMode just as an empty string does.
              If Me.TimeInCare = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return (False)
    End Get
  End Property
  Public ReadOnly Property TimeInCare_ToolTip() As String
    Get
      Dim val As String = UserDefinedToolTip("TimeInCare")
      If val = "" Then val = ""
      Return (val)
    End Get
  End Property
  <VSEditor("tblApplicationLine", "TransferedFrom")>
  Public Property TransferedFrom() As Nullable(Of Guid)

    Get
      If Bootstrapper.IsDesignMode = True Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
      If ItemModel Is Nothing = False Then
        If ItemModel.TransferedFrom.HasValue = True Then
          Return (ItemModel.TransferedFrom)
        Else
          Return (Nothing)
        End If
      End If

      Return (Nothing)
    End Get
    Set(ByVal value As Nullable(Of Guid))
      If ItemModel Is Nothing = False Then
        Dim low As Nullable(Of Guid) = ItemModel.TransferedFrom
        If ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.TransferedFrom, value, "TransferedFrom") = True Then
          'The Value Has Changed...

          Me.RaisePropertyChanged("TransferedFrom")
          ' TransferedFrom_Visible is raised because its DisplayMode rule depends on whether a
          ' value is present.
          Me.RaisePropertyChanged("TransferedFrom_Visible")

        ' The lookup-bound property is raised as well, so a control bound to
        ' TransferedFrom_TuitionApplicantLK re-reads after TransferedFrom changes.
        Me.RaisePropertyChanged("TransferedFrom_TuitionApplicantLK")

        End If
        ItemModel.MarkAsModified()
        If Me.Attached = True Then ParentCollection.Modified = True
        Me.Modified = True
        Me.PropertyModified("TransferedFrom", low)
      End If

    End Set
  End Property
  Public ReadOnly Property TransferedFrom_Label() As String
    Get
      Dim lbl As String = ""
      If UserGetLabelDsc("TransferedFrom", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
      Return lbl
    End Get
  End Property

  Public Property TransferedFrom_IsChecked() As Boolean
    Get
      If TransferedFrom.HasValue = True Then Return (True)
      Return (False)
    End Get
    Set(value As Boolean)

      Dim low As Boolean = TransferedFrom.HasValue
      ' As with Subsidy, only the unchecked branch assigns anything; checking leaves
      ' TransferedFrom as it is.
      If value = True Then
      Else
        TransferedFrom = Nothing
      End If
      Me.RaisePropertyChanged("TransferedFrom_IsChecked")
      Me.RaisePropertyChanged("TransferedFrom_Visible")
      Me.PropertyModified("TransferedFrom_IsChecked", low)
    End Set
  End Property

  Public ReadOnly Property TransferedFrom_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TransferedFrom")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes_If
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplayMode
              If Me.TransferedFrom.HasValue = False Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return (False)
    End Get
  End Property
  Public ReadOnly Property TransferedFrom_ToolTip() As String
    Get
      Dim val As String = UserDefinedToolTip("TransferedFrom")
      If val = "" Then val = ""
      Return (val)
    End Get
  End Property
  <VSEditor("tblApplicationLine", "UnavailableDates", MaxLength:=256)>
  Public Property UnavailableDates() As String

    Get
      If Bootstrapper.IsDesignMode = True Then Return ("(UnavailableDates Value)")
      If ItemModel Is Nothing = False Then Return (ItemModel.UnavailableDates)
      Return (Nothing)
    End Get
    Set(ByVal value As String)
      ' Assignments of Nothing are ignored here too, so the only way to blank the field is to
      ' assign an empty string, which passes this check and reaches the model.
      If value Is Nothing = False Then

        If ItemModel Is Nothing = False Then
          Dim low As String = ItemModel.UnavailableDates

          If ChangePropertyValue(Of String)(ItemModel.UnavailableDates, value, "UnavailableDates") = True Then
            'The Value Has Changed...

            Me.RaisePropertyChanged("UnavailableDates")

          End If

          ItemModel.MarkAsModified()
          If Me.Attached = True Then ParentCollection.Modified = True
          Me.Modified = True
          Me.PropertyModified("UnavailableDates", low)
        End If


      End If

    End Set
  End Property
  Public ReadOnly Property UnavailableDates_Label() As String
    Get
      Dim lbl As String = ""
      If UserGetLabelDsc("UnavailableDates", lbl) = False Then lbl = XperiosLanguage.GetLanguageString("UnavailableDates", "Unavailable Dates")
      Return lbl
    End Get
  End Property

  Public ReadOnly Property UnavailableDates_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("UnavailableDates")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes_If
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.DisplayMode
              ' As with TimeInCare, both Nothing and "" hide the text in DisplayMode.
              If Me.UnavailableDates = "" Then
                Return False
              Else
                Return True
              End If
            Case Else
              Return True
          End Select
      End Select

      Return (False)
    End Get
  End Property
  Public ReadOnly Property UnavailableDates_ToolTip() As String
    Get
      Dim val As String = UserDefinedToolTip("UnavailableDates")
      If val = "" Then val = ""
      Return (val)
    End Get
  End Property

End Class
