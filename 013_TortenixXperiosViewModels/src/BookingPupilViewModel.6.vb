' Exposes the booking-pupil fields of ItemModel to the UI and tracks edits to them. Each field has
' a value property, a label, a visibility flag and a tooltip. Nullable fields add an IsChecked
' toggle, and the date adds a formatted text. Every value setter follows the same path: write
' through ChangePropertyValue, notify bindings on change, mark the item, then its collection when
' attached, then this view model as modified, and finally report the old value to
' PropertyModified. The constructor wires the item to its parent collection, and the gender lookup
' list is normally taken from that collection.
Imports System.ComponentModel.DataAnnotations.Schema
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.LocalStorage.SqlLiteStore
Imports Tortenix.Xperios.Models

Partial Public Class BookingPupilViewModel
  Inherits ListModifyItemBaseViewModel

#Region "NationalityCode"

  ''' <summary>
  ''' The attribute ties the property to column NationalityCode of tblBookingPupil with MaxLength 3.
  ''' The getter reads straight from ItemModel, returns fixed text in design mode, and returns
  ''' Nothing when no model is set.
  ''' </summary>
  <VSEditor("tblBookingPupil", "NationalityCode", MaxLength:=3)>
  Public Property NationalityCode As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(NationalityCode Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.NationalityCode
      End If

      Return Nothing
    End Get
    Set
      ' A Nothing value is dropped before any work, so this setter cannot clear the field to
      ' Nothing. An empty string still passes and is written.
      If Value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          ' Captured before the write so PropertyModified can report what the field held.
          Dim OldValue As String = ItemModel.NationalityCode
          ' Bindings hear of the change only when ChangePropertyValue returns True.
          If ChangePropertyValue(ItemModel.NationalityCode, Value, "NationalityCode") Then
            RaisePropertyChanged("NationalityCode")
          End If
          ' Runs whether or not the value differed, so assigning the same text still flags the
          ' item, the attached collection and Modified.
          ItemModel.MarkAsModified()

          ' Only an item attached to its collection raises the collection's Modified flag. A
          ' detached item changes only itself.
          If Attached Then
            ParentCollection.Modified = True
          End If

          Modified = True

          ' Called after every flag is set, passing the value captured before the write.
          PropertyModified("NationalityCode", OldValue, True)
        End If
      End If
    End Set

  End Property

  Public ReadOnly Property NationalityCode_Label() As String
    Get

      Dim Result As String = ""

      ' UserGetLabelDsc gets the first say through Result. When it returns False, the language
      ' table is asked for key NationalityCode, with the English text as fallback.
      If Not UserGetLabelDsc("NationalityCode", Result) Then
        Result = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
      End If

      Return Result

    End Get
  End Property

  Public ReadOnly Property NationalityCode_Visible() As Boolean
    Get
      ' User code decides first: Hide and Show are final, and only Notspecified falls through to
      ' the built-in rule.
      Select Case UserCodeCheckVisibility("NationalityCode")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified

          ' With no user rule in CreateChild mode, an empty field is hidden. VB string equality
          ' treats Nothing as "", so Nothing and "" both give False, while "ABC" gives True. In
          ' every other mode the field shows.
          If ViewMode = ViewModeEnum.CreateChild Then
            Return If(NationalityCode = "", False, True)
          Else
            Return True
          End If

      End Select
      ' Reached only for an enum value other than the three handled above.
      Return False
    End Get
  End Property

  Public ReadOnly Property NationalityCode_ToolTip() As String
    Get

      Dim Result As String = UserDefinedToolTip("NationalityCode")

      ' VB's = treats Nothing as "", so a Nothing tooltip from user code also falls back to the
      ' language string.
      If Result = "" Then
        Result = XperiosLanguage.GetLanguageString("NationalityCode_ToolTip", "Enter Nationality Code")
      End If

      Return Result

    End Get
  End Property

#End Region

#Region "Pronouns"

  ''' <summary>
  ''' Same pattern as NationalityCode, with a column limit of 30 characters.
  ''' </summary>
  <VSEditor("tblBookingPupil", "Pronouns", MaxLength:=30)>
  Public Property Pronouns As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Pronouns Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Pronouns
      End If

      Return Nothing
    End Get
    Set
      ' Nothing is ignored, so clearing the pronouns must be done with an empty string.
      If Value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          Dim OldValue As String = ItemModel.Pronouns
          If ChangePropertyValue(ItemModel.Pronouns, Value, "Pronouns") Then
            RaisePropertyChanged("Pronouns")
          End If
          ItemModel.MarkAsModified()

          If Attached Then
            ParentCollection.Modified = True
          End If

          Modified = True

          PropertyModified("Pronouns", OldValue, True)
        End If
      End If
    End Set

  End Property

  Public ReadOnly Property Pronouns_Label() As String
    Get

      Dim Result As String = ""

      ' A user-supplied label overrides the translated text. The key and the fallback are both
      ' "Pronouns".
      If Not UserGetLabelDsc("Pronouns", Result) Then
        Result = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
      End If

      Return Result

    End Get
  End Property

  Public ReadOnly Property Pronouns_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Pronouns")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified

          ' In CreateChild mode a Nothing or empty value hides the field; any text shows it.
          If ViewMode = ViewModeEnum.CreateChild Then
            Return If(Pronouns = "", False, True)
          Else
            Return True
          End If

      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Pronouns_ToolTip() As String
    Get

      Dim Result As String = UserDefinedToolTip("Pronouns")

      If Result = "" Then
        Result = XperiosLanguage.GetLanguageString("Pronouns_ToolTip", "Enter Pronouns")
      End If

      Return Result

    End Get
  End Property

