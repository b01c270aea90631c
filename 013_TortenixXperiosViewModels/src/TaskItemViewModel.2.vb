' Exposes one task item to a bound UI, along with read-only details of the contact who raised it.
' Each field comes with companion properties for its label, visibility, tooltip or formatted text.
' Values come from the item model when one is present, otherwise from the lookup view model
' (LKTaskItemViewModel or RaisedByContactID_ContactLK), and design mode gets fixed placeholders.
' Labels, tooltips, formatted text and visibility each ask a user hook first and only fall back to
' language strings or built-in rules when the hook gives no answer. The TaskType setter is the
' only writer. It updates the model, raises change notifications and sets the modified flags on
' the model, the view model and an attached parent collection. The constructor wires the parent,
' lookup and attach state before calling InitialiseViewModel last.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class TaskItemViewModel

#Region "View Model Public Properties"

    ''' <summary>
    ''' Visibility of the task item as a whole. User code decides first. With Notspecified every
    ''' view mode reaches Return True, so only an explicit Hide, or an enum value outside the three
    ''' handled ones, hides it.
    ''' </summary>
    Public ReadOnly Property TaskItem_Visible As Boolean
        Get
            ' "TaskItem" is the key user code receives. The field properties below use their own
            ' keys, so hiding this one does not change what they return.
            Select Case UserCodeCheckVisibility("TaskItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every branch of this inner Select is empty, so all view modes fall through
                    ' to the Return True below. A rule for one mode needs its own Return inside
                    ' that Case, as TaskType_Visible does for Create.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                        Case TortenixCoreEnums.ViewModeEnum.Update
                        Case TortenixCoreEnums.ViewModeEnum.AddChildRec
                        Case Else
                    End Select
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                ' A CheckVisibilityEnum value other than Hide, Show or Notspecified hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins. In VB, comparing Nothing with "" gives True, so a missing user
    ''' tooltip also falls back to the language string under key "TaskItem_ToolTip", with "Enter
    ''' Task Item" as the default text.
    ''' </summary>
    Public ReadOnly Property TaskItem_ToolTip As String
        Get
            Dim userDef = Me.UserDefinedToolTip("TaskItem")
            If userDef = "" Then
                userDef = XperiosLanguage.GetLanguageString("TaskItem_ToolTip", "Enter Task Item")
            End If
            Return userDef
        End Get
    End Property


    ''' <summary>
    ''' Display text for TaskType. A user hook can supply the text; when it returns False, the
    ''' numeric code is mapped here. Example: TaskType 1 gives "SLAAmendment" and 5 gives "". With
    ''' no value, Case 0 compares Nothing to 0, which is not True, so Case Else also yields "".
    ''' </summary>
    Public ReadOnly Property TaskType_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("TaskType", FormattedValue) = False Then
                Select Case Me.TaskType
                    ' The codes 0 and 1 line up with the TaskType_Generic and
                    ' TaskType_SLAAmendment visibility keys further down.
                    Case 0
                        FormattedValue = "Generic"
                    Case 1
                        FormattedValue = "SLAAmendment"
                    Case Else
                        FormattedValue = ""
                End Select
            End If
            Return FormattedValue
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to column TaskType of tblTaskItem. The getter tries design
    ''' mode, then the item model, then the lookup view model by column name, and returns 0 when
    ''' neither source exists. That fallback reads the same as the Generic code.
    ''' </summary>
    <VSEditor("tblTaskItem", "TaskType")>
    Public Property TaskType As System.Nullable(Of Integer)
        Get
            ' Design-time surfaces get 0, so they format as "Generic" and, in Create mode,
            ' TaskType_Visible hides the field.
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.TaskType
            Else
                If LKTaskItemViewModel IsNot Nothing Then
                    ' With no item model, the value is read by column name from the lookup view
                    ' model, so the string "TaskType" must match the lookup's field name.
                    Return LKTaskItemViewModel.GetValue(Of System.Nullable(Of Integer))("TaskType")
                Else
                    Return 0
                End If
            End If
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            ' The setter acts only with a value and an item model. Assigning Nothing, or setting
            ' on a view model backed only by the lookup, is ignored without error, and the lookup
            ' view model is never written.
            If value.HasValue AndAlso Me.ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue touches ItemModel.TaskType,
                ' so PropertyModified below receives the pre-change value.
                Dim oldvalue As New System.Nullable(Of Integer)(Me.ItemModel.TaskType)
                ' Notifications are raised only when ChangePropertyValue returns True.
                ' TaskType_Formatted is raised alongside TaskType because its text is derived from
                ' TaskType.
                If ChangePropertyValue(Of Integer)(Me.ItemModel.TaskType, value.Value, "TaskType") Then
                    Me.RaisePropertyChanged("TaskType")
                    Me.RaisePropertyChanged("TaskType_Formatted")
                End If
                ' These bookkeeping steps sit outside the If above. Assigning the same value again
                ' still marks the model, the view model and (when attached) the parent collection
                ' as modified, and still reports the change.
                Me.ItemModel.MarkAsModified()
                ' Only attached items flag the parent collection. This matches the constructor,
                ' which adds only attached items to the collection's VmList.
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The change is reported with the old value captured earlier, after all the
                ' Modified flags are already set.
                Me.PropertyModified(Of System.Nullable(Of Integer))("TaskType", oldvalue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user label override comes first. Otherwise the language string under key "TaskType" is
    ''' used, defaulting to "Task Type".
    ''' </summary>
    Public ReadOnly Property TaskType_Label As String
        Get
            Dim lblCaption As String = ""
            If UserGetLabelDsc("TaskType", lblCaption) = False Then
                lblCaption = XperiosLanguage.GetLanguageString("TaskType", "Task Type")
            End If
            Return lblCaption
        End Get
    End Property

    ''' <summary>
    ''' In Create mode, visibility depends on the current code: 0 (Generic, or the no-source
    ''' fallback) hides the field and any other number shows it. With no value, Me.TaskType = 0
    ''' yields Nothing, which If treats as False, so the field shows. Update, AddChildRec and other
    ''' modes reach Return True.
    ''' </summary>
    Public ReadOnly Property TaskType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            If Me.TaskType = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Update
                        Case TortenixCoreEnums.ViewModeEnum.AddChildRec
                        Case Else
                    End Select
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Generic option. There is no view-mode or value rule, so it shows unless
    ''' user code returns Hide or an unrecognised value.
    ''' </summary>
    Public ReadOnly Property TaskType_Generic_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskType_Generic")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Behaves like the Generic option under key "TaskType_SLAAmendment". Neither option checks the
    ''' current TaskType, so both can be visible at once.
    ''' </summary>
    Public ReadOnly Property TaskType_SLAAmendment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskType_SLAAmendment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for TaskType. As with TaskItem, an empty or Nothing user tooltip falls back to key
    ''' "TaskType_ToolTip", defaulting to "Enter Task Type".
    ''' </summary>
    Public ReadOnly Property TaskType_ToolTip As String
        Get
            Dim userDef = Me.UserDefinedToolTip("TaskType")
            If userDef = "" Then
                userDef = XperiosLanguage.GetLanguageString("TaskType_ToolTip", "Enter Task Type")
            End If
            Return userDef
        End Get
    End Property


#End Region

#Region "LK View Models"

    ''' <summary>
    ''' Typed access to the stored LKViewModel, which is set either by the constructor argument or
    ''' by InitLookupViewModel. The TaskType getter reads through this when there is no item model,
    ''' and falls back to 0 when it is Nothing.
    ''' </summary>
    Public ReadOnly Property LKTaskItemViewModel As LKTaskItemViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The root is taken from the parent collection. With no parent collection, ?. makes this
    ''' Nothing instead of throwing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            Return Me.ParentCollection?.RootViewModel
        End Get
    End Property

    'Constructor for model based view model
    Sub New(ParentCollection As TaskItemViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        ' Parent links are stored first. ParentViewModel is read through ?., so a Nothing parent
        ' collection is tolerated at this step.
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        ' The lookup view model may be Nothing here. ComplexViewModel is recorded before
        ' initialisation so that later code can skip building a lookup view model.
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel 'Saves us trying to create a lk view model
        ' Only attached view models join the parent collection's VmList, and the TaskType setter
        ' checks the same Attached flag before marking the collection modified.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If

        ' InitialiseViewModel is called last, after every field above is assigned, so anything it
        ' reads from them is already in place.
        Me.ItemTypeDsc = "TaskItems"
        Me.InitialiseViewModel()

    End Sub

#Region "Lookup View Model"

    ''' <summary>
    ''' Builds an empty lookup view model around a new LKTaskItemModel and replaces whatever
    ''' LKViewModel held before.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim vm = New LKTaskItemViewModel() With {
                .LKTaskItemModel = New Models.LKTaskItemModel()
            }
        Me.LKViewModel = vm
    End Sub

#End Region

#Region "Properties"


    ''' <summary>
    ''' Contact name of the raised-by contact, read from RaisedByContactID_ContactLK. The ?. yields
    ''' Nothing when that lookup is absent. The attribute declares tblContact.ContactName with
    ''' MaxLength 100.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property RaisedByContactID_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows a fixed placeholder. Being non-empty, it also makes the
                ' Create-mode visibility rule show the field in the designer.
                Return "(ContactName Value)"
            End If
            Return RaisedByContactID_ContactLK?.ContactName

        End Get
    End Property

    ''' <summary>
    ''' The user override is keyed by the prefixed property name, but the language fallback uses the
    ''' bare key "ContactName". The translated caption is therefore shared with any other property
    ''' using that key, while overrides stay per property.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_ContactName_Label As String
        Get
            Dim lblCaption As String = ""
            If UserGetLabelDsc("RaisedByContactID_ContactName", lblCaption) = False Then
                lblCaption = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return lblCaption
        End Get
    End Property

    ''' <summary>
    ''' In Create mode an empty name hides the field. Nothing = "" is True in VB, so a missing
    ''' contact lookup hides it too. Example: Create with no lookup loaded gives a Nothing name and
    ''' the field is hidden; in Update the same state returns True, and a blank field is shown.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RaisedByContactID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            If Me.RaisedByContactID_ContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Update
                        Case TortenixCoreEnums.ViewModeEnum.AddChildRec
                        Case Else
                    End Select
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Flag from the contact lookup declared against tblContact.Individual. Design mode returns
    ''' False.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property RaisedByContactID_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return RaisedByContactID_ContactLK?.Individual
        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to language key "Individual" with the same English default.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_Individual_Label As String
        Get
            Dim lblCaption As String = ""
            If UserGetLabelDsc("RaisedByContactID_Individual", lblCaption) = False Then
                lblCaption = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return lblCaption
        End Get
    End Property

    ''' <summary>
    ''' Unlike the text fields, Individual has no Create-mode rule. It stays visible in every view
    ''' mode unless user code returns Hide or an unrecognised value.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RaisedByContactID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                        Case TortenixCoreEnums.ViewModeEnum.Update
                        Case TortenixCoreEnums.ViewModeEnum.AddChildRec
                        Case Else
                    End Select
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact title, declared with MaxLength 10. It is Nothing when no contact lookup is loaded,
    ''' and a placeholder in design mode.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property RaisedByContactID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If
            Return RaisedByContactID_ContactLK?.Title

        End Get
    End Property

    ''' <summary>
    ''' Caption uses the bare language key "Title", defaulting to "Title".
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_Title_Label As String
        Get
            Dim lblCaption As String = ""
            If UserGetLabelDsc("RaisedByContactID_Title", lblCaption) = False Then
                lblCaption = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return lblCaption
        End Get
    End Property

    ''' <summary>
    ''' The Create-mode rule here tests the title, so a contact with no title hides this field while
    ''' its other fields may still show.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RaisedByContactID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            If Me.RaisedByContactID_Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Update
                        Case TortenixCoreEnums.ViewModeEnum.AddChildRec
                        Case Else
                    End Select
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First name from the contact lookup, declared with MaxLength 30. It is Nothing when the
    ''' lookup is absent.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property RaisedByContactID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            Return RaisedByContactID_ContactLK?.FirstName

        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to key "FirstName", defaulting to "First Name".
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_FirstName_Label As String
        Get
            Dim lblCaption As String = ""
            If UserGetLabelDsc("RaisedByContactID_FirstName", lblCaption) = False Then
                lblCaption = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return lblCaption
        End Get
    End Property

    ''' <summary>
    ''' The field is hidden in Create mode while the first name is empty or Nothing; every other
    ''' mode shows it.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RaisedByContactID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            If Me.RaisedByContactID_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Update
                        Case TortenixCoreEnums.ViewModeEnum.AddChildRec
                        Case Else
                    End Select
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Middle name from the contact lookup, declared with MaxLength 30.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property RaisedByContactID_MiddleName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            End If
            Return RaisedByContactID_ContactLK?.MiddleName

        End Get
    End Property

    Public ReadOnly Property RaisedByContactID_MiddleName_Label As String
        Get
            Dim lblCaption As String = ""
            If UserGetLabelDsc("RaisedByContactID_MiddleName", lblCaption) = False Then
                lblCaption = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return lblCaption
        End Get
    End Property

    ''' <summary>
    ''' Because many contacts have no middle name, the Create-mode empty check will often hide this
    ''' field even when a contact is loaded.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RaisedByContactID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            If Me.RaisedByContactID_MiddleName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Update
                        Case TortenixCoreEnums.ViewModeEnum.AddChildRec
                        Case Else
                    End Select
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last name from the contact lookup, declared with MaxLength 30.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property RaisedByContactID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            Return RaisedByContactID_ContactLK?.LastName

        End Get
    End Property

    ''' <summary>
    ''' Caption falls back to key "LastName", defaulting to "Last Name".
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_LastName_Label As String
        Get
            Dim lblCaption As String = ""
            If UserGetLabelDsc("RaisedByContactID_LastName", lblCaption) = False Then
                lblCaption = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return lblCaption
        End Get
    End Property

    ''' <summary>
    ''' Same Create-mode empty check as the other name parts, applied to the last name.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RaisedByContactID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            If Me.RaisedByContactID_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Update
                        Case TortenixCoreEnums.ViewModeEnum.AddChildRec
                        Case Else
                    End Select
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Alternative name of the contact, declared with MaxLength 100, which is wider than the 30
    ''' used for the name parts.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property RaisedByContactID_KnownAs As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(KnownAs Value)"
            End If
            Return RaisedByContactID_ContactLK?.KnownAs

        End Get
    End Property

    Public ReadOnly Property RaisedByContactID_KnownAs_Label As String
        Get
            Dim lblCaption As String = ""
            If UserGetLabelDsc("RaisedByContactID_KnownAs", lblCaption) = False Then
                lblCaption = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return lblCaption
        End Get
    End Property

    ''' <summary>
    ''' In Create mode the field is shown only when KnownAs has text.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RaisedByContactID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            If Me.RaisedByContactID_KnownAs = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Update
                        Case TortenixCoreEnums.ViewModeEnum.AddChildRec
                        Case Else
                    End Select
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Personal email from the contact lookup, declared with MaxLength 100.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property RaisedByContactID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If
            Return RaisedByContactID_ContactLK?.Email

        End Get
    End Property

    ''' <summary>
    ''' The user override key is "RaisedByContactID_Email", while the caption fallback key is
    ''' "Email".
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_Email_Label As String
        Get
            Dim lblCaption As String = ""
            If UserGetLabelDsc("RaisedByContactID_Email", lblCaption) = False Then
                lblCaption = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return lblCaption
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided independently of WorkEmail, so either address can be shown alone in
    ''' Create mode.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RaisedByContactID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            If Me.RaisedByContactID_Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Update
                        Case TortenixCoreEnums.ViewModeEnum.AddChildRec
                        Case Else
                    End Select
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Work email from the contact lookup, declared with MaxLength 100.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property RaisedByContactID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            End If
            Return RaisedByContactID_ContactLK?.WorkEmail

        End Get
    End Property

    Public ReadOnly Property RaisedByContactID_WorkEmail_Label As String
        Get
            Dim lblCaption As String = ""
            If UserGetLabelDsc("RaisedByContactID_WorkEmail", lblCaption) = False Then
                lblCaption = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return lblCaption
        End Get
    End Property

    ''' <summary>
    ''' The field is hidden in Create mode while WorkEmail is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RaisedByContactID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            If Me.RaisedByContactID_WorkEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Update
                        Case TortenixCoreEnums.ViewModeEnum.AddChildRec
                        Case Else
                    End Select
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Web address from the contact lookup, declared with MaxLength 256, the widest limit in this
    ''' file.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property RaisedByContactID_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            End If
            Return RaisedByContactID_ContactLK?.WebSiteURL

        End Get
    End Property

    Public ReadOnly Property RaisedByContactID_WebSiteURL_Label As String
        Get
            Dim lblCaption As String = ""
            If UserGetLabelDsc("RaisedByContactID_WebSiteURL", lblCaption) = False Then
                ' Caption falls back to key "WebSiteURL", defaulting to "Web Site URL".
                lblCaption = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return lblCaption
        End Get
    End Property

    ''' <summary>
    ''' Create mode hides this field when the address is empty or the lookup is missing.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RaisedByContactID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            If Me.RaisedByContactID_WebSiteURL = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Update
                        Case TortenixCoreEnums.ViewModeEnum.AddChildRec
                        Case Else
                    End Select
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First landline number from the contact lookup, declared with MaxLength 20 like the other
    ''' phone fields.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property RaisedByContactID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            End If
            Return RaisedByContactID_ContactLK?.LandLine1

        End Get
    End Property

    Public ReadOnly Property RaisedByContactID_LandLine1_Label As String
        Get
            Dim lblCaption As String = ""
            If UserGetLabelDsc("RaisedByContactID_LandLine1", lblCaption) = False Then
                lblCaption = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return lblCaption
        End Get
    End Property

    ''' <summary>
    ''' The empty check applies to LandLine1 alone, so a contact with only LandLine2 shows just the
    ''' second line in Create mode.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RaisedByContactID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            If Me.RaisedByContactID_LandLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Update
                        Case TortenixCoreEnums.ViewModeEnum.AddChildRec
                        Case Else
                    End Select
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second landline number, declared with MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property RaisedByContactID_LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine2 Value)"
            End If
            Return RaisedByContactID_ContactLK?.LandLine2

        End Get
    End Property

    Public ReadOnly Property RaisedByContactID_LandLine2_Label As String
        Get
            Dim lblCaption As String = ""
            If UserGetLabelDsc("RaisedByContactID_LandLine2", lblCaption) = False Then
                lblCaption = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return lblCaption
        End Get
    End Property

    ''' <summary>
    ''' The field is visible in Create mode only when LandLine2 is filled.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RaisedByContactID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            If Me.RaisedByContactID_LandLine2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Update
                        Case TortenixCoreEnums.ViewModeEnum.AddChildRec
                        Case Else
                    End Select
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First mobile number, declared with MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property RaisedByContactID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If
            Return RaisedByContactID_ContactLK?.Mobile1

        End Get
    End Property

    Public ReadOnly Property RaisedByContactID_Mobile1_Label As String
        Get
            Dim lblCaption As String = ""
            If UserGetLabelDsc("RaisedByContactID_Mobile1", lblCaption) = False Then
                lblCaption = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return lblCaption
        End Get
    End Property

    ''' <summary>
    ''' In Create mode a blank Mobile1 hides the field; other view modes show it regardless.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RaisedByContactID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            If Me.RaisedByContactID_Mobile1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Update
                        Case TortenixCoreEnums.ViewModeEnum.AddChildRec
                        Case Else
                    End Select
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second mobile number, declared with MaxLength 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property RaisedByContactID_Mobile2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile2 Value)"
            End If
            Return RaisedByContactID_ContactLK?.Mobile2

        End Get
    End Property

    Public ReadOnly Property RaisedByContactID_Mobile2_Label As String
        Get
            Dim lblCaption As String = ""
            If UserGetLabelDsc("RaisedByContactID_Mobile2", lblCaption) = False Then
                lblCaption = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return lblCaption
        End Get
    End Property

    ''' <summary>
    ''' This follows the same Create-mode rule as Mobile1, but tested on Mobile2.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_Mobile2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RaisedByContactID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            If Me.RaisedByContactID_Mobile2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Update
                        Case TortenixCoreEnums.ViewModeEnum.AddChildRec
                        Case Else
                    End Select
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First address line from the contact lookup, declared with MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property RaisedByContactID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            Return RaisedByContactID_ContactLK?.AddressLine1

        End Get
    End Property

    Public ReadOnly Property RaisedByContactID_AddressLine1_Label As String
        Get
            Dim lblCaption As String = ""
            If UserGetLabelDsc("RaisedByContactID_AddressLine1", lblCaption) = False Then
                lblCaption = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return lblCaption
        End Get
    End Property

    ''' <summary>
    ''' In Create mode the field is hidden while AddressLine1 is empty or the lookup is absent.
    ''' </summary>
    Public ReadOnly Property RaisedByContactID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RaisedByContactID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            If Me.RaisedByContactID_AddressLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.Update
                        Case TortenixCoreEnums.ViewModeEnum.AddChildRec
                        Case Else
                    End Select
                    'Null specified, work it out from  configuration
                    'Not Null value
                    'All other scenarios.......
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second address line, declared with MaxLength 50. In design mode it returns its own
    ''' placeholder.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property RaisedByContactID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If
            Return RaisedByContactID_ContactLK?.AddressLine2

        End Get
    End Property

    Public ReadOnly Property RaisedByContactID_AddressLine2_Label As String
        Get
            Dim lblCaption As String = ""
            If UserGetLabelDsc("RaisedByContactID_AddressLine2", lblCaption) = False Then
                lblCaption = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return lblCaption
        End Get
    End Property

#End Region

End Class
