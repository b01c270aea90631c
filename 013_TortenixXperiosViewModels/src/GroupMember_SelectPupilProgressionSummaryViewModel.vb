' Wraps one pupil progression summary record so a list UI can bind to it. Each field of the
' underlying model gets a read/write property plus `_Label`, `_Visible` and `_ToolTip` companions;
' some nullable fields also get an `_IsChecked` toggle. Getters read through `ItemModel`, the
' typed view of `ItemModelBase`. Setters do five things in turn: write the value via
' `ChangePropertyValue`, raise change notifications, mark the model, this item and (when attached)
' the parent collection as modified, and report the prior value to `PropertyModified`. Labels,
' tooltips and visibility first ask user-defined overrides and then fall back to language strings,
' "Enter X" text, or a check of `ViewMode` against blank values. Until `ItemModelBase` is
' assigned, every setter does nothing and every getter returns its type's default, except in
' design mode, where getters return fixed sample values.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel


''' <summary>
''' A list item view model owned by a
''' `GroupMember_SelectPupilProgressionSummaryViewModelCollection`. `ItemModelBase`, `Attached`,
''' `Modified`, `ViewMode` and the `User*` lookup helpers are used here without being declared, so
''' they come from `ListItemBaseViewModel`.
''' </summary>
Public Class GroupMember_SelectPupilProgressionSummaryViewModel
    Inherits ListItemBaseViewModel
#Region "Construction and Destruction"
    ''' <summary>
    ''' Shadows the base member so callers get the collection as its concrete type. `CType` passes
    ''' `Nothing` through unchanged, and throws `InvalidCastException` if `ParentListCollection`
    ''' holds a collection of another type.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As GroupMember_SelectPupilProgressionSummaryViewModelCollection
        Get
            Return CType(ParentListCollection, GroupMember_SelectPupilProgressionSummaryViewModelCollection)
        End Get
    End Property
    ''' <summary>
    ''' The getter and setter both go through `ItemModelBase`, so this property and the base field
    ''' always refer to the same object. Every field property below reads and writes this model, and
    ''' treats `Nothing` as "no record loaded".
    ''' </summary>
    Public Shadows Property ItemModel As GroupMember_SelectPupilProgressionSummaryModel
        Get
            Return CType(ItemModelBase, GroupMember_SelectPupilProgressionSummaryModel)
        End Get
        Set(value As GroupMember_SelectPupilProgressionSummaryModel)
            ItemModelBase = value
        End Set
    End Property
    ''' <summary>
    ''' `Attach` decides two things: whether the item joins the parent's `VmList`, and whether later
    ''' edits flag the parent collection as modified.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As GroupMember_SelectPupilProgressionSummaryViewModelCollection, ByVal Attach As Boolean)
        ' In design mode no parent is linked at all, so `ParentCollection` and the two
        ' `Parent*ViewModel` properties stay unset for designer instances.
        If Not Bootstrapper.IsDesignMode Then
            ' Must come before the `VmList.Add` call, because `Me.ParentCollection` is only a cast
            ' of `ParentListCollection` and would be `Nothing` otherwise.
            MyBase.ParentListCollection = ParentCollection
            Attached = Attach
            ' With `Attach` False the item is built against the parent but kept out of its list,
            ' and the setters below skip `ParentCollection.Modified`.
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' Set before the two initialisation calls so it is already in place while they run.
        ItemTypeDsc = "GroupMember_SelectPupilProgressionSummarys"
        ' Runs after the parent link and `ItemTypeDsc` are set, and before `DefineMenuToolBar`, in
        ' that fixed order on every construction.
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' Supplies a bindable instance for the designer, backed by a fresh collection and an empty
    ''' model.
    ''' </summary>
    Public Shared ReadOnly Property GroupMember_SelectPupilProgressionSummaryViewModel_DesignMode As GroupMember_SelectPupilProgressionSummaryViewModel
        Get
            ' Passes `Attach` True, but the constructor only adds the item to the new collection's
            ' `VmList` when not in design mode.
            Dim model = New GroupMember_SelectPupilProgressionSummaryViewModel(New GroupMember_SelectPupilProgressionSummaryViewModelCollection, True)

            Dim designModel As New GroupMember_SelectPupilProgressionSummaryModel
            model.ItemModelBase = designModel ' Can try to apply values here, but just as likely that exception throw

            Return model
        End Get
    End Property

