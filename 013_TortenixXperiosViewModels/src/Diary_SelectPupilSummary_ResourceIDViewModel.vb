' Exposes one row of a resource-assignment list as bindable properties over a model object held by
' the base class: the resource, its group and type, a reference, make and location, four dates and
' several linking IDs. The constructor links the row to its owning collection and, when asked,
' appends the row to that collection's list before base initialisation runs. Each column follows
' one pattern. A value property reads from and writes to ItemModel, using ChangePropertyValue and
' change notifications. Label, Visible and ToolTip properties first ask base-class user hooks and
' only then fall back to language strings or view-mode rules, and each date column adds a
' Formatted string that is re-notified whenever its date changes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class Diary_SelectPupilSummary_ResourceIDViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Builds a row. Outside design mode it records the owning collection in the base class, and
    ''' with Attach True the row also adds itself to the parent's VmList. A row created with Attach
    ''' False is not in that list unless a caller adds it.
    ''' </summary>
    Public Sub New(ParentCollection As Diary_SelectPupilSummary_ResourceIDViewModelCollection,
                   Attach As Boolean)

        ' In design mode no parent is stored, Attached keeps its base default and no list is
        ' touched, so a designer instance needs no collection.
        If Not Bootstrapper.IsDesignMode Then
            ' Must come before the Add below, because ParentCollection reads ParentListCollection
            ' back through a cast. Reversed, Me.ParentCollection would not yet refer to the
            ' collection passed in.
            ParentListCollection = ParentCollection
            Attached = Attach
            ' The row joins the parent's list inside the constructor, before InitialiseViewModel,
            ' so the list already holds it while initialisation runs. A Nothing ParentCollection
            ' with Attach True fails on this line.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' Set before InitialiseViewModel, so the type description is already in place when base
        ' initialisation runs.
        ItemTypeDsc = "Diary_SelectPupilSummary_ResourceIDs"
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Typed view of the base-class ParentListCollection. The CType throws if the stored collection
    ''' is of another type and yields Nothing when nothing was stored.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As Diary_SelectPupilSummary_ResourceIDViewModelCollection
        Get
            Return CType(ParentListCollection, Diary_SelectPupilSummary_ResourceIDViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed access to the base ItemModelBase. Reading casts, throwing on a different model type
    ''' and giving Nothing when unset; writing stores straight into the base. Every value property
    ''' below reads and writes whatever object is assigned here.
    ''' </summary>
    Public Property ItemModel As Diary_SelectPupilSummary_ResourceIDModel
        Get
            Return CType(ItemModelBase, Diary_SelectPupilSummary_ResourceIDModel)
        End Get
        Set
            ItemModelBase = Value
        End Set
    End Property

#Region "PROPERTIES"
    ''' <summary>
    ''' A user formatting hook gets first say. Only when it returns False is the date formatted as
    ''' two-digit day, abbreviated month name and two-digit year, with the month name taken from the
    ''' current UI culture.
    ''' </summary>
    Public ReadOnly Property DateAssigned_Formatted As String

        Get

            Dim myStringValue = ""

            If Not UserGetFormattedValue("DateAssigned", myStringValue) Then
                ' DateAssigned is not nullable, so with no model this formats the default Date
                ' value instead of returning an empty string as the nullable date columns do.
                myStringValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateAssigned)
            End If

            Return myStringValue
        End Get
    End Property

    ''' <summary>
    ''' Tagged with the table and column the value maps to. The getter returns a fixed date in
    ''' design mode before touching ItemModel, so a designer preview works without a model.
    ''' </summary>
    <VSEditor("tblResourceAssignment",
              "DateAssigned")>
    Public Property DateAssigned As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.DateAssigned
            Else
                ' Returning Nothing from a Date property yields Date.MinValue, the value
                ' DateAssigned_Visible tests for in Create mode.
                Return Nothing
            End If
        End Get
        Set(value As Date)
            ' With no model the assignment is silently dropped and no notification is raised.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.DateAssigned
                ' ChangePropertyValue receives the model property, the new value and the column
                ' name, and notifications follow only when it returns True. The Formatted text is
                ' derived from this date, so it is notified as well, or bound displays would keep
                ' showing the old string.
                If ChangePropertyValue(ItemModel.DateAssigned, value, "DateAssigned") Then
                    RaisePropertyChanged("DateAssigned")
                    RaisePropertyChanged("DateAssigned_Formatted")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user label hook wins when it returns True. Otherwise the language lookup uses key
    ''' DateAssigned, with the English text given as its fallback.
    ''' </summary>
    Public ReadOnly Property DateAssigned_Label As String
        Get

            Dim myStringValue = ""
            If Not UserGetLabelDsc("DateAssigned", myStringValue) Then
                myStringValue = XperiosLanguage.GetLanguageString("DateAssigned", "Date Assigned")
            End If

            Return myStringValue
        End Get
    End Property

    ''' <summary>
    ''' Decides visibility in two stages. An explicit Hide or Show from the user hook is final. With
    ''' Notspecified, Create mode shows the field only once it holds a value, and every other view
    ''' mode shows it.
    ''' </summary>
    Public ReadOnly Property DateAssigned_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("DateAssigned")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            ' Worked case: a new row in Create mode with no model reads
                            ' DateAssigned as Date.MinValue, so the field stays hidden until a
                            ' real date is set.
                            If Me.DateAssigned = DateTime.MinValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select

            ' Reached only when the hook returns a value other than the three handled above, and
            ' the field is then hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Uses the user-defined tooltip if there is one. When the hook gives an empty string, or
    ''' Nothing, since VB's = treats Nothing as "", the language entry keyed with the _ToolTip
    ''' suffix is used.
    ''' </summary>
    Public ReadOnly Property DateAssigned_ToolTip As String
        Get
            Dim myReturnStr = UserDefinedToolTip("DateAssigned")
            If myReturnStr = "" Then myReturnStr = XperiosLanguage.GetLanguageString("DateAssigned_ToolTip", "Enter Date Assigned")
            Return myReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Same hook-first order as DateAssigned_Formatted, but a missing DateProvided gives an empty
    ''' string instead of a formatted default date.
    ''' </summary>
    Public ReadOnly Property DateProvided_Formatted As String

        Get

            Dim myStringValue = ""

            If Not UserGetFormattedValue("DateProvided", myStringValue) Then
                If DateProvided.HasValue Then
                    ' String.Format receives the nullable itself. Boxing yields the underlying
                    ' Date, so the dd-MMM-yy pattern applies as for a plain date.
                    myStringValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateProvided)
                End If
            End If

            Return myStringValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable date column. The getter returns the model's value or Nothing, and design mode
    ''' returns a fixed date so the designer shows formatted text.
    ''' </summary>
    <VSEditor("tblResourceAssignment",
              "DateProvided")>
    Public Property DateProvided As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                ' Both inner branches give the same result, so Nothing reaches callers both when
                ' the model is absent and when the model's date is unset.
                If ItemModel.DateProvided IsNot Nothing Then
                    Return ItemModel.DateProvided
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.DateProvided
                ' Assigning Nothing is accepted here, unlike the string columns, so a provided
                ' date can be cleared. The Formatted notification then turns the displayed text
                ' blank.
                If ChangePropertyValue(ItemModel.DateProvided, value, "DateProvided") Then
                    RaisePropertyChanged("DateProvided")
                    RaisePropertyChanged("DateProvided_Formatted")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Defaults to the text Date Provided when neither a user label nor a language entry overrides
    ''' it.
    ''' </summary>
    Public ReadOnly Property DateProvided_Label As String
        Get

            Dim myStringValue = ""
            If Not UserGetLabelDsc("DateProvided", myStringValue) Then
                myStringValue = XperiosLanguage.GetLanguageString("DateProvided", "Date Provided")
            End If

            Return myStringValue
        End Get
    End Property

    ''' <summary>
    ''' Works like DateAssigned_Visible, except that no value means Nothing rather than
    ''' Date.MinValue. For example, Create mode with DateProvided unset returns False, and setting
    ''' any date makes it True.
    ''' </summary>
    Public ReadOnly Property DateProvided_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("DateProvided")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            If Me.DateProvided Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Uses the user hook first, then the language key DateProvided_ToolTip with an English
    ''' default.
    ''' </summary>
    Public ReadOnly Property DateProvided_ToolTip As String
        Get
            Dim myReturnStr = UserDefinedToolTip("DateProvided")
            If myReturnStr = "" Then myReturnStr = XperiosLanguage.GetLanguageString("DateProvided_ToolTip", "Enter Date Provided")
            Return myReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Display text for the due date: empty while there is no due date, otherwise the hook's output
    ''' or the dd-MMM-yy culture format.
    ''' </summary>
    Public ReadOnly Property DateReturnDue_Formatted As String

        Get

            Dim myStringValue = ""

            If Not UserGetFormattedValue("DateReturnDue", myStringValue) Then
                If DateReturnDue.HasValue Then
                    myStringValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateReturnDue)
                End If
            End If

            Return myStringValue
        End Get
    End Property

    ''' <summary>
    ''' Comes from the same assignment table as the other dates. It follows the nullable pattern, so
    ''' a due date can be cleared by assigning Nothing.
    ''' </summary>
    <VSEditor("tblResourceAssignment",
              "DateReturnDue")>
    Public Property DateReturnDue As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.DateReturnDue IsNot Nothing Then
                    Return ItemModel.DateReturnDue
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.DateReturnDue
                ' A successful change also re-notifies DateReturnDue_Formatted, keeping the
                ' displayed due date in step with the stored one.
                If ChangePropertyValue(ItemModel.DateReturnDue, value, "DateReturnDue") Then
                    RaisePropertyChanged("DateReturnDue")
                    RaisePropertyChanged("DateReturnDue_Formatted")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for the due-date column, defaulting to Date Return Due.
    ''' </summary>
    Public ReadOnly Property DateReturnDue_Label As String
        Get

            Dim myStringValue = ""
            If Not UserGetLabelDsc("DateReturnDue", myStringValue) Then
                myStringValue = XperiosLanguage.GetLanguageString("DateReturnDue", "Date Return Due")
            End If

            Return myStringValue
        End Get
    End Property

    ''' <summary>
    ''' In Create mode the field is hidden until a due date exists. A Hide or Show from the hook
    ''' overrides that in every view mode.
    ''' </summary>
    Public ReadOnly Property DateReturnDue_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("DateReturnDue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            If Me.DateReturnDue Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The tooltip falls back to the language key DateReturnDue_ToolTip when the hook supplies
    ''' nothing.
    ''' </summary>
    Public ReadOnly Property DateReturnDue_ToolTip As String
        Get
            Dim myReturnStr = UserDefinedToolTip("DateReturnDue")
            If myReturnStr = "" Then myReturnStr = XperiosLanguage.GetLanguageString("DateReturnDue_ToolTip", "Enter Date Return Due")
            Return myReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Display text for the returned date. It stays blank while the date is unset, which also
    ''' covers rows without a model.
    ''' </summary>
    Public ReadOnly Property DateReturned_Formatted As String

        Get

            Dim myStringValue = ""

            If Not UserGetFormattedValue("DateReturned", myStringValue) Then
                If DateReturned.HasValue Then
                    myStringValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateReturned)
                End If
            End If

            Return myStringValue
        End Get
    End Property

    ''' <summary>
    ''' Nullable returned date. The setter ignores assignments while no model is attached, so a
    ''' value set then is lost instead of stored.
    ''' </summary>
    <VSEditor("tblResourceAssignment",
              "DateReturned")>
    Public Property DateReturned As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.DateReturned IsNot Nothing Then
                    Return ItemModel.DateReturned
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.DateReturned
                ' Notifies the date and its Formatted text together, only after
                ' ChangePropertyValue reports a change.
                If ChangePropertyValue(ItemModel.DateReturned, value, "DateReturned") Then
                    RaisePropertyChanged("DateReturned")
                    RaisePropertyChanged("DateReturned_Formatted")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for the returned date, with default text Date Returned.
    ''' </summary>
    Public ReadOnly Property DateReturned_Label As String
        Get

            Dim myStringValue = ""
            If Not UserGetLabelDsc("DateReturned", myStringValue) Then
                myStringValue = XperiosLanguage.GetLanguageString("DateReturned", "Date Returned")
            End If

            Return myStringValue
        End Get
    End Property

    ''' <summary>
    ''' Create mode hides this field while DateReturned is Nothing. Other view modes show it unless
    ''' the hook says Hide.
    ''' </summary>
    Public ReadOnly Property DateReturned_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("DateReturned")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            If Me.DateReturned Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the returned date, taking the hook first and the language entry second.
    ''' </summary>
    Public ReadOnly Property DateReturned_ToolTip As String
        Get
            Dim myReturnStr = UserDefinedToolTip("DateReturned")
            If myReturnStr = "" Then myReturnStr = XperiosLanguage.GetLanguageString("DateReturned_ToolTip", "Enter Date Returned")
            Return myReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid from the diary table. With no model the getter yields the default Guid, so
    ''' callers cannot tell a missing model from a stored default value.
    ''' </summary>
    <VSEditor("tblDiary",
              "DiaryID")>
    Public Property DiaryID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.DiaryID
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.DiaryID
                ' Only DiaryID itself is notified, since no Formatted property derives from it.
                If ChangePropertyValue(ItemModel.DiaryID, value, "DiaryID") Then
                    RaisePropertyChanged("DiaryID")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property DiaryID_Label As String
        Get

            Dim myStringValue = ""
            If Not UserGetLabelDsc("DiaryID", myStringValue) Then
                myStringValue = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            End If

            Return myStringValue
        End Get
    End Property

    ''' <summary>
    ''' Unlike most columns, Notspecified shows DiaryID in every view mode, Create included,
    ''' whatever its value. Only an explicit Hide from the hook hides it.
    ''' </summary>
    Public ReadOnly Property DiaryID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("DiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vm = Me.ViewMode
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The tooltip key is DiaryID_ToolTip, following the same suffix rule as every other column.
    ''' </summary>
    Public ReadOnly Property DiaryID_ToolTip As String
        Get
            Dim myReturnStr = UserDefinedToolTip("DiaryID")
            If myReturnStr = "" Then myReturnStr = XperiosLanguage.GetLanguageString("DiaryID_ToolTip", "Enter Diary ID")
            Return myReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from the assignment table. It reads as Nothing both when unset and when no
    ''' model exists.
    ''' </summary>
    <VSEditor("tblResourceAssignment",
              "HireID")>
    Public Property HireID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.HireID IsNot Nothing Then
                    Return ItemModel.HireID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Nothing is an accepted assignment here, so a hire link can be removed through this
            ' setter.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.HireID
                If ChangePropertyValue(ItemModel.HireID, value, "HireID") Then
                    RaisePropertyChanged("HireID")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for HireID, defaulting to Hire ID.
    ''' </summary>
    Public ReadOnly Property HireID_Label As String
        Get

            Dim myStringValue = ""
            If Not UserGetLabelDsc("HireID", myStringValue) Then
                myStringValue = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If

            Return myStringValue
        End Get
    End Property

    ''' <summary>
    ''' Create mode hides HireID while it is Nothing and shows it once any value is present.
    ''' </summary>
    Public ReadOnly Property HireID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            If Me.HireID Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The tooltip falls back to the language entry HireID_ToolTip.
    ''' </summary>
    Public ReadOnly Property HireID_ToolTip As String
        Get
            Dim myReturnStr = UserDefinedToolTip("HireID")
            If myReturnStr = "" Then myReturnStr = XperiosLanguage.GetLanguageString("HireID_ToolTip", "Enter Hire ID")
            Return myReturnStr
        End Get
    End Property

    ''' <summary>
    ''' String column whose attribute records a maximum length of 30. This setter passes the string
    ''' to ChangePropertyValue unchanged.
    ''' </summary>
    <VSEditor("tblResource",
              "LocationSection",
              MaxLength:=30)>
    Public Property LocationSection As String
        Get
            ' Design mode returns fixed marker text. Because that text is not empty, the field is
            ' visible in Create-mode previews.
            If Bootstrapper.IsDesignMode Then Return "(LocationSection Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.LocationSection
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely: the model keeps its old text and no
            ' notification fires. To clear the field, assign an empty string.
            If value IsNot Nothing AndAlso
               ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.LocationSection
                If ChangePropertyValue(ItemModel.LocationSection, value, "LocationSection") Then
                    RaisePropertyChanged("LocationSection")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for LocationSection, defaulting to Location Section.
    ''' </summary>
    Public ReadOnly Property LocationSection_Label As String
        Get

            Dim myStringValue = ""
            If Not UserGetLabelDsc("LocationSection", myStringValue) Then
                myStringValue = XperiosLanguage.GetLanguageString("LocationSection", "Location Section")
            End If

            Return myStringValue
        End Get
    End Property

    Public ReadOnly Property LocationSection_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("LocationSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            ' VB's = treats Nothing as equal to "", so Create mode hides the field
                            ' when the text is empty, when it is Nothing and when no model exists.
                            If Me.LocationSection = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for LocationSection, hook first.
    ''' </summary>
    Public ReadOnly Property LocationSection_ToolTip As String
        Get
            Dim myReturnStr = UserDefinedToolTip("LocationSection")
            If myReturnStr = "" Then myReturnStr = XperiosLanguage.GetLanguageString("LocationSection_ToolTip", "Enter Location Section")
            Return myReturnStr
        End Get
    End Property

    ''' <summary>
    ''' String column from the resource table, with attribute maximum length 50.
    ''' </summary>
    <VSEditor("tblResource",
              "Make",
              MaxLength:=50)>
    Public Property Make As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Make Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.Make
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with LocationSection, only a non-Nothing value with a model present reaches
            ' ChangePropertyValue.
            If value IsNot Nothing AndAlso
               ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Make
                If ChangePropertyValue(ItemModel.Make, value, "Make") Then
                    RaisePropertyChanged("Make")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Both the language key and the default text are Make.
    ''' </summary>
    Public ReadOnly Property Make_Label As String
        Get

            Dim myStringValue = ""
            If Not UserGetLabelDsc("Make", myStringValue) Then
                myStringValue = XperiosLanguage.GetLanguageString("Make", "Make")
            End If

            Return myStringValue
        End Get
    End Property

    ''' <summary>
    ''' Follows the same two-stage rule as LocationSection_Visible, using Make as the value tested.
    ''' </summary>
    Public ReadOnly Property Make_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Make")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            ' Worked case: a new row whose Make was never set reads as Nothing,
                            ' compares equal to "" and is hidden. Typing any character makes it
                            ' visible.
                            If Me.Make = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The tooltip falls back to language key Make_ToolTip.
    ''' </summary>
    Public ReadOnly Property Make_ToolTip As String
        Get
            Dim myReturnStr = UserDefinedToolTip("Make")
            If myReturnStr = "" Then myReturnStr = XperiosLanguage.GetLanguageString("Make_ToolTip", "Enter Make")
            Return myReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Reference string from the resource table, with attribute maximum length 20. Its setter
    ''' ignores Nothing in the same way as the other string columns.
    ''' </summary>
    <VSEditor("tblResource",
              "RefID",
              MaxLength:=20)>
    Public Property RefID As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RefID Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.RefID
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso
               ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.RefID
                If ChangePropertyValue(ItemModel.RefID, value, "RefID") Then
                    RaisePropertyChanged("RefID")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for RefID, defaulting to Ref ID.
    ''' </summary>
    Public ReadOnly Property RefID_Label As String
        Get

            Dim myStringValue = ""
            If Not UserGetLabelDsc("RefID", myStringValue) Then
                myStringValue = XperiosLanguage.GetLanguageString("RefID", "Ref ID")
            End If

            Return myStringValue
        End Get
    End Property

    Public ReadOnly Property RefID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("RefID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            ' An empty or Nothing RefID hides the field in Create mode, following
                            ' the VB string comparison rule.
                            If Me.RefID = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for RefID, with the language key RefID_ToolTip as fallback.
    ''' </summary>
    Public ReadOnly Property RefID_ToolTip As String
        Get
            Dim myReturnStr = UserDefinedToolTip("RefID")
            If myReturnStr = "" Then myReturnStr = XperiosLanguage.GetLanguageString("RefID_ToolTip", "Enter Ref ID")
            Return myReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid from the assignment table. Like DiaryID, it reads as the default Guid when
    ''' no model is attached.
    ''' </summary>
    <VSEditor("tblResourceAssignment",
              "ResourceAssignment")>
    Public Property ResourceAssignment As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ResourceAssignment
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.ResourceAssignment
                If ChangePropertyValue(ItemModel.ResourceAssignment, value, "ResourceAssignment") Then
                    RaisePropertyChanged("ResourceAssignment")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for ResourceAssignment, defaulting to Resource Assignment.
    ''' </summary>
    Public ReadOnly Property ResourceAssignment_Label As String
        Get

            Dim myStringValue = ""
            If Not UserGetLabelDsc("ResourceAssignment", myStringValue) Then
                myStringValue = XperiosLanguage.GetLanguageString("ResourceAssignment", "Resource Assignment")
            End If

            Return myStringValue
        End Get
    End Property

    ''' <summary>
    ''' Like DiaryID_Visible, Notspecified shows this column in every view mode regardless of its
    ''' value.
    ''' </summary>
    Public ReadOnly Property ResourceAssignment_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceAssignment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vm = Me.ViewMode
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for ResourceAssignment, hook first, then the language entry.
    ''' </summary>
    Public ReadOnly Property ResourceAssignment_ToolTip As String
        Get
            Dim myReturnStr = UserDefinedToolTip("ResourceAssignment")
            If myReturnStr = "" Then myReturnStr = XperiosLanguage.GetLanguageString("ResourceAssignment_ToolTip", "Enter Resource Assignment")
            Return myReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Resource description from the resource table, with attribute maximum length 100.
    ''' </summary>
    <VSEditor("tblResource",
              "ResourceDsc",
              MaxLength:=100)>
    Public Property ResourceDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ResourceDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso
               ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.ResourceDsc
                If ChangePropertyValue(ItemModel.ResourceDsc, value, "ResourceDsc") Then
                    RaisePropertyChanged("ResourceDsc")
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceDsc_Label As String
        Get

            Dim myStringValue = ""
            If Not UserGetLabelDsc("ResourceDsc", myStringValue) Then
                ' The default label is Resource, not the property name, when no user label or
                ' language entry overrides it.
                myStringValue = XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
            End If

            Return myStringValue
        End Get
    End Property

    ''' <summary>
    ''' Create mode hides the description while it is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property ResourceDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            If Me.ResourceDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The tooltip default matches the label wording, Enter Resource.
    ''' </summary>
    Public ReadOnly Property ResourceDsc_ToolTip As String
        Get
            Dim myReturnStr = UserDefinedToolTip("ResourceDsc")
            If myReturnStr = "" Then myReturnStr = XperiosLanguage.GetLanguageString("ResourceDsc_ToolTip", "Enter Resource")
            Return myReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Group description drawn from the resource-group table rather than the resource table. It is
    ''' still written back through the same ItemModel.
    ''' </summary>
    <VSEditor("tblResourceGroup",
              "ResourceGroupDsc",
              MaxLength:=100)>
    Public Property ResourceGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceGroupDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ResourceGroupDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso
               ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.ResourceGroupDsc
                If ChangePropertyValue(ItemModel.ResourceGroupDsc, value, "ResourceGroupDsc") Then
                    RaisePropertyChanged("ResourceGroupDsc")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Defaults to Resource Group as its label.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc_Label As String
        Get

            Dim myStringValue = ""
            If Not UserGetLabelDsc("ResourceGroupDsc", myStringValue) Then
                myStringValue = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If

            Return myStringValue
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Create mode until a group description is present.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            If Me.ResourceGroupDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for the group description, falling back to ResourceGroupDsc_ToolTip.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc_ToolTip As String
        Get
            Dim myReturnStr = UserDefinedToolTip("ResourceGroupDsc")
            If myReturnStr = "" Then myReturnStr = XperiosLanguage.GetLanguageString("ResourceGroupDsc_ToolTip", "Enter Resource Group")
            Return myReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid from the resource table. Assigning Nothing is passed through to
    ''' ChangePropertyValue, unlike the string columns.
    ''' </summary>
    <VSEditor("tblResource",
              "ResourceID")>
    Public Property ResourceID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.ResourceID IsNot Nothing Then
                    Return ItemModel.ResourceID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.ResourceID
                If ChangePropertyValue(ItemModel.ResourceID, value, "ResourceID") Then
                    RaisePropertyChanged("ResourceID")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label for ResourceID, defaulting to Resource ID.
    ''' </summary>
    Public ReadOnly Property ResourceID_Label As String
        Get

            Dim myStringValue = ""
            If Not UserGetLabelDsc("ResourceID", myStringValue) Then
                myStringValue = XperiosLanguage.GetLanguageString("ResourceID", "Resource ID")
            End If

            Return myStringValue
        End Get
    End Property

    ''' <summary>
    ''' In Create mode shown only once a resource is linked, that is, once ResourceID is not
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property ResourceID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            If Me.ResourceID Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for ResourceID, with the hook taking priority.
    ''' </summary>
    Public ReadOnly Property ResourceID_ToolTip As String
        Get
            Dim myReturnStr = UserDefinedToolTip("ResourceID")
            If myReturnStr = "" Then myReturnStr = XperiosLanguage.GetLanguageString("ResourceID_ToolTip", "Enter Resource ID")
            Return myReturnStr
        End Get
    End Property

    ''' <summary>
    ''' Type description from the resource-type table, with attribute maximum length 100. It follows
    ''' the string pattern, so Nothing assignments are ignored.
    ''' </summary>
    <VSEditor("tblResourceType",
              "ResourceTypeDsc",
              MaxLength:=100)>
    Public Property ResourceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceTypeDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ResourceTypeDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso
               ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.ResourceTypeDsc
                If ChangePropertyValue(ItemModel.ResourceTypeDsc, value, "ResourceTypeDsc") Then
                    RaisePropertyChanged("ResourceTypeDsc")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Defaults to Resource Type as its label.
    ''' </summary>
    Public ReadOnly Property ResourceTypeDsc_Label As String
        Get

            Dim myStringValue = ""
            If Not UserGetLabelDsc("ResourceTypeDsc", myStringValue) Then
                myStringValue = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If

            Return myStringValue
        End Get
    End Property

    ''' <summary>
    ''' Create mode hides the type until its description is non-empty.
    ''' </summary>
    Public ReadOnly Property ResourceTypeDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ResourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Create
                            If Me.ResourceTypeDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The tooltip uses language key ResourceTypeDsc_ToolTip when the hook gives an empty result.
    ''' </summary>
    Public ReadOnly Property ResourceTypeDsc_ToolTip As String
        Get
            Dim myReturnStr = UserDefinedToolTip("ResourceTypeDsc")
            If myReturnStr = "" Then myReturnStr = XperiosLanguage.GetLanguageString("ResourceTypeDsc_ToolTip", "Enter Resource Type")
            Return myReturnStr
        End Get
    End Property

#End Region

End Class