#End Region

#Region "PupilID"

  ''' <summary>
  ''' Nullable key. In design mode the getter returns a fixed Guid without touching ItemModel.
  ''' </summary>
  <VSEditor("tblBookingPupil", "PupilID")>
  Public Property PupilID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        ' Returns the model's value when set, otherwise Nothing, so callers get Nothing both for
        ' an unset ID and for a missing model.
        If ItemModel.PupilID.HasValue Then
          Return ItemModel.PupilID
        End If
        Return Nothing
      End If
      Return Nothing
    End Get
    Set
      ' No null guard here, unlike the string fields: Nothing is a valid value that clears the ID.
      If ItemModel IsNot Nothing Then
        Dim OldValue As Guid? = ItemModel.PupilID
        If ChangePropertyValue(ItemModel.PupilID, Value, "PupilID") Then
          RaisePropertyChanged("PupilID")
          ' Visibility in CreateChild mode depends on HasValue, so it is re-announced whenever the
          ' ID changes.
          RaisePropertyChanged("PupilID_Visible")
        End If

        ItemModel.MarkAsModified()

        If Attached Then
          ParentCollection.Modified = True
        End If

        Modified = True

        PropertyModified("PupilID", OldValue, True)

      End If
    End Set

  End Property

  Public ReadOnly Property PupilID_Label() As String
    Get

      Dim Result As String = ""

      If Not UserGetLabelDsc("PupilID", Result) Then
        Result = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
      End If

      Return Result

    End Get
  End Property

  ''' <summary>
  ''' Checkbox view of the ID: checked means the ID has a value.
  ''' </summary>
  Public Property PupilID_IsChecked() As Boolean
    Get
      Return PupilID.HasValue
    End Get
    Set
      Dim OldValue As Boolean = PupilID.HasValue
      ' Unchecking routes through the PupilID setter, so the clear is tracked like any edit.
      ' Checking changes nothing in the data; it only raises the notifications below.
      If Value = False Then
        PupilID = Nothing
      End If
      RaisePropertyChanged("PupilID_IsChecked")
      RaisePropertyChanged("PupilID_Visible")

      ' OldValue is the checked state before the call, not the previous ID.
      PropertyModified("PupilID_IsChecked", OldValue, True)

    End Set
  End Property

  Public ReadOnly Property PupilID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified

          If ViewMode = ViewModeEnum.CreateChild Then
            ' In CreateChild mode the field is hidden until an ID is set.
            Return If(Not PupilID.HasValue, False, True)
          Else
            Return True
          End If

      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property PupilID_ToolTip() As String
    Get

      Dim Result As String = UserDefinedToolTip("PupilID")

      If Result = "" Then
        Result = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
      End If

      Return Result

    End Get
  End Property

#End Region

