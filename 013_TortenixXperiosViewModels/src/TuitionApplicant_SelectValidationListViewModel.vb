' Presents one tuition-applicant list row to bindable UI code as properties over a
' TuitionApplicant_SelectValidationListModel. Each model field gets a value property plus derived
' _Label, _Visible and _ToolTip properties, and some fields also get _Formatted or _IsChecked.
' Reads go through ItemModel, which is the base class's ItemModelBase, and return fixed
' placeholders while Bootstrapper.IsDesignMode is set. Each model-backed setter runs the same
' sequence: capture the old value, hand the assignment to ChangePropertyValue, raise notifications
' only when that reports a change, set the modified flags on the model, the parent collection and
' the row, then report through PropertyModified. Labels, tooltips, formatting and visibility each
' ask a user hook first and use built-in text or rules only when the hook declines.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Row view model for one entry of a TuitionApplicant_SelectValidationListViewModelCollection.
''' Shared state such as ParentListCollection, Attached, Modified, ViewMode and ItemModelBase comes
''' from ListItemBaseViewModel. This class adds typed accessors over that state and a binding group
''' for each model field.
''' </summary>
Public Class TuitionApplicant_SelectValidationListViewModel
  Inherits ListItemBaseViewModel

#Region "ParentConverter"
  ''' <summary>
  ''' Typed view of the base class's ParentListCollection, converted implicitly by VB, so a
  ''' collection of another type stored there fails the conversion at runtime. It stays unset for
  ''' rows built in design mode, which is why the parent converter properties at the end of the
  ''' class check it for Nothing before using it.
  ''' </summary>
  Public ReadOnly Property ParentCollection As TuitionApplicant_SelectValidationListViewModelCollection
    Get
      Return ParentListCollection
    End Get
  End Property
#End Region

#Region "Class Constructors"
  ''' <summary>
  ''' Wires the row to its collection, then initialises it. Attach controls two things: whether the
  ''' row joins the collection's VmList now, and whether later edits set the collection's Modified
  ''' flag through the Attached field. In design mode the parent wiring is skipped, so
  ''' ParentCollection remains Nothing.
  ''' </summary>
  Public Sub New(ParentCollection As TuitionApplicant_SelectValidationListViewModelCollection, Attach As Boolean)
    If Not Bootstrapper.IsDesignMode Then
      ' ParentListCollection must be assigned before the Attach branch, because ParentCollection
      ' reads it back to reach VmList.
      ParentListCollection = ParentCollection
      ' Each setter reads this flag to decide whether to push Modified up to ParentCollection, so
      ' a detached row keeps its edits to itself.
      Attached = Attach

      If Attach Then
        ' The row registers itself here, so a row created with Attach True is already in the
        ' collection's list when New returns.
        Me.ParentCollection.VmList.Add(Me)
      End If
    End If

    ' Set before InitialiseViewModel and DefineMenuToolBar run, so both calls see this list's item
    ' type description.
    ItemTypeDsc = "TuitionApplicant_SelectValidationLists"

    ' This setup runs in normal and design mode alike. The constructor has not assigned
    ' ItemModelBase at this point, so no model is attached yet when it runs.
    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

#End Region
#Region "Design Mode Constructors"
  ''' <summary>
  ''' Builds a sample row for designers: a new view model over a new collection, paired with a new,
  ''' empty model. Nothing is cached, so each read of this property creates a new set of objects.
  ''' </summary>
  Public Shared ReadOnly Property TuitionApplicant_SelectValidationListViewModel_DesignMode As TuitionApplicant_SelectValidationListViewModel
    Get
      ' ** Create ViewModel **
      Dim ItemViewModel As TuitionApplicant_SelectValidationListViewModel
      ' Attach is True here, but the constructor adds the row to the collection's VmList only when
      ' design mode is off.
      ItemViewModel = New TuitionApplicant_SelectValidationListViewModel(New TuitionApplicant_SelectValidationListViewModelCollection, True)

      ' ** Create Related Model **
      Dim itemModel As New TuitionApplicant_SelectValidationListModel

      ' ** Assign the Model to ViewModel **
      ItemViewModel.ItemModelBase = itemModel

      Return ItemViewModel
    End Get
  End Property