#End Region
#Region "Properties and Data Getters and Setters"


    ' Start Desiger Generated

    <VSEditor("tblAcademicYear", "AcademicYear")> _
    Public Property AcademicYear As Guid
        Get
            ' Design mode returns a constant sample without touching the model, so designer
            ' previews never depend on `ItemModel`.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYear
            Else
                ' `Nothing` converts to the default `Guid` here, so a missing model and a stored
                ' default key look the same to callers.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)

            ' With no model loaded the assignment is silently dropped: no notification, no
            ' modified flags.
            If ItemModel IsNot Nothing Then
                ' Read before `ChangePropertyValue` runs, so `PropertyModified` receives the value
                ' as it was before this assignment.
                Dim LatestValue = ItemModel.AcademicYear
                ' The property-changed notification fires only when `ChangePropertyValue` returns
                ' True. The modified flags that follow are set regardless.
                If ChangePropertyValue(Of Guid)(ItemModel.AcademicYear, value, "AcademicYear") Then Me.RaisePropertyChanged("AcademicYear")
                ' Runs even when the new value equals the old one, so assigning an unchanged value
                ' still marks the model, this item and (if attached) the parent collection as
                ' modified.
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("AcademicYear", LatestValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim LabelDsc As String = ""
            ' `UserGetLabelDsc` fills `LabelDsc` by reference and returns True when a user-defined
            ' label exists. Otherwise the language string for key "AcademicYear" is used, with
            ' "Academic Year" as its default text.
            If Not UserGetLabelDsc("AcademicYear", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' `Hidden` maps to False and `Visible` to True. Any enum value not listed falls to
            ' `Case Else` and hides the field.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                ' Unlike most fields here, this branch has no blank check, so `WriteIfNotBlank`
                ' behaves like `Visible` for this property.
                Case TortenixCoreEnums.CheckVisibilityEnum.WriteIfNotBlank
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("AcademicYear")
            ' An empty user tooltip is replaced by fixed English text built from the property
            ' name.
            If ToolTip = "" Then ToolTip = "Enter AcademicYear"
            Return ToolTip
        End Get
    End Property
    <VSEditor("tblAcademicYear", "AcademicYearNo")> _
    Public Property AcademicYearNo As Integer
        Get
            ' Design-mode sample value for the year number.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYearNo
            Else
                ' `Nothing` becomes 0 for an `Integer`, so with no model the year number reads as
                ' 0, which `AcademicYearNo_Visible` treats as blank.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)

            If ItemModel IsNot Nothing Then
                Dim LatestValue = ItemModel.AcademicYearNo
                If ChangePropertyValue(Of Integer)(ItemModel.AcademicYearNo, value, "AcademicYearNo") Then Me.RaisePropertyChanged("AcademicYearNo")
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Integer)("AcademicYearNo", LatestValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AcademicYearNo_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("AcademicYearNo", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WriteIfNotBlank
                    ' For example, in `Read` mode with `AcademicYearNo` = 0 the field is hidden.
                    ' In any other mode, or with a value such as 3, it is shown.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read AndAlso AcademicYearNo = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AcademicYearNo_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("AcademicYearNo")
            If ToolTip = "" Then ToolTip = "Enter AcademicYearNo"
            Return ToolTip
        End Get
    End Property
    <VSEditor("tblGroup", "ActivityDsc", MaxLength:=100)> _
    Public Property ActivityDsc As String
        Get
            ' The design-mode sample text names GroupDsc rather than ActivityDsc; it is only
            ' placeholder text.
            If Bootstrapper.IsDesignMode Then Return "(GroupDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityDsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A `Nothing` assignment is ignored entirely, so this field cannot be set to `Nothing`
            ' through the view model, though "" is accepted and clears it.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim LatestValue = ItemModel.ActivityDsc
                    ' Only the `ActivityDsc` notification is raised. `ActivityDsc_Visible` depends
                    ' on this value but is not re-announced, so bound visibility refreshes only
                    ' when something else raises it.
                    If ChangePropertyValue(Of String)(ItemModel.ActivityDsc, value, "ActivityDsc") Then Me.RaisePropertyChanged("ActivityDsc")
                    ItemModel.MarkAsModified()
                    If Attached Then Me.ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)("ActivityDsc", LatestValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityDsc_Label As String ' old one was GroupDsc_Label
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ActivityDsc", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity") ' Also Assumes Model has a define GroupDsc, therefor enums can only be got if base property defined in model
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WriteIfNotBlank
                    ' VB string equality treats `Nothing` as equal to "", so a missing description
                    ' and an empty one both hide the field in `Read` mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read AndAlso ActivityDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityDsc_ToolTip As String ' old one was GroupDsc_ToolTip
        Get
            ' The user tooltip is looked up under key "GroupDsc", not "ActivityDsc", so an
            ' override must be stored under that key to take effect.
            Dim ToolTip As String = UserDefinedToolTip("GroupDsc")
            If ToolTip = "" Then ToolTip = "Enter GroupDsc"
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Depends on `DOB`; the `DOB` setter raises a change for this property so bound text refreshes
    ''' when the date changes.
    ''' </summary>
    Public ReadOnly Property DOB_Formatted As String ' old one was StartDate_Formatted
        Get
            Dim TextValue As String = ""
            ' A user-supplied format wins when `UserGetFormattedValue` returns True. Otherwise the
            ' date is formatted here, and no date gives "".
            If Not UserGetFormattedValue("DOB", TextValue) Then
                If DOB.HasValue Then
                    ' Uses the current UI culture for month names. For example, 1 January 2000
                    ' becomes "01-Jan-00" under an English culture.
                    TextValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DOB)
                End If
            End If
            Return TextValue
        End Get
    End Property
    <VSEditor("tblPupil", "DOB")> _
    Public Property DOB As Date? ' old one was StartDate
        Get
            ' `CDate` parses this string with the current culture's rules.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                ' Both branches yield the model's value, since a `Date?` without a value is the
                ' same as `Nothing`.
                If ItemModel.DOB.HasValue Then
                    Return ItemModel.DOB
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date?)

            If ItemModel IsNot Nothing Then
                Dim LatestValue = ItemModel.DOB
                ' `DOB_Formatted` and `DOB_Visible` are derived from `DOB`, so they are
                ' re-announced together with it, but only when the value actually changed.
                If ChangePropertyValue(Of Date?)(ItemModel.DOB, value, "DOB") Then
                    Me.RaisePropertyChanged("DOB")
                    Me.RaisePropertyChanged("DOB_Formatted")
                    Me.RaisePropertyChanged("DOB_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Date?)("DOB", LatestValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DOB_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("DOB", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("DOB", "DOB")
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Lets a checkbox drive whether a date is present. Reading it just tests `DOB.HasValue`.
    ''' </summary>
    Public Property DOB_IsChecked As Boolean
        Get
            Return DOB.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Captures the prior presence of a date so `PropertyModified` can report the
            ' checkbox's old state.
            Dim LatestValue = DOB.HasValue
            If Not value Then
                ' Assigning through the `DOB` property, not the model, reuses its notifications
                ' and modified-flag handling.
                DOB = Nothing
            Else
                ' Checking the box stores today's date with the time set to midnight. This
                ' replaces any date already present, even if the box was already checked.
                DOB = Date.Now.Date
            End If
            ' Raised on every assignment, whether or not `DOB` actually changed.
            Me.RaisePropertyChanged("DOB_IsChecked")
            Me.RaisePropertyChanged("DOB_Visible")
            PropertyModified(Of Boolean)("DOB_IsChecked", LatestValue, True)
        End Set
    End Property
    Public ReadOnly Property DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WriteIfNotBlank
                    ' Example: in `Read` mode with no date the field is hidden. Once a date is
                    ' set, or in an editing mode, it shows.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read AndAlso Not DOB.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DOB_ToolTip As String
        Get
            ' As with the other tooltips, "" from the user lookup means no override exists.
            Dim ToolTip As String = UserDefinedToolTip("DOB")
            If ToolTip = "" Then ToolTip = "Enter DOB"
            Return ToolTip
        End Get
    End Property
    <VSEditor("", "HireID")> _
    Public Property HireID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' Returns the model's nullable value as is. An empty model value and a missing
                ' model both give `Nothing`.
                If ItemModel.HireID.HasValue Then
                    Return ItemModel.HireID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)

            If ItemModel IsNot Nothing Then
                Dim LatestValue = ItemModel.HireID
                ' `HireID_Visible` depends on `HasValue`, so it is re-announced whenever the ID
                ' changes.
                If ChangePropertyValue(Of Guid?)(ItemModel.HireID, value, "HireID") Then
                    Me.RaisePropertyChanged("HireID")
                    Me.RaisePropertyChanged("HireID_Visible")
                End If
                ' As with the other setters, the modified flags are set even when the ID was
                ' unchanged.
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)("HireID", LatestValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property HireID_Label As String
        Get
            Dim LabelDsc As String = ""
            ' Falls back to the language string for "HireID", whose default text is "Hire ID".
            If Not UserGetLabelDsc("HireID", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            Return LabelDsc
        End Get
    End Property
    Public Property HireID_IsChecked As Boolean
        Get
            Return HireID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim LatestValue = HireID.HasValue
            If Not value Then
                HireID = Nothing
            Else
                HireID = Nothing
            End If
            Me.RaisePropertyChanged("HireID_IsChecked")
            Me.RaisePropertyChanged("HireID_Visible")
            PropertyModified(Of Boolean)("HireID_IsChecked", LatestValue, True)
        End Set
    End Property
    Public ReadOnly Property HireID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WriteIfNotBlank
                    ' Example: `Read` mode with `HireID` = `Nothing` hides the field; any ID, or a
                    ' non-`Read` mode, shows it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read AndAlso Not HireID.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property HireID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("HireID")
            If ToolTip = "" Then ToolTip = "Enter HireID"
            Return ToolTip
        End Get
    End Property
    <VSEditor("tblContact", "PupilFirstName", MaxLength:=30)> _
    Public Property PupilFirstName As String
        Get
            ' Design-mode placeholder text for the first name.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.PupilFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' `Nothing` is ignored, as with the other string fields; "" is stored.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim LatestValue = ItemModel.PupilFirstName
                    ' Only the name itself is announced. `PupilFirstName_Visible` is not re-raised
                    ' here.
                    If ChangePropertyValue(Of String)(ItemModel.PupilFirstName, value, "PupilFirstName") Then Me.RaisePropertyChanged("PupilFirstName")
                    ItemModel.MarkAsModified()
                    If Attached Then Me.ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)("PupilFirstName", LatestValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property PupilFirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilFirstName", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name") ' Also Assumes Model has a define FirstName, therefor enums can only be got if base property defined in model
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WriteIfNotBlank
                    ' A `Nothing` or "" first name hides the field in `Read` mode, because VB
                    ' compares `Nothing` equal to "".
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read AndAlso PupilFirstName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            ' The override key is "FirstName", not "PupilFirstName", so user tooltips must be
            ' stored under that key.
            Dim ToolTip As String = UserDefinedToolTip("FirstName")
            If ToolTip = "" Then ToolTip = "Enter FirstName"
            Return ToolTip
        End Get
    End Property
    <VSEditor("tblGroupMember", "PupilID")> _
    Public Property PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' A pupil ID without a value and a missing model both yield `Nothing`.
                If ItemModel.PupilID.HasValue Then
                    Return ItemModel.PupilID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)

            If ItemModel IsNot Nothing Then
                Dim LatestValue = ItemModel.PupilID
                ' Re-announces `PupilID_Visible` alongside the ID, because visibility depends on
                ' whether an ID is present.
                If ChangePropertyValue(Of Guid?)(ItemModel.PupilID, value, "PupilID") Then
                    Me.RaisePropertyChanged("PupilID")
                    Me.RaisePropertyChanged("PupilID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)("PupilID", LatestValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The default label text is "Pupil ID" when no user label is defined.
            If Not UserGetLabelDsc("PupilID", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return LabelDsc
        End Get
    End Property
    Public Property PupilID_IsChecked As Boolean
        Get
            Return PupilID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim LatestValue = PupilID.HasValue
            If Not value Then
                PupilID = Nothing
            Else
                PupilID = Nothing
            End If
            Me.RaisePropertyChanged("PupilID_IsChecked")
            Me.RaisePropertyChanged("PupilID_Visible")
            PropertyModified(Of Boolean)("PupilID_IsChecked", LatestValue, True)
        End Set
    End Property
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WriteIfNotBlank
                    ' Example: in `Read` mode with no pupil ID the field is hidden; any ID makes
                    ' it visible.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read AndAlso Not PupilID.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PupilID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PupilID")
            If ToolTip = "" Then ToolTip = "Enter PupilID"
            Return ToolTip
        End Get
    End Property
    <VSEditor("tblContact", "PupilLastName", MaxLength:=30)> _
    Public Property PupilLastName As String
        Get
            ' Design-mode placeholder text for the last name.
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.PupilLastName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' `Nothing` assignments are dropped before the model is touched; "" goes through.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim LatestValue = ItemModel.PupilLastName
                    ' Only the last-name notification is raised; its visibility is not
                    ' re-announced.
                    If ChangePropertyValue(Of String)(ItemModel.PupilLastName, value, "PupilLastName") Then Me.RaisePropertyChanged("PupilLastName")
                    ItemModel.MarkAsModified()
                    If Attached Then Me.ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)("PupilLastName", LatestValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilLastName", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name") ' Also Assumes Model has a define LastName, therefor enums can only be got if base property defined in model
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WriteIfNotBlank
                    ' `Nothing` and "" both count as blank here, hiding the field in `Read` mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read AndAlso PupilLastName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            ' The tooltip override is read from key "LastName" rather than the property's own
            ' name.
            Dim ToolTip As String = UserDefinedToolTip("LastName")
            If ToolTip = "" Then ToolTip = "Enter LastName"
            Return ToolTip
        End Get
    End Property
    <VSEditor("", "ResourceGroupDsc", MaxLength:=1)> _
    Public Property ResourceGroupDsc As String
        Get
            ' Design-mode placeholder text for the resource group.
            If Bootstrapper.IsDesignMode Then Return "(ResourceGroupDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ResourceGroupDsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' As with the other string setters, `Nothing` is ignored while "" is stored.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim LatestValue = ItemModel.ResourceGroupDsc
                    ' Only `ResourceGroupDsc` itself is announced on change.
                    If ChangePropertyValue(Of String)(ItemModel.ResourceGroupDsc, value, "ResourceGroupDsc") Then Me.RaisePropertyChanged("ResourceGroupDsc")
                    ItemModel.MarkAsModified()
                    If Attached Then Me.ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)("ResourceGroupDsc", LatestValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ResourceGroupDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ResourceGroupDsc", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group") ' Also Assumes Model has a define ResourceGroupDsc, therefor enums can only be got if base property defined in model
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WriteIfNotBlank
                    ' Example: `Read` mode with "" or `Nothing` hides the field; any non-empty
                    ' text shows it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read AndAlso ResourceGroupDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ResourceGroupDsc_ToolTip As String
        Get
            ' Uses the property's own name as the override key, with "Enter ResourceGroupDsc" as
            ' the fallback.
            Dim ToolTip As String = UserDefinedToolTip("ResourceGroupDsc")
            If ToolTip = "" Then ToolTip = "Enter ResourceGroupDsc"
            Return ToolTip
        End Get
    End Property
    <VSEditor("", "SchoolID")> _
    Public Property SchoolID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' Both branches give the model's nullable value. A missing model also gives
                ' `Nothing`.
                If ItemModel.SchoolID.HasValue Then
                    Return ItemModel.SchoolID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)

            If ItemModel IsNot Nothing Then
                Dim LatestValue = ItemModel.SchoolID
                ' `SchoolID_Visible` is re-announced along with the ID because it depends on
                ' `HasValue`.
                If ChangePropertyValue(Of Guid?)(ItemModel.SchoolID, value, "SchoolID") Then
                    Me.RaisePropertyChanged("SchoolID")
                    Me.RaisePropertyChanged("SchoolID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)("SchoolID", LatestValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SchoolID_Label As String
        Get
            Dim LabelDsc As String = ""
            ' Default label text is "School ID" when no user label exists.
            If Not UserGetLabelDsc("SchoolID", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            Return LabelDsc
        End Get
    End Property
    Public Property SchoolID_IsChecked As Boolean
        Get
            Return SchoolID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim LatestValue = SchoolID.HasValue
            If Not value Then
                SchoolID = Nothing
            Else
                SchoolID = Nothing
            End If
            Me.RaisePropertyChanged("SchoolID_IsChecked")
            Me.RaisePropertyChanged("SchoolID_Visible")
            PropertyModified(Of Boolean)("SchoolID_IsChecked", LatestValue, True)
        End Set
    End Property
    Public ReadOnly Property SchoolID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WriteIfNotBlank
                    ' Example: `Read` mode with no school ID hides the field; otherwise it is
                    ' visible.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read AndAlso Not SchoolID.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SchoolID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SchoolID")
            If ToolTip = "" Then ToolTip = "Enter SchoolID"
            Return ToolTip
        End Get
    End Property
    <VSEditor("tblPupil", "SchoolYearOffset")> _
    Public Property SchoolYearOffset As Integer
        Get
            ' Design-mode sample offset of 1.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.SchoolYearOffset
            Else
                ' With no model this yields 0, which `SchoolYearOffset_Visible` treats as blank.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)

            If ItemModel IsNot Nothing Then
                Dim LatestValue = ItemModel.SchoolYearOffset
                ' Only the offset itself is announced; its visibility is not re-raised on change.
                If ChangePropertyValue(Of Integer)(ItemModel.SchoolYearOffset, value, "SchoolYearOffset") Then Me.RaisePropertyChanged("SchoolYearOffset")
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Integer)("SchoolYearOffset", LatestValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SchoolYearOffset_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SchoolYearOffset", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WriteIfNotBlank
                    ' A 0 offset counts as blank. For example, `Read` mode with 0 hides the field,
                    ' while -1 or 2 show it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read AndAlso SchoolYearOffset = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SchoolYearOffset_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SchoolYearOffset")
            If ToolTip = "" Then ToolTip = "Enter SchoolYearOffset"
            Return ToolTip
        End Get
    End Property
    <VSEditor("tblContact", "VenueContactID")> _
    Public Property VenueContactID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' `VenueContactID` is a non-nullable `Guid`, so unlike the other IDs it has no
                ' `_IsChecked` toggle and no `HasValue` check.
                Return ItemModel.VenueContactID
            Else
                ' `Nothing` becomes the default `Guid` when no model is loaded.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)

            If ItemModel IsNot Nothing Then
                Dim LatestValue = ItemModel.VenueContactID
                ' Only the ID is announced; `VenueContactID_Visible` does not depend on the value,
                ' so it needs no refresh.
                If ChangePropertyValue(Of Guid)(ItemModel.VenueContactID, value, "VenueContactID") Then Me.RaisePropertyChanged("VenueContactID")
                ItemModel.MarkAsModified()
                If Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid)("VenueContactID", LatestValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VenueContactID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("VenueContactID", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VenueContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                ' No blank check applies, so `WriteIfNotBlank` shows this field in every view
                ' mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.WriteIfNotBlank
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VenueContactID_ToolTip As String
        Get
            ' The override key is "ContactID", so a user tooltip stored under "VenueContactID"
            ' would not be found.
            Dim ToolTip As String = UserDefinedToolTip("ContactID")
            If ToolTip = "" Then ToolTip = "Enter ContactID"
            Return ToolTip
        End Get
    End Property
    <VSEditor("tblContact", "VenueName", MaxLength:=100)> _
    Public Property VenueName As String
        Get
            ' Design-mode placeholder text for the venue name.
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.VenueName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' `Nothing` is ignored, so the venue name can be emptied with "" but never set to
            ' `Nothing` here.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim LatestValue = ItemModel.VenueName
                    ' Only `VenueName` is announced; its visibility is not re-raised here.
                    If ChangePropertyValue(Of String)(ItemModel.VenueName, value, "VenueName") Then Me.RaisePropertyChanged("VenueName")
                    ItemModel.MarkAsModified()
                    If Attached Then Me.ParentCollection.Modified = True
                    Modified = True
                    PropertyModified(Of String)("VenueName", LatestValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property VenueName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("VenueName", LabelDsc) Then LabelDsc = XperiosLanguage.GetLanguageString("VenueName", "Venue Name") ' Also Assumes Model has a define ContactName, therefor enums can only be got if base property defined in model
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VenueName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.WriteIfNotBlank
                    ' In `Read` mode a `Nothing` or "" venue name hides the field; any text shows
                    ' it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read AndAlso VenueName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VenueName_ToolTip As String
        Get
            ' The tooltip override comes from key "ContactName", with "Enter ContactName" as the
            ' fallback.
            Dim ToolTip As String = UserDefinedToolTip("ContactName")
            If ToolTip = "" Then ToolTip = "Enter ContactName"
            Return ToolTip
        End Get
    End Property


    ' End Designer Generated

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Returns `Nothing` rather than throwing when no parent collection is linked, as
            ' happens for items built in design mode.
            If ParentCollection Is Nothing Then Return Nothing
            ' Forwards to the collection, so this item shares the collection's updateable parent
            ' rather than holding its own reference.
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Same guard as above; the container view model is likewise read from the owning
            ' collection each time.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

End Class