#Region "PupilPremium"

  ''' <summary>
  ''' Boolean field. The getter gives False both in design mode and when no model is set.
  ''' </summary>
  <VSEditor("tblBookingPupil", "PupilPremium")>
  Public Property PupilPremium As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PupilPremium
      End If

      Return False
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim OldValue As Boolean = ItemModel.PupilPremium
        ' There is no null check because a Boolean cannot be Nothing; every assignment reaches the
        ' model when one is set.
        If ChangePropertyValue(ItemModel.PupilPremium, Value, "PupilPremium") Then
          RaisePropertyChanged("PupilPremium")
        End If
        ItemModel.MarkAsModified()

        If Attached Then
          ParentCollection.Modified = True
        End If

        Modified = True

        PropertyModified("PupilPremium", OldValue, True)
      End If
    End Set

  End Property

  Public ReadOnly Property PupilPremium_Label() As String
    Get

      Dim Result As String = ""

      If Not UserGetLabelDsc("PupilPremium", Result) Then
        Result = XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
      End If

      Return Result

    End Get
  End Property

  Public ReadOnly Property PupilPremium_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilPremium")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified

          ' Both branches return True, so the field shows unless user code returns Hide or a value
          ' outside the three cases.
          If ViewMode = ViewModeEnum.CreateChild Then
            Return True
          Else
            Return True
          End If

      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property PupilPremium_ToolTip() As String
    Get

      Dim Result As String = UserDefinedToolTip("PupilPremium")

      If Result = "" Then
        Result = XperiosLanguage.GetLanguageString("PupilPremium_ToolTip", "Enter Pupil Premium")
      End If

      Return Result

    End Get
  End Property

#End Region

#Region "SchoolID"

  ''' <summary>
  ''' Nullable school key, handled like PupilID.
  ''' </summary>
  <VSEditor("tblBookingPupil", "SchoolID")>
  Public Property SchoolID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.SchoolID.HasValue Then
          Return ItemModel.SchoolID
        End If
        Return Nothing
      End If
      Return Nothing
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim OldValue As Guid? = ItemModel.SchoolID
        ' SchoolID_Visible is raised with the value because CreateChild visibility reads HasValue.
        If ChangePropertyValue(ItemModel.SchoolID, Value, "SchoolID") Then
          RaisePropertyChanged("SchoolID")
          RaisePropertyChanged("SchoolID_Visible")
        End If

        ItemModel.MarkAsModified()

        If Attached Then
          ParentCollection.Modified = True
        End If

        Modified = True

        PropertyModified("SchoolID", OldValue, True)

      End If
    End Set

  End Property

  Public ReadOnly Property SchoolID_Label() As String
    Get

      Dim Result As String = ""

      If Not UserGetLabelDsc("SchoolID", Result) Then
        Result = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
      End If

      Return Result

    End Get
  End Property

  Public Property SchoolID_IsChecked() As Boolean
    Get
      Return SchoolID.HasValue
    End Get
    Set
      Dim OldValue As Boolean = SchoolID.HasValue
      ' Only unchecking acts on the data, clearing SchoolID through its own setter and its
      ' tracking.
      If Value = False Then
        SchoolID = Nothing
      End If
      RaisePropertyChanged("SchoolID_IsChecked")
      RaisePropertyChanged("SchoolID_Visible")

      PropertyModified("SchoolID_IsChecked", OldValue, True)

    End Set
  End Property

  Public ReadOnly Property SchoolID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SchoolID")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified

          If ViewMode = ViewModeEnum.CreateChild Then
            ' Without a user rule, CreateChild mode hides the field while no school is set.
            Return If(Not SchoolID.HasValue, False, True)
          Else
            Return True
          End If

      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property SchoolID_ToolTip() As String
    Get

      Dim Result As String = UserDefinedToolTip("SchoolID")

      If Result = "" Then
        Result = XperiosLanguage.GetLanguageString("SchoolID_ToolTip", "Enter School ID")
      End If

      Return Result

    End Get
  End Property

#End Region