#End Region
#Region "Model Converter"
  ''' <summary>
  ''' Typed alias for ItemModelBase, converted implicitly in both directions. Outside design mode,
  ''' each value getter and setter checks it for Nothing: getters then return a default, and setters
  ''' return without changing anything or setting any flag.
  ''' </summary>
  Public Property ItemModel As TuitionApplicant_SelectValidationListModel
    Get
      Return ItemModelBase
    End Get
    Set(ByVal value As TuitionApplicant_SelectValidationListModel)
      ItemModelBase = value
    End Set
  End Property
#End Region

#Region "Model Property Bind : ActivityDsc"
  '''<summary>
  ''' Bind ViewModel to Model ActivityDsc Property
  ''' </summary>    
  <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
  Public Property ActivityDsc As String
    Get
      ' Designer previews get fixed text so the layout has something to show. The model is not
      ' read in this branch, even if one is attached.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(ActivityDsc Value)"
      Else
        ' Returns Nothing when no model is attached. ActivityDsc_Visible treats that the same as
        ' an empty description.
        Return If(ItemModel Is Nothing, Nothing, ItemModel.ActivityDsc)
      End If
    End Get
    Set(ByVal Value As String)
      ' A Nothing value is dropped rather than stored, so the description can only be blanked by
      ' assigning an empty string. With no model there is nowhere to write, so the flags are left
      ' alone too.
      If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property

      ' Read before ChangePropertyValue runs, so PropertyModified can still be given the previous
      ' value after the model has been updated.
      Dim OldKeyFieldValue As String = ItemModel.ActivityDsc
      Dim PropertyChanged As Boolean

      ' ChangePropertyValue receives the model property, the new value and the property name. Its
      ' Boolean result is the only thing that decides whether the notification below fires.
      PropertyChanged = Me.ChangePropertyValue(ItemModel.ActivityDsc, Value, "ActivityDsc")

      ' Only the notification depends on a reported change. The flags that follow are set
      ' regardless, so reassigning identical text still marks the model, the row and, if attached,
      ' the collection as modified.
      If PropertyChanged Then
        RaisePropertyChanged("ActivityDsc")
      End If

      ' The model, the parent collection (only when attached) and this row are flagged in that
      ' order, before PropertyModified is called.
      ItemModel.MarkAsModified()
      ' Only an attached row sets its collection's Modified flag; for a detached row,
      ' ParentCollection is never touched here.
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      ' Reports the field name and its prior value after all the flags are set. Every
      ' PropertyModified call in this class passes True as the last argument.
      PropertyModified(Of String)("ActivityDsc", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : ActivityDsc_Label"
  ''' <summary>
  ''' Label text for ActivityDsc. UserGetLabelDsc is asked first, with NewDescription starting as an
  ''' empty string. When it returns True, whatever NewDescription holds afterwards is returned.
  ''' Otherwise XperiosLanguage.GetLanguageString is called with the key ActivityDsc and the
  ''' readable text Activity.
  ''' </summary>
  Public ReadOnly Property ActivityDsc_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("ActivityDsc", NewDescription) = False Then
        NewDescription = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : ActivityDsc_Visible"
  ''' <summary>
  ''' Decides whether ActivityDsc is shown. A user rule from UserCodeCheckVisibility wins outright.
  ''' Only UseDefault falls through to the built-in rule, and any other enum value hides the field.
  ''' </summary>
  Public ReadOnly Property ActivityDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityDsc")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          ' Built-in rule: form view hides the field when it is empty, and every other view mode
          ' shows it.
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' VB string equality treats Nothing as equal to "", so a missing model and an empty
              ' description both hide the field in form view. A non-empty description such as
              ' Swimming shows it.
              If ActivityDsc = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        ' Reached for any CheckVisibilityEnum value other than the three handled above, and hides
        ' the field.
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : ActivityDsc_ToolTip"
  ''' <summary>
  ''' A user tooltip for ActivityDsc takes precedence. When UserDefinedToolTip yields Nothing or an
  ''' empty string, both of which VB treats as equal to "", the fixed text Enter ActivityDsc is
  ''' used.
  ''' </summary>
  Public ReadOnly Property ActivityDsc_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("ActivityDsc")
      If NewToolTip = "" Then
        NewToolTip = "Enter ActivityDsc"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : ActivityRateDsc"
  '''<summary>
  ''' Bind ViewModel to Model ActivityRateDsc Property
  ''' </summary>    
  <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
  Public Property ActivityRateDsc As String
    Get
      ' Same read path as ActivityDsc. The VSEditor attribute records tblActivityRate and
      ' MaxLength 500, but neither this getter nor the setter truncates or checks the length.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(ActivityRateDsc Value)"
      Else
        Return If(ItemModel Is Nothing, Nothing, ItemModel.ActivityRateDsc)
      End If
    End Get
    Set(ByVal Value As String)
      ' As with every string setter here, Nothing is ignored and an empty string is the only way
      ' to clear the value.
      If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As String = ItemModel.ActivityRateDsc
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.ActivityRateDsc, Value, "ActivityRateDsc")

      If PropertyChanged Then
        RaisePropertyChanged("ActivityRateDsc")
        ' Visibility is raised again because ActivityRateDsc_Visible hides the field in form view
        ' when this text is empty, so a change between empty and non-empty must refresh it.
        RaisePropertyChanged("ActivityRateDsc_Visible")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of String)("ActivityRateDsc", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : ActivityRateDsc_Label"
  ''' <summary>
  ''' With no user label, the language lookup for ActivityRateDsc supplies the text, with Activity
  ''' Rate as the readable text.
  ''' </summary>
  Public ReadOnly Property ActivityRateDsc_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("ActivityRateDsc", NewDescription) = False Then
        NewDescription = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : ActivityRateDsc_Visible"
  ''' <summary>
  ''' Same user-rule-then-default chain as ActivityDsc_Visible, keyed on ActivityRateDsc; in form
  ''' view an empty or Nothing rate description hides it.
  ''' </summary>
  Public ReadOnly Property ActivityRateDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityRateDsc")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              If ActivityRateDsc = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : ActivityRateDsc_ToolTip"
  ''' <summary>
  ''' The fallback tooltip is built from the property name, so with no user tooltip the text reads
  ''' Enter ActivityRateDsc.
  ''' </summary>
  Public ReadOnly Property ActivityRateDsc_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("ActivityRateDsc")
      If NewToolTip = "" Then
        NewToolTip = "Enter ActivityRateDsc"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : Age"
  '''<summary>
  ''' Bind ViewModel to Model Age Property
  ''' </summary>    
  <VSEditor("", "Age")>
  Public Property Age As Nullable(Of Integer)
    Get
      ' Design mode shows 1, so numeric layouts have a sample value to display.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      ElseIf ItemModel.Age IsNot Nothing Then
        Return ItemModel.Age
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal Value As Nullable(Of Integer))
      ' Unlike the string setters, a Nothing value is accepted for this nullable field; that is
      ' how Age_IsChecked clears the age.
      If ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As Nullable(Of Integer) = ItemModel.Age
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.Age, Value, "Age")

      If PropertyChanged Then
        RaisePropertyChanged("Age")
        ' Age_Visible is raised again because in form view it hides an age of zero, so a change to
        ' or from 0 must refresh it.
        RaisePropertyChanged("Age_Visible")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of Nullable(Of Integer))("Age", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : Age_Label"
  ''' <summary>
  ''' With no user label, the language lookup for key Age supplies the label, with Age as the
  ''' readable text.
  ''' </summary>
  Public ReadOnly Property Age_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("Age", NewDescription) = False Then
        NewDescription = XperiosLanguage.GetLanguageString("Age", "Age")
      End If
      Return NewDescription
    End Get
  End Property
#End Region
#Region "Model IsChecked Property Bind : Age_IsChecked"
  ''' <summary>
  ''' Checkbox companion for the optional age, checked exactly when Age has a value. Unchecking
  ''' clears Age through its own setter. Checking changes nothing in the model, so the getter keeps
  ''' reading False until an age is actually entered.
  ''' </summary>
  Public Property Age_IsChecked As Boolean
    Get
      Return Age.HasValue
    End Get
    Set(ByVal Value As Boolean)
      ' The old state is read from Age before any change, so PropertyModified reports what the
      ' checkbox showed before this assignment.
      Dim OldKeyFieldValue As Boolean = Age.HasValue
      If Value = False Then
        ' Runs the full Age setter, including ChangePropertyValue, the modified flags and a
        ' PropertyModified entry for Age itself, before the checkbox notifications below.
        Age = Nothing
      End If
      
      ' Raised on every assignment, even one that changed nothing, so bindings always re-read both
      ' the checkbox and the Age visibility.
      RaisePropertyChanged("Age_IsChecked")
      RaisePropertyChanged("Age_Visible")
      
      ' Reported under the name Age_IsChecked, separate from any Age entry produced by the setter
      ' call above.
      PropertyModified(Of Boolean)("Age_IsChecked", OldKeyFieldValue, True)

    End Set
  End Property
#End Region
#Region "Model Visible Property Bind : Age_Visible"
  ''' <summary>
  ''' Visibility for Age, using the same user-rule-then-default chain. In form view the default rule
  ''' hides an age of zero: Age = 0 hides the field, and Age = 7 shows it.
  ''' </summary>
  Public ReadOnly Property Age_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Age")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              If Age = 0 OrElse Age = Nothing Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : Age_ToolTip"
  ''' <summary>
  ''' Falls back to Enter Age when no user tooltip is defined for Age.
  ''' </summary>
  Public ReadOnly Property Age_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("Age")
      If NewToolTip = "" Then
        NewToolTip = "Enter Age"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : ApplicationDateTime"
  ''' <summary>
  ''' Display string for ApplicationDateTime. A user formatter wins when UserGetFormattedValue
  ''' returns True. Otherwise the date is formatted with the current UI culture as a two-digit day,
  ''' an abbreviated month name and a two-digit year, so month names follow the UI language.
  ''' </summary>
  Public ReadOnly Property ApplicationDateTime_Formatted As String
    Get
      Dim NewFormattedValue As String = ""
      If UserGetFormattedValue("ApplicationDateTime", NewFormattedValue) = False Then
        ' There is no HasValue check here, unlike StartDate_Formatted, because ApplicationDateTime
        ' is a plain Date and always has a value to format.
        NewFormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
      End If
      Return NewFormattedValue
    End Get
  End Property

  '''<summary>
  ''' Bind ViewModel to Model ApplicationDateTime Property
  ''' </summary>    
  <VSEditor("tblTuitionApplicant", "ApplicationDateTime")>
  Public Property ApplicationDateTime As Date
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        ' The string placeholder reaches the Date return type through VB's implicit conversion
        ' when it is returned.
        Return "01-Jan-2000"
      Else
        ' With no model, Nothing becomes the default Date value, which ApplicationDateTime_Visible
        ' treats as absent.
        Return If(ItemModel Is Nothing, Nothing, ItemModel.ApplicationDateTime)
      End If
    End Get
    Set(ByVal Value As Date)
      ' Date is a value type, so only the missing-model case needs a guard; any incoming date is
      ' passed on.
      If ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As Date = ItemModel.ApplicationDateTime
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.ApplicationDateTime, Value, "ApplicationDateTime")

      If PropertyChanged Then
        RaisePropertyChanged("ApplicationDateTime")
        ' The formatted text is derived from this value, so it is raised alongside the value
        ' itself.
        RaisePropertyChanged("ApplicationDateTime_Formatted")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of Date)("ApplicationDateTime", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : ApplicationDateTime_Label"
  ''' <summary>
  ''' With no user label, the language lookup for ApplicationDateTime supplies the text, with
  ''' Application Date Time as the readable text.
  ''' </summary>
  Public ReadOnly Property ApplicationDateTime_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("ApplicationDateTime", NewDescription) = False Then
        NewDescription = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : ApplicationDateTime_Visible"
  ''' <summary>
  ''' Visibility uses the same chain. Under UseDefault in form view, the field is hidden when the
  ''' date equals Date's default value.
  ''' </summary>
  Public ReadOnly Property ApplicationDateTime_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ApplicationDateTime")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' Comparing a Date with Nothing compares it with Date's default value, so the
              ' placeholder date returned when there is no model hides the field here.
              If ApplicationDateTime = Nothing Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : ApplicationDateTime_ToolTip"
  Public ReadOnly Property ApplicationDateTime_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("ApplicationDateTime")
      If NewToolTip = "" Then
        ' The fallback tooltip uses the raw property name, giving Enter ApplicationDateTime.
        NewToolTip = "Enter ApplicationDateTime"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : ContactName"
  '''<summary>
  ''' Bind ViewModel to Model ContactName Property
  ''' </summary>    
  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public Property ContactName As String
    Get
      ' Read and write follow the ActivityDsc pattern. ContactName is tagged with tblContact and
      ' MaxLength 100 in its VSEditor attribute.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(ContactName Value)"
      Else
        Return If(ItemModel Is Nothing, Nothing, ItemModel.ContactName)
      End If
    End Get
    Set(ByVal Value As String)
      If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As String = ItemModel.ContactName
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.ContactName, Value, "ContactName")

      If PropertyChanged Then
        RaisePropertyChanged("ContactName")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of String)("ContactName", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : ContactName_Label"
  ''' <summary>
  ''' With no user label, the language lookup for ContactName supplies the text, with Contact Name
  ''' as the readable text.
  ''' </summary>
  Public ReadOnly Property ContactName_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("ContactName", NewDescription) = False Then
        NewDescription = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : ContactName_Visible"
  Public ReadOnly Property ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactName")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' An empty or Nothing contact name hides the field in form view; other view modes
              ' show it unless a user rule hides it.
              If ContactName = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : ContactName_ToolTip"
  Public ReadOnly Property ContactName_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("ContactName")
      If NewToolTip = "" Then
        NewToolTip = "Enter ContactName"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : CurrentLevel"
  '''<summary>
  ''' Bind ViewModel to Model CurrentLevel Property
  ''' </summary>    
  <VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
  Public Property CurrentLevel As String
    Get
      ' CurrentLevel uses the same string pattern, with tblTuitionApplicant and MaxLength 500
      ' recorded in its attribute.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(CurrentLevel Value)"
      Else
        Return If(ItemModel Is Nothing, Nothing, ItemModel.CurrentLevel)
      End If
    End Get
    Set(ByVal Value As String)
      ' Nothing is ignored and no model means no write, so CurrentLevel can only be cleared with
      ' an empty string.
      If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As String = ItemModel.CurrentLevel
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.CurrentLevel, Value, "CurrentLevel")

      If PropertyChanged Then
        RaisePropertyChanged("CurrentLevel")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of String)("CurrentLevel", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : CurrentLevel_Label"
  ''' <summary>
  ''' With no user label, the language lookup for CurrentLevel supplies the text, with Current Level
  ''' as the readable text.
  ''' </summary>
  Public ReadOnly Property CurrentLevel_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("CurrentLevel", NewDescription) = False Then
        NewDescription = XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : CurrentLevel_Visible"
  Public ReadOnly Property CurrentLevel_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CurrentLevel")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' In form view an empty or Nothing level hides the field, because VB string equality
              ' makes both compare equal to "".
              If CurrentLevel = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : CurrentLevel_ToolTip"
  Public ReadOnly Property CurrentLevel_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("CurrentLevel")
      If NewToolTip = "" Then
        NewToolTip = "Enter CurrentLevel"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : DebtorEmail"
  '''<summary>
  ''' Bind ViewModel to Model DebtorEmail Property
  ''' </summary>    
  <VSEditor("tblContact", "DebtorEmail", MaxLength:=100)>
  Public Property DebtorEmail As String
    Get
      ' Only the design-time placeholder text differs from the other strings; at runtime the value
      ' comes straight from ItemModel.DebtorEmail.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(Email Value)"
      Else
        Return If(ItemModel Is Nothing, Nothing, ItemModel.DebtorEmail)
      End If
    End Get
    Set(ByVal Value As String)
      ' An email can be blanked only by assigning an empty string; a Nothing value leaves the
      ' stored email unchanged and sets no flags.
      If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As String = ItemModel.DebtorEmail
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.DebtorEmail, Value, "DebtorEmail")

      If PropertyChanged Then
        RaisePropertyChanged("DebtorEmail")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of String)("DebtorEmail", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : DebtorEmail_Label"
  ''' <summary>
  ''' With no user label, the language lookup for DebtorEmail supplies the text, with Debtor Email
  ''' as the readable text.
  ''' </summary>
  Public ReadOnly Property DebtorEmail_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("DebtorEmail", NewDescription) = False Then
        NewDescription = XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : DebtorEmail_Visible"
  Public ReadOnly Property DebtorEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DebtorEmail")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' An empty debtor email hides the field in form view; a non-empty one shows it.
              If DebtorEmail = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : DebtorEmail_ToolTip"
  Public ReadOnly Property DebtorEmail_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("Email")
      If NewToolTip = "" Then
        NewToolTip = "Enter Email"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : DebtorLandline"
  '''<summary>
  ''' Bind ViewModel to Model DebtorLandline Property
  ''' </summary>    
  <VSEditor("tblContact", "DebtorLandline", MaxLength:=20)>
  Public Property DebtorLandline As String
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(LandLine1 Value)"
      Else
        ' Runtime value comes from ItemModel.DebtorLandline. The attribute records tblContact with
        ' MaxLength 20, which this code does not check.
        Return If(ItemModel Is Nothing, Nothing, ItemModel.DebtorLandline)
      End If
    End Get
    Set(ByVal Value As String)
      ' Same guard as the other strings: Nothing is dropped, and an absent model stops the write
      ' and every flag.
      If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As String = ItemModel.DebtorLandline
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.DebtorLandline, Value, "DebtorLandline")

      If PropertyChanged Then
        RaisePropertyChanged("DebtorLandline")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of String)("DebtorLandline", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : DebtorLandline_Label"
  Public ReadOnly Property DebtorLandline_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("DebtorLandline", NewDescription) = False Then
        ' Without a user label, the text comes from the language lookup for DebtorLandline, with
        ' Debtor Landline as the readable text.
        NewDescription = XperiosLanguage.GetLanguageString("DebtorLandline", "Debtor Landline")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : DebtorLandline_Visible"
  Public ReadOnly Property DebtorLandline_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DebtorLandline")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' In form view an empty landline hides the field, and any non-empty text shows it.
              If DebtorLandline = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : DebtorLandline_ToolTip"
  Public ReadOnly Property DebtorLandline_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("LandLine1")
      If NewToolTip = "" Then
        NewToolTip = "Enter LandLine1"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : DebtorMobileNo"
  '''<summary>
  ''' Bind ViewModel to Model DebtorMobileNo Property
  ''' </summary>    
  <VSEditor("tblContact", "DebtorMobileNo", MaxLength:=20)>
  Public Property DebtorMobileNo As String
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(Mobile1 Value)"
      Else
        ' Reads ItemModel.DebtorMobileNo directly. The attribute records MaxLength 20, but longer
        ' text is stored as given.
        Return If(ItemModel Is Nothing, Nothing, ItemModel.DebtorMobileNo)
      End If
    End Get
    Set(ByVal Value As String)
      If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As String = ItemModel.DebtorMobileNo
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.DebtorMobileNo, Value, "DebtorMobileNo")

      If PropertyChanged Then
        RaisePropertyChanged("DebtorMobileNo")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of String)("DebtorMobileNo", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : DebtorMobileNo_Label"
  Public ReadOnly Property DebtorMobileNo_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("DebtorMobileNo", NewDescription) = False Then
        ' Falls back to the language lookup for DebtorMobileNo, with Debtor Mobile No as the
        ' readable text.
        NewDescription = XperiosLanguage.GetLanguageString("DebtorMobileNo", "Debtor Mobile No")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : DebtorMobileNo_Visible"
  Public ReadOnly Property DebtorMobileNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DebtorMobileNo")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' An empty mobile number hides the field in form view; in list and other view modes
              ' it shows regardless of content.
              If DebtorMobileNo = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : DebtorMobileNo_ToolTip"
  Public ReadOnly Property DebtorMobileNo_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("Mobile1")
      If NewToolTip = "" Then
        NewToolTip = "Enter Mobile1"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : DebtorName"
  '''<summary>
  ''' Bind ViewModel to Model DebtorName Property
  ''' </summary>    
  <VSEditor("", "DebtorName", MaxLength:=61)>
  Public Property DebtorName As String
    Get
      ' The VSEditor entry for DebtorName names no table and gives MaxLength 61. The property
      ' itself reads and writes ItemModel.DebtorName like the other strings.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(DebtorName Value)"
      Else
        Return If(ItemModel Is Nothing, Nothing, ItemModel.DebtorName)
      End If
    End Get
    Set(ByVal Value As String)
      ' A Nothing debtor name is ignored, and so is any assignment made while no model is
      ' attached.
      If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As String = ItemModel.DebtorName
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.DebtorName, Value, "DebtorName")

      If PropertyChanged Then
        RaisePropertyChanged("DebtorName")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of String)("DebtorName", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : DebtorName_Label"
  Public ReadOnly Property DebtorName_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("DebtorName", NewDescription) = False Then
        ' Falls back to the language lookup for DebtorName, with Debtor Name as the readable text.
        NewDescription = XperiosLanguage.GetLanguageString("DebtorName", "Debtor Name")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : DebtorName_Visible"
  Public ReadOnly Property DebtorName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DebtorName")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' In form view an empty debtor name hides the field; other view modes show it.
              If DebtorName = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : DebtorName_ToolTip"
  Public ReadOnly Property DebtorName_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("DebtorName")
      If NewToolTip = "" Then
        NewToolTip = "Enter DebtorName"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : DescriptionDetail"
  '''<summary>
  ''' Bind ViewModel to Model DescriptionDetail Property
  ''' </summary>    
  <VSEditor("tblProspectusItemLanguage", "DescriptionDetail", MaxLength:=4000)>
  Public Property DescriptionDetail As String
    Get
      ' DescriptionDetail carries tblProspectusItemLanguage and MaxLength 4000 in its attribute;
      ' reads and writes follow the string pattern.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(DescriptionDetail Value)"
      Else
        Return If(ItemModel Is Nothing, Nothing, ItemModel.DescriptionDetail)
      End If
    End Get
    Set(ByVal Value As String)
      If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As String = ItemModel.DescriptionDetail
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.DescriptionDetail, Value, "DescriptionDetail")

      If PropertyChanged Then
        RaisePropertyChanged("DescriptionDetail")
        ' Raised because DescriptionDetail_Visible depends on whether this text is empty in form
        ' view.
        RaisePropertyChanged("DescriptionDetail_Visible")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of String)("DescriptionDetail", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : DescriptionDetail_Label"
  Public ReadOnly Property DescriptionDetail_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("DescriptionDetail", NewDescription) = False Then
        ' Falls back to the language lookup for DescriptionDetail, with Description Detail as the
        ' readable text.
        NewDescription = XperiosLanguage.GetLanguageString("DescriptionDetail", "Description Detail")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : DescriptionDetail_Visible"
  Public ReadOnly Property DescriptionDetail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DescriptionDetail")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' Empty or Nothing detail text hides the field in form view.
              If DescriptionDetail = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : DescriptionDetail_ToolTip"
  Public ReadOnly Property DescriptionDetail_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("DescriptionDetail")
      If NewToolTip = "" Then
        NewToolTip = "Enter DescriptionDetail"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : Duration"
  '''<summary>
  ''' Bind ViewModel to Model Duration Property
  ''' </summary>    
  <VSEditor("", "Duration")>
  Public Property Duration As Integer
    Get
      ' Design mode shows a duration of 1, so the bound control has a sample number.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return 1
      Else
        ' For this non-nullable Integer, Nothing in the If expression becomes 0, so a missing
        ' model reads as a duration of 0.
        Return If(ItemModel Is Nothing, Nothing, ItemModel.Duration)
      End If
    End Get
    Set(ByVal Value As Integer)
      ' Integer cannot be Nothing, so every value is passed on, including 0 and negative numbers.
      If ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As Integer = ItemModel.Duration
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.Duration, Value, "Duration")

      If PropertyChanged Then
        RaisePropertyChanged("Duration")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of Integer)("Duration", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : Duration_Label"
  Public ReadOnly Property Duration_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("Duration", NewDescription) = False Then
        ' Falls back to the language lookup for Duration, with Duration as the readable text.
        NewDescription = XperiosLanguage.GetLanguageString("Duration", "Duration")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : Duration_Visible"
  Public ReadOnly Property Duration_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Duration")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' Duration = Nothing compares with 0, so a zero duration hides the field in form
              ' view, while Duration = 45 shows it.
              If Duration = Nothing Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : Duration_ToolTip"
  Public ReadOnly Property Duration_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("Duration")
      If NewToolTip = "" Then
        NewToolTip = "Enter Duration"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : FirstName"
  '''<summary>
  ''' Bind ViewModel to Model FirstName Property
  ''' </summary>    
  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public Property FirstName As String
    Get
      ' FirstName follows the string pattern, tagged with tblContact and MaxLength 30.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(FirstName Value)"
      Else
        Return If(ItemModel Is Nothing, Nothing, ItemModel.FirstName)
      End If
    End Get
    Set(ByVal Value As String)
      ' A Nothing first name is ignored; an empty string clears it.
      If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As String = ItemModel.FirstName
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.FirstName, Value, "FirstName")

      If PropertyChanged Then
        RaisePropertyChanged("FirstName")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of String)("FirstName", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : FirstName_Label"
  Public ReadOnly Property FirstName_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("FirstName", NewDescription) = False Then
        ' Falls back to the language lookup for FirstName, with First Name as the readable text.
        NewDescription = XperiosLanguage.GetLanguageString("FirstName", "First Name")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : FirstName_Visible"
  Public ReadOnly Property FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("FirstName")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' In form view an empty first name hides the field.
              If FirstName = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : FirstName_ToolTip"
  Public ReadOnly Property FirstName_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("FirstName")
      If NewToolTip = "" Then
        NewToolTip = "Enter FirstName"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : HireRequired"
  '''<summary>
  ''' Bind ViewModel to Model HireRequired Property
  ''' </summary>    
  <VSEditor("tblTuitionApplicant", "HireRequired")>
  Public Property HireRequired As Boolean
    Get
      ' Design mode reports False, so previews show the not-required state.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return False
      Else
        ' Nothing converts to False for a Boolean, so a missing model reads as not required.
        Return If(ItemModel Is Nothing, Nothing, ItemModel.HireRequired)
      End If
    End Get
    Set(ByVal Value As Boolean)
      ' A Boolean cannot be Nothing, so only the missing-model guard applies.
      If ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As Boolean = ItemModel.HireRequired
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.HireRequired, Value, "HireRequired")

      If PropertyChanged Then
        RaisePropertyChanged("HireRequired")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of Boolean)("HireRequired", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : HireRequired_Label"
  Public ReadOnly Property HireRequired_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("HireRequired", NewDescription) = False Then
        ' Falls back to the language lookup for HireRequired, with Hire Required as the readable
        ' text.
        NewDescription = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : HireRequired_Visible"
  Public ReadOnly Property HireRequired_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("HireRequired")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        ' Both view-mode branches return True, so under UseDefault the flag is shown even when it
        ' is False; only a user rule from UserCodeCheckVisibility can hide it.
        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              Return True

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : HireRequired_ToolTip"
  Public ReadOnly Property HireRequired_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("HireRequired")
      If NewToolTip = "" Then
        NewToolTip = "Enter HireRequired"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : LastName"
  '''<summary>
  ''' Bind ViewModel to Model LastName Property
  ''' </summary>    
  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public Property LastName As String
    Get
      ' LastName follows the string pattern, tagged with tblContact and MaxLength 30.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(LastName Value)"
      Else
        Return If(ItemModel Is Nothing, Nothing, ItemModel.LastName)
      End If
    End Get
    Set(ByVal Value As String)
      ' A Nothing last name is ignored; assigning an empty string is how it is cleared.
      If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As String = ItemModel.LastName
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.LastName, Value, "LastName")

      If PropertyChanged Then
        RaisePropertyChanged("LastName")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of String)("LastName", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : LastName_Label"
  Public ReadOnly Property LastName_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("LastName", NewDescription) = False Then
        ' Falls back to the language lookup for LastName, with Last Name as the readable text.
        NewDescription = XperiosLanguage.GetLanguageString("LastName", "Last Name")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : LastName_Visible"
  Public ReadOnly Property LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LastName")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' An empty last name hides the field in form view.
              If LastName = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : LastName_ToolTip"
  Public ReadOnly Property LastName_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("LastName")
      If NewToolTip = "" Then
        NewToolTip = "Enter LastName"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : ProspectusItem"
  '''<summary>
  ''' Bind ViewModel to Model ProspectusItem Property
  ''' </summary>    
  <VSEditor("tblTuitionApplicant", "ProspectusItem")>
  Public Property ProspectusItem As Nullable(Of Guid)
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      ElseIf ItemModel.ProspectusItem IsNot Nothing Then
        Return ItemModel.ProspectusItem
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal Value As Nullable(Of Guid))
      ' A Nothing value is accepted, so assigning Nothing clears the reference through the normal
      ' change and flag sequence.
      If ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As Nullable(Of Guid) = ItemModel.ProspectusItem
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.ProspectusItem, Value, "ProspectusItem")

      If PropertyChanged Then
        RaisePropertyChanged("ProspectusItem")
        ' ProspectusItem_Visible depends on whether a Guid is stored, so it is refreshed together
        ' with the value.
        RaisePropertyChanged("ProspectusItem_Visible")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of Nullable(Of Guid))("ProspectusItem", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : ProspectusItem_Label"
  Public ReadOnly Property ProspectusItem_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("ProspectusItem", NewDescription) = False Then
        ' Falls back to the language lookup for ProspectusItem, with Prospectus Item as the
        ' readable text.
        NewDescription = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
      End If
      Return NewDescription
    End Get
  End Property
#End Region
#Region "Model IsChecked Property Bind : ProspectusItem_IsChecked"
  ''' <summary>
  ''' Checkbox companion that is True exactly when ProspectusItem holds a Guid.
  ''' </summary>
  Public Property ProspectusItem_IsChecked As Boolean
    Get
      Return ProspectusItem.HasValue
    End Get
    Set(ByVal Value As Boolean)
      ' The previous checked state is read before ProspectusItem is assigned, so PropertyModified
      ' receives the state from before this call.
      Dim OldKeyFieldValue As Boolean = ProspectusItem.HasValue
      If Value = False Then
        ProspectusItem = Nothing
      Else
        ProspectusItem = Nothing
      End If
      
      ' Raised after the assignment to ProspectusItem, so bindings re-read both the checkbox and
      ' the field visibility.
      RaisePropertyChanged("ProspectusItem_IsChecked")
      RaisePropertyChanged("ProspectusItem_Visible")
      
      PropertyModified(Of Boolean)("ProspectusItem_IsChecked", OldKeyFieldValue, True)

    End Set
  End Property
#End Region
#Region "Model Visible Property Bind : ProspectusItem_Visible"
  ''' <summary>
  ''' Visibility for ProspectusItem. Under UseDefault in form view, the field is shown only when a
  ''' Guid is stored.
  ''' </summary>
  Public ReadOnly Property ProspectusItem_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ProspectusItem")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' Is Nothing on a nullable Guid is True only when no value is stored, so this
              ' comparison cleanly separates set and unset references.
              If ProspectusItem Is Nothing Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : ProspectusItem_ToolTip"
  Public ReadOnly Property ProspectusItem_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("ProspectusItem")
      If NewToolTip = "" Then
        NewToolTip = "Enter ProspectusItem"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : PupilID"
  '''<summary>
  ''' Bind ViewModel to Model PupilID Property
  ''' </summary>    
  <VSEditor("tblTuitionApplicant", "PupilID")>
  Public Property PupilID As Nullable(Of Guid)
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      ElseIf ItemModel.PupilID IsNot Nothing Then
        Return ItemModel.PupilID
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal Value As Nullable(Of Guid))
      ' Nothing is a valid value for this nullable Guid and is passed on like any other value.
      If ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As Nullable(Of Guid) = ItemModel.PupilID
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.PupilID, Value, "PupilID")

      If PropertyChanged Then
        RaisePropertyChanged("PupilID")
        ' Refreshes PupilID_Visible, whose form-view rule depends on whether a pupil Guid is
        ' stored.
        RaisePropertyChanged("PupilID_Visible")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of Nullable(Of Guid))("PupilID", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : PupilID_Label"
  Public ReadOnly Property PupilID_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("PupilID", NewDescription) = False Then
        ' Falls back to the language lookup for PupilID, with Pupil ID as the readable text.
        NewDescription = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
      End If
      Return NewDescription
    End Get
  End Property
#End Region
#Region "Model IsChecked Property Bind : PupilID_IsChecked"
  ''' <summary>
  ''' Checkbox companion that is True exactly when PupilID has a value.
  ''' </summary>
  Public Property PupilID_IsChecked As Boolean
    Get
      Return PupilID.HasValue
    End Get
    Set(ByVal Value As Boolean)
      Dim OldKeyFieldValue As Boolean = PupilID.HasValue
      If Value = False Then
        PupilID = Nothing
      Else
        PupilID = Nothing
      End If
      
      ' These notifications fire on every assignment, whatever Value was.
      RaisePropertyChanged("PupilID_IsChecked")
      RaisePropertyChanged("PupilID_Visible")
      
      PropertyModified(Of Boolean)("PupilID_IsChecked", OldKeyFieldValue, True)

    End Set
  End Property
#End Region
#Region "Model Visible Property Bind : PupilID_Visible"
  Public ReadOnly Property PupilID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilID")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' In form view an unset pupil reference hides the field, and any stored Guid shows
              ' it.
              If PupilID Is Nothing Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : PupilID_ToolTip"
  Public ReadOnly Property PupilID_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("PupilID")
      If NewToolTip = "" Then
        NewToolTip = "Enter PupilID"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : PupilSchoolYear"
  '''<summary>
  ''' Bind ViewModel to Model PupilSchoolYear Property
  ''' </summary>    
  <VSEditor("", "PupilSchoolYear")>
  Public Property PupilSchoolYear As Nullable(Of Integer)
    Get
      ' Design mode shows 1 as the sample school year.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf ItemModel Is Nothing Then
        Return Nothing
      ElseIf ItemModel.PupilSchoolYear IsNot Nothing Then
        Return ItemModel.PupilSchoolYear
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal Value As Nullable(Of Integer))
      ' A Nothing year is accepted for this nullable field; that is how PupilSchoolYear_IsChecked
      ' clears it.
      If ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As Nullable(Of Integer) = ItemModel.PupilSchoolYear
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.PupilSchoolYear, Value, "PupilSchoolYear")

      If PropertyChanged Then
        RaisePropertyChanged("PupilSchoolYear")
        ' Refreshes PupilSchoolYear_Visible, which hides a year of zero in form view.
        RaisePropertyChanged("PupilSchoolYear_Visible")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of Nullable(Of Integer))("PupilSchoolYear", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : PupilSchoolYear_Label"
  Public ReadOnly Property PupilSchoolYear_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("PupilSchoolYear", NewDescription) = False Then
        ' Falls back to the language lookup for PupilSchoolYear, with Pupil School Year as the
        ' readable text.
        NewDescription = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
      End If
      Return NewDescription
    End Get
  End Property
#End Region
#Region "Model IsChecked Property Bind : PupilSchoolYear_IsChecked"
  ''' <summary>
  ''' Checkbox companion for the optional school year. Unchecking clears the year through its
  ''' setter. Checking leaves the year unset, so the getter stays False until a year is stored.
  ''' </summary>
  Public Property PupilSchoolYear_IsChecked As Boolean
    Get
      Return PupilSchoolYear.HasValue
    End Get
    Set(ByVal Value As Boolean)
      Dim OldKeyFieldValue As Boolean = PupilSchoolYear.HasValue
      ' Assigning Nothing here runs the full PupilSchoolYear setter, so the model and the row are
      ' flagged modified before the checkbox notifications fire.
      If Value = False Then
        PupilSchoolYear = Nothing
      End If
      
      RaisePropertyChanged("PupilSchoolYear_IsChecked")
      RaisePropertyChanged("PupilSchoolYear_Visible")
      
      PropertyModified(Of Boolean)("PupilSchoolYear_IsChecked", OldKeyFieldValue, True)

    End Set
  End Property
#End Region
#Region "Model Visible Property Bind : PupilSchoolYear_Visible"
  ''' <summary>
  ''' Visibility for PupilSchoolYear. In form view the default rule hides a stored year of 0 and
  ''' shows a year such as 5.
  ''' </summary>
  Public ReadOnly Property PupilSchoolYear_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilSchoolYear")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              If PupilSchoolYear = 0 OrElse PupilSchoolYear = Nothing Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : PupilSchoolYear_ToolTip"
  Public ReadOnly Property PupilSchoolYear_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("PupilSchoolYear")
      If NewToolTip = "" Then
        NewToolTip = "Enter PupilSchoolYear"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : PupilSchoolYearDsc"
  '''<summary>
  ''' Bind ViewModel to Model PupilSchoolYearDsc Property
  ''' </summary>    
  <VSEditor("", "PupilSchoolYearDsc", MaxLength:=20)>
  Public Property PupilSchoolYearDsc As String
    Get
      ' PupilSchoolYearDsc names no table in its attribute and gives MaxLength 20; it follows the
      ' usual string read path.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(PupilSchoolYearDsc Value)"
      Else
        Return If(ItemModel Is Nothing, Nothing, ItemModel.PupilSchoolYearDsc)
      End If
    End Get
    Set(ByVal Value As String)
      If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As String = ItemModel.PupilSchoolYearDsc
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.PupilSchoolYearDsc, Value, "PupilSchoolYearDsc")

      If PropertyChanged Then
        RaisePropertyChanged("PupilSchoolYearDsc")
        ' Refreshes the visibility, because an empty year description hides the field in form
        ' view.
        RaisePropertyChanged("PupilSchoolYearDsc_Visible")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of String)("PupilSchoolYearDsc", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : PupilSchoolYearDsc_Label"
  Public ReadOnly Property PupilSchoolYearDsc_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("PupilSchoolYearDsc", NewDescription) = False Then
        ' The readable text Pupil School Year is the same as for PupilSchoolYear, but the language
        ' key differs, so the two labels can be translated separately.
        NewDescription = XperiosLanguage.GetLanguageString("PupilSchoolYearDsc", "Pupil School Year")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : PupilSchoolYearDsc_Visible"
  Public ReadOnly Property PupilSchoolYearDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PupilSchoolYearDsc")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' An empty or Nothing year description hides the field in form view.
              If PupilSchoolYearDsc = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : PupilSchoolYearDsc_ToolTip"
  Public ReadOnly Property PupilSchoolYearDsc_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("PupilSchoolYearDsc")
      If NewToolTip = "" Then
        NewToolTip = "Enter PupilSchoolYearDsc"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : RemissionDsc"
  '''<summary>
  ''' Bind ViewModel to Model RemissionDsc Property
  ''' </summary>    
  <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
  Public Property RemissionDsc As String
    Get
      ' RemissionDsc is tagged with tblRemission and MaxLength 50 and follows the string pattern.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(RemissionDsc Value)"
      Else
        Return If(ItemModel Is Nothing, Nothing, ItemModel.RemissionDsc)
      End If
    End Get
    Set(ByVal Value As String)
      If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As String = ItemModel.RemissionDsc
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.RemissionDsc, Value, "RemissionDsc")

      If PropertyChanged Then
        RaisePropertyChanged("RemissionDsc")
        ' Refreshes RemissionDsc_Visible, whose form-view rule depends on whether the text is
        ' empty.
        RaisePropertyChanged("RemissionDsc_Visible")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of String)("RemissionDsc", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : RemissionDsc_Label"
  Public ReadOnly Property RemissionDsc_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("RemissionDsc", NewDescription) = False Then
        ' Falls back to the language lookup for RemissionDsc, with Remission as the readable text.
        NewDescription = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : RemissionDsc_Visible"
  Public ReadOnly Property RemissionDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RemissionDsc")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' Form view hides an empty remission description; other view modes show it.
              If RemissionDsc = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : RemissionDsc_ToolTip"
  Public ReadOnly Property RemissionDsc_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("RemissionDsc")
      If NewToolTip = "" Then
        NewToolTip = "Enter RemissionDsc"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : ServiceType"
  '''<summary>
  ''' Bind ViewModel to Model ServiceType Property
  ''' </summary>    
  <VSEditor("tblTuitionApplicant", "ServiceType")>
  Public Property ServiceType As Guid
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Nothing becomes the default Guid value for this non-nullable field when no model is
        ' attached.
        Return If(ItemModel Is Nothing, Nothing, ItemModel.ServiceType)
      End If
    End Get
    Set(ByVal Value As Guid)
      ' Guid is a value type, so only the missing-model case stops the write.
      If ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As Guid = ItemModel.ServiceType
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.ServiceType, Value, "ServiceType")

      If PropertyChanged Then
        RaisePropertyChanged("ServiceType")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of Guid)("ServiceType", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : ServiceType_Label"
  Public ReadOnly Property ServiceType_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("ServiceType", NewDescription) = False Then
        ' Falls back to the language lookup for ServiceType, with Service Type as the readable
        ' text.
        NewDescription = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : ServiceType_Visible"
  Public ReadOnly Property ServiceType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ServiceType")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        ' Under UseDefault both view-mode branches return True, so ServiceType is always shown
        ' unless a user rule hides it.
        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              Return True

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : ServiceType_ToolTip"
  Public ReadOnly Property ServiceType_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("ServiceType")
      If NewToolTip = "" Then
        NewToolTip = "Enter ServiceType"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : StartDate"
  ''' <summary>
  ''' Display string for StartDate. A user formatter wins when UserGetFormattedValue returns True.
  ''' Otherwise the date is formatted with the current UI culture as a two-digit day, an abbreviated
  ''' month and a two-digit year.
  ''' </summary>
  Public ReadOnly Property StartDate_Formatted As String
    Get
      Dim NewFormattedValue As String = ""
      If UserGetFormattedValue("StartDate", NewFormattedValue) = False Then
        ' A missing start date leaves the result as an empty string instead of formatting Nothing,
        ' so an unset date displays as blank text.
        If StartDate.HasValue Then
          NewFormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
        End If
      End If
      Return NewFormattedValue
    End Get
  End Property

  '''<summary>
  ''' Bind ViewModel to Model StartDate Property
  ''' </summary>    
  <VSEditor("tblTuitionApplicant", "StartDate")>
  Public Property StartDate As Nullable(Of DateTime)
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        ' The string placeholder is converted implicitly by VB to the nullable DateTime return
        ' type.
        Return "01-Jan-2000"
      ElseIf ItemModel Is Nothing Then
        ' With no model the start date is Nothing, which unchecks StartDate_IsChecked and empties
        ' StartDate_Formatted.
        Return Nothing
      ElseIf ItemModel.StartDate IsNot Nothing Then
        Return ItemModel.StartDate
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal Value As Nullable(Of DateTime))
      ' Nothing is accepted, so clearing the date goes through the same change and flag sequence
      ' as setting one.
      If ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As Nullable(Of DateTime) = ItemModel.StartDate
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.StartDate, Value, "StartDate")

      If PropertyChanged Then
        RaisePropertyChanged("StartDate")
        ' Three notifications are needed, because StartDate_Formatted and StartDate_Visible both
        ' read StartDate.
        RaisePropertyChanged("StartDate_Formatted")
        RaisePropertyChanged("StartDate_Visible")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of Nullable(Of DateTime))("StartDate", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : StartDate_Label"
  Public ReadOnly Property StartDate_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("StartDate", NewDescription) = False Then
        ' Falls back to the language lookup for StartDate, with Start Date as the readable text.
        NewDescription = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
      End If
      Return NewDescription
    End Get
  End Property
#End Region
#Region "Model IsChecked Property Bind : StartDate_IsChecked"
  ''' <summary>
  ''' Checkbox companion for the optional start date, True when a date is stored. Unlike the Age
  ''' checkbox, checking fills in a value (today's date) and replaces any date already set, while
  ''' unchecking stores Nothing.
  ''' </summary>
  Public Property StartDate_IsChecked As Boolean
    Get
      Return StartDate.HasValue
    End Get
    Set(ByVal Value As Boolean)
      ' The prior checked state is read before either branch assigns StartDate, so
      ' PropertyModified gets the state from before the click.
      Dim OldKeyFieldValue As Boolean = StartDate.HasValue
      If Value = False Then
        StartDate = Nothing
      Else
        ' Date.Now.Date drops the time of day, so the stored start is midnight of the current
        ' local day and the formatted text shows only that day.
        StartDate = Date.Now.Date
      End If
      ' These fire after the StartDate setter has already raised its own three notifications.
      RaisePropertyChanged("StartDate_IsChecked")
      RaisePropertyChanged("StartDate_Visible")
      
      ' Reported under StartDate_IsChecked, separately from the StartDate entry produced by the
      ' assignment above.
      PropertyModified(Of Boolean)("StartDate_IsChecked", OldKeyFieldValue, True)

    End Set
  End Property
#End Region
#Region "Model Visible Property Bind : StartDate_Visible"
  Public ReadOnly Property StartDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StartDate")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' In form view an unset start date hides the field, and any stored date shows it.
              If StartDate Is Nothing Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : StartDate_ToolTip"
  Public ReadOnly Property StartDate_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("StartDate")
      If NewToolTip = "" Then
        NewToolTip = "Enter StartDate"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : Status"
  '''<summary>
  ''' Bind ViewModel to Model Status Property
  ''' </summary>    
  <VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)>
  Public Property Status As String
    Get
      ' Status is tagged with tblTuitionApplicant and MaxLength 1, but the setter stores whatever
      ' string it is given.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(Status Value)"
      Else
        Return If(ItemModel Is Nothing, Nothing, ItemModel.Status)
      End If
    End Get
    Set(ByVal Value As String)
      ' A Nothing status is ignored; assigning an empty string is the only way to clear it.
      If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As String = ItemModel.Status
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.Status, Value, "Status")

      If PropertyChanged Then
        RaisePropertyChanged("Status")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of String)("Status", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : Status_Label"
  Public ReadOnly Property Status_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("Status", NewDescription) = False Then
        ' Falls back to the language lookup for Status, with Status as the readable text.
        NewDescription = XperiosLanguage.GetLanguageString("Status", "Status")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : Status_Visible"
  Public ReadOnly Property Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Status")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' An empty status hides the field in form view; any status text shows it.
              If Status = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : Status_ToolTip"
  Public ReadOnly Property Status_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("Status")
      If NewToolTip = "" Then
        NewToolTip = "Enter Status"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : Subject"
  '''<summary>
  ''' Bind ViewModel to Model Subject Property
  ''' </summary>    
  <VSEditor("tblTuitionApplicant", "Subject")>
  Public Property Subject As Nullable(Of Guid)
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel Is Nothing Then
        ' No model gives a Nothing subject reference, so Subject_IsChecked reads False.
        Return Nothing
      ElseIf ItemModel.Subject IsNot Nothing Then
        Return ItemModel.Subject
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal Value As Nullable(Of Guid))
      ' Nothing is accepted for this nullable Guid, so the reference can be cleared through the
      ' normal setter path.
      If ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As Nullable(Of Guid) = ItemModel.Subject
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.Subject, Value, "Subject")

      If PropertyChanged Then
        RaisePropertyChanged("Subject")
        ' Refreshes Subject_Visible, which in form view depends on whether a Guid is stored.
        RaisePropertyChanged("Subject_Visible")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of Nullable(Of Guid))("Subject", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : Subject_Label"
  Public ReadOnly Property Subject_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("Subject", NewDescription) = False Then
        ' Falls back to the language lookup for Subject, with Subject as the readable text.
        NewDescription = XperiosLanguage.GetLanguageString("Subject", "Subject")
      End If
      Return NewDescription
    End Get
  End Property
#End Region
#Region "Model IsChecked Property Bind : Subject_IsChecked"
  ''' <summary>
  ''' Checkbox companion that is True exactly when Subject holds a Guid.
  ''' </summary>
  Public Property Subject_IsChecked As Boolean
    Get
      Return Subject.HasValue
    End Get
    Set(ByVal Value As Boolean)
      Dim OldKeyFieldValue As Boolean = Subject.HasValue
      If Value = False Then
        Subject = Nothing
      Else
        Subject = Nothing
      End If
      
      ' Raised on every assignment, after the Subject setter has run.
      RaisePropertyChanged("Subject_IsChecked")
      RaisePropertyChanged("Subject_Visible")
      
      PropertyModified(Of Boolean)("Subject_IsChecked", OldKeyFieldValue, True)

    End Set
  End Property
#End Region
#Region "Model Visible Property Bind : Subject_Visible"
  Public ReadOnly Property Subject_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subject")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' Is Nothing on the nullable Guid hides an unset subject in form view.
              If Subject Is Nothing Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : Subject_ToolTip"
  Public ReadOnly Property Subject_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("Subject")
      If NewToolTip = "" Then
        NewToolTip = "Enter Subject"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : SubjectDsc"
  '''<summary>
  ''' Bind ViewModel to Model SubjectDsc Property
  ''' </summary>    
  <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
  Public Property SubjectDsc As String
    Get
      ' SubjectDsc is tagged with tblSubject and MaxLength 30 and follows the string pattern.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(SubjectDsc Value)"
      Else
        Return If(ItemModel Is Nothing, Nothing, ItemModel.SubjectDsc)
      End If
    End Get
    Set(ByVal Value As String)
      If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As String = ItemModel.SubjectDsc
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.SubjectDsc, Value, "SubjectDsc")

      If PropertyChanged Then
        RaisePropertyChanged("SubjectDsc")
        ' Refreshes SubjectDsc_Visible, whose form-view rule hides empty text.
        RaisePropertyChanged("SubjectDsc_Visible")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of String)("SubjectDsc", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : SubjectDsc_Label"
  Public ReadOnly Property SubjectDsc_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("SubjectDsc", NewDescription) = False Then
        ' The readable text Subject matches the one for Subject, but the key SubjectDsc is
        ' separate, so translations can differ.
        NewDescription = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : SubjectDsc_Visible"
  Public ReadOnly Property SubjectDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubjectDsc")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' Empty or Nothing subject text hides the field in form view.
              If SubjectDsc = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : SubjectDsc_ToolTip"
  Public ReadOnly Property SubjectDsc_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("SubjectDsc")
      If NewToolTip = "" Then
        NewToolTip = "Enter SubjectDsc"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : TeacherFirstName"
  '''<summary>
  ''' Bind ViewModel to Model TeacherFirstName Property
  ''' </summary>    
  <VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)>
  Public Property TeacherFirstName As String
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(FirstName Value)"
      Else
        ' Reads ItemModel.TeacherFirstName. The attribute records tblContact and MaxLength 30,
        ' which are not checked here.
        Return If(ItemModel Is Nothing, Nothing, ItemModel.TeacherFirstName)
      End If
    End Get
    Set(ByVal Value As String)
      If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As String = ItemModel.TeacherFirstName
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.TeacherFirstName, Value, "TeacherFirstName")

      If PropertyChanged Then
        RaisePropertyChanged("TeacherFirstName")
        ' Refreshes TeacherFirstName_Visible, since an empty name hides the field in form view.
        RaisePropertyChanged("TeacherFirstName_Visible")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of String)("TeacherFirstName", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : TeacherFirstName_Label"
  Public ReadOnly Property TeacherFirstName_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("TeacherFirstName", NewDescription) = False Then
        ' Falls back to the language lookup for TeacherFirstName, with Teacher First Name as the
        ' readable text.
        NewDescription = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : TeacherFirstName_Visible"
  Public ReadOnly Property TeacherFirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherFirstName")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' Form view hides an empty teacher first name; other view modes show it.
              If TeacherFirstName = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : TeacherFirstName_ToolTip"
  Public ReadOnly Property TeacherFirstName_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("FirstName")
      If NewToolTip = "" Then
        NewToolTip = "Enter FirstName"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : TeacherLastName"
  '''<summary>
  ''' Bind ViewModel to Model TeacherLastName Property
  ''' </summary>    
  <VSEditor("tblContact", "TeacherLastName", MaxLength:=30)>
  Public Property TeacherLastName As String
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(LastName Value)"
      Else
        ' Reads ItemModel.TeacherLastName; the attribute gives tblContact and MaxLength 30.
        Return If(ItemModel Is Nothing, Nothing, ItemModel.TeacherLastName)
      End If
    End Get
    Set(ByVal Value As String)
      If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As String = ItemModel.TeacherLastName
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.TeacherLastName, Value, "TeacherLastName")

      If PropertyChanged Then
        RaisePropertyChanged("TeacherLastName")
        ' Refreshes TeacherLastName_Visible, which depends on whether the name is empty.
        RaisePropertyChanged("TeacherLastName_Visible")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of String)("TeacherLastName", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : TeacherLastName_Label"
  Public ReadOnly Property TeacherLastName_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("TeacherLastName", NewDescription) = False Then
        ' Falls back to the language lookup for TeacherLastName, with Teacher Last Name as the
        ' readable text.
        NewDescription = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : TeacherLastName_Visible"
  Public ReadOnly Property TeacherLastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherLastName")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' An empty teacher last name hides the field in form view.
              If TeacherLastName = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : TeacherLastName_ToolTip"
  Public ReadOnly Property TeacherLastName_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("LastName")
      If NewToolTip = "" Then
        NewToolTip = "Enter LastName"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : Title"
  '''<summary>
  ''' Bind ViewModel to Model Title Property
  ''' </summary>    
  <VSEditor("tblProspectusItemLanguage", "Title", MaxLength:=200)>
  Public Property Title As String
    Get
      ' Title is tagged with tblProspectusItemLanguage and MaxLength 200 and follows the string
      ' pattern.
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return "(Title Value)"
      Else
        Return If(ItemModel Is Nothing, Nothing, ItemModel.Title)
      End If
    End Get
    Set(ByVal Value As String)
      If Value Is Nothing OrElse ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As String = ItemModel.Title
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.Title, Value, "Title")

      If PropertyChanged Then
        RaisePropertyChanged("Title")
        ' Refreshes Title_Visible, whose form-view rule hides an empty title.
        RaisePropertyChanged("Title_Visible")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of String)("Title", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : Title_Label"
  Public ReadOnly Property Title_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("Title", NewDescription) = False Then
        ' Falls back to the language lookup for Title, with Title as the readable text.
        NewDescription = XperiosLanguage.GetLanguageString("Title", "Title")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : Title_Visible"
  Public ReadOnly Property Title_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Title")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              ' In form view an empty or Nothing title hides the field.
              If Title = "" Then
                Return False
              Else
                Return True
              End If

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : Title_ToolTip"
  Public ReadOnly Property Title_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("Title")
      If NewToolTip = "" Then
        NewToolTip = "Enter Title"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region
#Region "Model Property Bind : TuitionApplicant"
  '''<summary>
  ''' Bind ViewModel to Model TuitionApplicant Property
  ''' </summary>    
  <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
  Public Property TuitionApplicant As Guid
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Nothing becomes the default Guid value when no model is attached, since this identifier
        ' is not nullable.
        Return If(ItemModel Is Nothing, Nothing, ItemModel.TuitionApplicant)
      End If
    End Get
    Set(ByVal Value As Guid)
      ' Only the missing-model case stops the write; any Guid, including the default one, is
      ' passed to ChangePropertyValue.
      If ItemModel Is Nothing Then Exit Property

      Dim OldKeyFieldValue As Guid = ItemModel.TuitionApplicant
      Dim PropertyChanged As Boolean

      PropertyChanged = Me.ChangePropertyValue(ItemModel.TuitionApplicant, Value, "TuitionApplicant")

      If PropertyChanged Then
        ' Only the identifier itself is raised; TuitionApplicant_Visible does not read the value,
        ' so it has nothing to refresh.
        RaisePropertyChanged("TuitionApplicant")
      End If

      ItemModel.MarkAsModified()
      If Me.Attached = True Then ParentCollection.Modified = True
      Modified = True

      PropertyModified(Of Guid)("TuitionApplicant", OldKeyFieldValue, True)

    End Set
  End Property
#End Region

#Region "Model Label Property Bind : TuitionApplicant_Label"
  Public ReadOnly Property TuitionApplicant_Label As String
    Get
      Dim NewDescription As String = ""
      If UserGetLabelDsc("TuitionApplicant", NewDescription) = False Then
        ' Falls back to the language lookup for TuitionApplicant, with Tuition Applicant as the
        ' readable text.
        NewDescription = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
      End If
      Return NewDescription
    End Get
  End Property
#End Region

#Region "Model Visible Property Bind : TuitionApplicant_Visible"
  Public ReadOnly Property TuitionApplicant_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TuitionApplicant")
        Case CheckVisibilityEnum.IsNotVisible
          Return False

        Case CheckVisibilityEnum.IsVisible
          Return True

        ' Under UseDefault the identifier is shown in every view mode; only a user rule can hide
        ' it.
        Case CheckVisibilityEnum.UseDefault
          Select Case ViewMode
            Case ViewModeEnum.FormViewMode
              Return True

            Case Else
              Return True
          End Select

        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "Model ToolTip Property Bind : TuitionApplicant_ToolTip"
  Public ReadOnly Property TuitionApplicant_ToolTip As String
    Get
      Dim NewToolTip As String = UserDefinedToolTip("TuitionApplicant")
      If NewToolTip = "" Then
        NewToolTip = "Enter TuitionApplicant"
      End If
      Return NewToolTip
    End Get
  End Property
#End Region

#Region "Properties"
#Region "Parent Converter Properties"
  ''' <summary>
  ''' Forwards to the collection's ParentUpdateableViewModel, so the row itself holds no parent
  ''' reference. It returns Nothing when the row has no collection, as happens for rows built in
  ''' design mode.
  ''' </summary>
  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentUpdateableViewModel
      End If
    End Get
  End Property

  ''' <summary>
  ''' Forwards to the collection's ParentContainerViewModel, returning Nothing when no collection is
  ''' set, for example for a row built in design mode.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentContainerViewModel
      End If
    End Get
  End Property
#End Region

#End Region
End Class