#Region "SchoolStartDate"

  Public ReadOnly Property SchoolStartDate_Formatted() As String
    Get

      Dim Result As String = ""

      ' User code may supply the whole text. Otherwise a set date is formatted as two-digit day,
      ' abbreviated month name and two-digit year, using the current UI culture's month names. A
      ' Nothing date leaves "".
      If Not UserGetFormattedValue("SchoolStartDate", Result) Then
        If SchoolStartDate.HasValue Then
          Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", SchoolStartDate)
        End If
      End If

      Return Result

    End Get
  End Property

  ''' <summary>
  ''' Nullable date. The design-mode value is parsed with CDate, which follows the current culture.
  ''' </summary>
  <VSEditor("tblBookingPupil", "SchoolStartDate")>
  Public Property SchoolStartDate As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.SchoolStartDate.HasValue Then
          Return ItemModel.SchoolStartDate
        End If
        Return Nothing
      End If
      Return Nothing
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim OldValue As Date? = ItemModel.SchoolStartDate
        ' A change alters the date, its formatted text and its visibility, so all three are
        ' announced together.
        If ChangePropertyValue(ItemModel.SchoolStartDate, Value, "SchoolStartDate") Then
          RaisePropertyChanged("SchoolStartDate")
          RaisePropertyChanged("SchoolStartDate_Formatted")
          RaisePropertyChanged("SchoolStartDate_Visible")
        End If

        ItemModel.MarkAsModified()

        If Attached Then
          ParentCollection.Modified = True
        End If

        Modified = True

        PropertyModified("SchoolStartDate", OldValue, True)

      End If
    End Set

  End Property

  Public ReadOnly Property SchoolStartDate_Label() As String
    Get

      Dim Result As String = ""

      If Not UserGetLabelDsc("SchoolStartDate", Result) Then
        Result = XperiosLanguage.GetLanguageString("SchoolStartDate", "School Start Date")
      End If

      Return Result

    End Get
  End Property

  ''' <summary>
  ''' Checkbox view of the date: checked means a date is present.
  ''' </summary>
  Public Property SchoolStartDate_IsChecked() As Boolean
    Get
      Return SchoolStartDate.HasValue
    End Get
    Set
      Dim OldValue As Boolean = SchoolStartDate.HasValue
      ' Unchecking clears the date. Checking always writes today's date at midnight, even over an
      ' existing date. Both go through the SchoolStartDate setter and its tracking.
      If Value = False Then
        SchoolStartDate = Nothing
      Else
        SchoolStartDate = Date.Now.Date
      End If
      RaisePropertyChanged("SchoolStartDate_IsChecked")
      RaisePropertyChanged("SchoolStartDate_Visible")

      PropertyModified("SchoolStartDate_IsChecked", OldValue, True)

    End Set
  End Property

  Public ReadOnly Property SchoolStartDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SchoolStartDate")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified

          If ViewMode = ViewModeEnum.CreateChild Then
            ' In CreateChild mode the field shows only once a date exists.
            Return If(Not SchoolStartDate.HasValue, False, True)
          Else
            Return True
          End If

      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property SchoolStartDate_ToolTip() As String
    Get

      Dim Result As String = UserDefinedToolTip("SchoolStartDate")

      If Result = "" Then
        Result = XperiosLanguage.GetLanguageString("SchoolStartDate_ToolTip", "Enter School Start Date")
      End If

      Return Result

    End Get
  End Property

#End Region

#Region "SchoolYearOffset"

  ''' <summary>
  ''' Integer field. In design mode the getter returns 1.
  ''' </summary>
  <VSEditor("tblBookingPupil", "SchoolYearOffset")>
  Public Property SchoolYearOffset As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.SchoolYearOffset
      End If

      ' Nothing converts to 0 for an Integer, so a missing model reads as offset 0.
      Return Nothing
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim OldValue As Integer = ItemModel.SchoolYearOffset
        If ChangePropertyValue(ItemModel.SchoolYearOffset, Value, "SchoolYearOffset") Then
          RaisePropertyChanged("SchoolYearOffset")
        End If
        ItemModel.MarkAsModified()

        If Attached Then
          ParentCollection.Modified = True
        End If

        Modified = True

        PropertyModified("SchoolYearOffset", OldValue, True)
      End If
    End Set

  End Property

  Public ReadOnly Property SchoolYearOffset_Label() As String
    Get

      Dim Result As String = ""

      If Not UserGetLabelDsc("SchoolYearOffset", Result) Then
        Result = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
      End If

      Return Result

    End Get
  End Property

  Public ReadOnly Property SchoolYearOffset_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SchoolYearOffset")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified

          If ViewMode = ViewModeEnum.CreateChild Then
            ' Comparing an Integer with Nothing compares with 0, so in CreateChild mode offset 0
            ' is hidden while 1 or -1 is shown.
            Return If(SchoolYearOffset = Nothing, False, True)
          Else
            Return True
          End If

      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property SchoolYearOffset_ToolTip() As String
    Get

      Dim Result As String = UserDefinedToolTip("SchoolYearOffset")

      If Result = "" Then
        Result = XperiosLanguage.GetLanguageString("SchoolYearOffset_ToolTip", "Enter School Year Offset")
      End If

      Return Result

    End Get
  End Property

#End Region

#Region "SEND"

  ''' <summary>
  ''' Boolean flag stored in the SEND column, read and written like PupilPremium.
  ''' </summary>
  <VSEditor("tblBookingPupil", "SEND")>
  Public Property SEND As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.SEND
      End If

      Return False
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim OldValue As Boolean = ItemModel.SEND
        If ChangePropertyValue(ItemModel.SEND, Value, "SEND") Then
          RaisePropertyChanged("SEND")
        End If
        ItemModel.MarkAsModified()

        If Attached Then
          ParentCollection.Modified = True
        End If

        Modified = True

        PropertyModified("SEND", OldValue, True)
      End If
    End Set

  End Property

  Public ReadOnly Property SEND_Label() As String
    Get

      Dim Result As String = ""

      If Not UserGetLabelDsc("SEND", Result) Then
        Result = XperiosLanguage.GetLanguageString("SEND", "SEND")
      End If

      Return Result

    End Get
  End Property

  Public ReadOnly Property SEND_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("SEND")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified

          ' Both branches give True, so only user code can hide this flag.
          If ViewMode = ViewModeEnum.CreateChild Then
            Return True
          Else
            Return True
          End If

      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property SEND_ToolTip() As String
    Get

      Dim Result As String = UserDefinedToolTip("SEND")

      If Result = "" Then
        Result = XperiosLanguage.GetLanguageString("SEND_ToolTip", "Enter SEND")
      End If

      Return Result

    End Get
  End Property

#End Region

#Region "ShareContactInfo"

  ''' <summary>
  ''' Boolean flag. It reads False when no model is set and is written whenever a model exists.
  ''' </summary>
  <VSEditor("tblBookingPupil", "ShareContactInfo")>
  Public Property ShareContactInfo As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ShareContactInfo
      End If

      Return False
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim OldValue As Boolean = ItemModel.ShareContactInfo
        If ChangePropertyValue(ItemModel.ShareContactInfo, Value, "ShareContactInfo") Then
          RaisePropertyChanged("ShareContactInfo")
        End If
        ItemModel.MarkAsModified()

        If Attached Then
          ParentCollection.Modified = True
        End If

        Modified = True

        PropertyModified("ShareContactInfo", OldValue, True)
      End If
    End Set

  End Property

  Public ReadOnly Property ShareContactInfo_Label() As String
    Get

      Dim Result As String = ""

      If Not UserGetLabelDsc("ShareContactInfo", Result) Then
        Result = XperiosLanguage.GetLanguageString("ShareContactInfo", "Share Contact Info")
      End If

      Return Result

    End Get
  End Property

  Public ReadOnly Property ShareContactInfo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ShareContactInfo")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified

          ' Shown in every view mode unless user code returns Hide.
          If ViewMode = ViewModeEnum.CreateChild Then
            Return True
          Else
            Return True
          End If

      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ShareContactInfo_ToolTip() As String
    Get

      Dim Result As String = UserDefinedToolTip("ShareContactInfo")

      If Result = "" Then
        Result = XperiosLanguage.GetLanguageString("ShareContactInfo_ToolTip", "Enter Share Contact Info")
      End If

      Return Result

    End Get
  End Property

#End Region

#Region "TimeInCare"

  ''' <summary>
  ''' Free-text field limited to 50 characters.
  ''' </summary>
  <VSEditor("tblBookingPupil", "TimeInCare", MaxLength:=50)>
  Public Property TimeInCare As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(TimeInCare Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.TimeInCare
      End If

      Return Nothing
    End Get
    Set
      ' Nothing is discarded here, while "" is written and tracked.
      If Value IsNot Nothing Then
        If ItemModel IsNot Nothing Then
          Dim OldValue As String = ItemModel.TimeInCare
          If ChangePropertyValue(ItemModel.TimeInCare, Value, "TimeInCare") Then
            RaisePropertyChanged("TimeInCare")
          End If
          ItemModel.MarkAsModified()

          If Attached Then
            ParentCollection.Modified = True
          End If

          Modified = True

          PropertyModified("TimeInCare", OldValue, True)
        End If
      End If
    End Set

  End Property

  Public ReadOnly Property TimeInCare_Label() As String
    Get

      Dim Result As String = ""

      If Not UserGetLabelDsc("TimeInCare", Result) Then
        Result = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
      End If

      Return Result

    End Get
  End Property

  Public ReadOnly Property TimeInCare_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TimeInCare")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified

          If ViewMode = ViewModeEnum.CreateChild Then
            ' In CreateChild mode, Nothing and "" both hide the field through VB string equality.
            Return If(TimeInCare = "", False, True)
          Else
            Return True
          End If

      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property TimeInCare_ToolTip() As String
    Get

      Dim Result As String = UserDefinedToolTip("TimeInCare")

      If Result = "" Then
        Result = XperiosLanguage.GetLanguageString("TimeInCare_ToolTip", "Enter Time In Care")
      End If

      Return Result

    End Get
  End Property

#End Region

#Region "YoungCarer"

  ''' <summary>
  ''' Boolean flag handled like SEND.
  ''' </summary>
  <VSEditor("tblBookingPupil", "YoungCarer")>
  Public Property YoungCarer As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.YoungCarer
      End If

      Return False
    End Get
    Set
      If ItemModel IsNot Nothing Then
        Dim OldValue As Boolean = ItemModel.YoungCarer
        If ChangePropertyValue(ItemModel.YoungCarer, Value, "YoungCarer") Then
          RaisePropertyChanged("YoungCarer")
        End If
        ItemModel.MarkAsModified()

        If Attached Then
          ParentCollection.Modified = True
        End If

        Modified = True

        PropertyModified("YoungCarer", OldValue, True)
      End If
    End Set

  End Property

  Public ReadOnly Property YoungCarer_Label() As String
    Get

      Dim Result As String = ""

      If Not UserGetLabelDsc("YoungCarer", Result) Then
        Result = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
      End If

      Return Result

    End Get
  End Property

  Public ReadOnly Property YoungCarer_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("YoungCarer")
        Case CheckVisibilityEnum.Hide
          Return False
        Case CheckVisibilityEnum.Show
          Return True
        Case CheckVisibilityEnum.Notspecified

          ' Both branches return True, so visibility rests only on user code.
          If ViewMode = ViewModeEnum.CreateChild Then
            Return True
          Else
            Return True
          End If

      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property YoungCarer_ToolTip() As String
    Get

      Dim Result As String = UserDefinedToolTip("YoungCarer")

      If Result = "" Then
        Result = XperiosLanguage.GetLanguageString("YoungCarer_ToolTip", "Enter Young Carer")
      End If

      Return Result

    End Get
  End Property

#End Region

  ''' <summary>
  ''' Delegates to the parent collection and yields Nothing when the item has no collection.
  ''' </summary>
  Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
    Get
      Return ParentCollection?.RootViewModel
    End Get
  End Property

  ''' <summary>
  ''' Attach adds this item to the collection's VmList. When Attach is True, ParentCollection must
  ''' not be Nothing, because VmList is reached without a null check.
  ''' </summary>
  Public Sub New(ParentCollection As BookingPupilViewModelCollection, Attach As Boolean, ItemModel As Core.IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
    MyBase.New
    Me.ParentListCollection = ParentCollection

    ' The parent view model is inherited from the collection. It stays Nothing when no collection
    ' is given.
    Me.ParentViewModel = ParentCollection?.ParentViewModel

    Me.ItemModelBase = ItemModel
    Me.LKViewModel = LKViewModel
    Me.Attached = Attach
    Me.ComplexViewModel = ComplexViewModel
    ' Adding happens after every field is assigned, so the list never holds a half-built item.
    If Attach Then
      Me.ParentCollection.VmList.Add(Me)
    End If
    MyBase.ItemTypeDsc = "BookingPupils"
    ' Called last, after ItemTypeDsc and all links are set, so initialisation sees the complete
    ' state.
    InitialiseViewModel()
  End Sub

#Region "LookupShortcuts"
#Region "GenderLK"

  ''' <summary>
  ''' Items in a collection share the collection's gender list. The local m_GenderLK is used only
  ''' when there is no collection.
  ''' </summary>
  Public Property GenderLK As List(Of LKGenderViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.GenderLK
      End If

      Return m_GenderLK
    End Get
    Set
      ' The setter writes only m_GenderLK. While a collection is present, the getter keeps
      ' returning the collection's list. A change raises "Gender".
      If ChangePropertyValue(m_GenderLK, Value, "") Then
        RaisePropertyChanged("Gender")
      End If
    End Set
  End Property

  Public ReadOnly Property AvailableGenderLK() As List(Of LKGenderViewModel)
    Get
      ' A list from GetAvailableLK takes priority and is returned as a new List via ToList.
      Dim Result As IEnumerable(Of LKGenderViewModel) = GetAvailableLK(Of LKGenderViewModel)()
      If Result IsNot Nothing Then Return Result.ToList
      ' Otherwise the shared GenderLK is passed through FilterLookup under the name "Gender". With
      ' neither source available the result is Nothing.
      If GenderLK IsNot Nothing Then Return FilterLookup("Gender", GenderLK)
      Return Nothing
    End Get
  End Property

#End Region
#End Region

End Class
