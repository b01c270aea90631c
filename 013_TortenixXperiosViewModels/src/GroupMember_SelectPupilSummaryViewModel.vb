' Wraps one GroupMember_SelectPupilSummaryModel row as a bindable list item, so that a pupil's
' group membership can be shown and edited inside a
' GroupMember_SelectPupilSummaryViewModelCollection. Each model field becomes a property that
' reads from and writes to ItemModel. Alongside it are _Label, _Visible and _ToolTip properties,
' plus _IsChecked or _Formatted for the nullable fields. Each model-backed setter follows the same
' order: capture the old value, change the model, raise notifications, mark the model, the item
' and (when attached) the parent collection as modified, then report the old value through
' PropertyModified. Label, visibility, tooltip and formatting first ask the User… hooks and then
' fall back to built-in defaults. In design mode, getters return placeholder values and the
' constructor does not link the item to a collection.
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core

Partial Public Class GroupMember_SelectPupilSummaryViewModel
    Inherits ListItemBaseViewModel

#Region "Collection Access"
    ''' <summary>
    ''' Typed view of the base ParentListCollection. Shadows hides the base member, so code that
    ''' holds this item through a base-class reference still gets the untyped base property. The
    ''' result is Nothing until the constructor assigns ParentListCollection, which it does only
    ''' outside design mode.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As GroupMember_SelectPupilSummaryViewModelCollection
        Get
            ' CType throws InvalidCastException if ParentListCollection holds a collection of
            ' another type, and passes Nothing through unchanged.
            Return CType(ParentListCollection, GroupMember_SelectPupilSummaryViewModelCollection)
        End Get
    End Property
#End Region

#Region "Access to the Model"
    ''' <summary>
    ''' Typed access to the row stored in ItemModelBase. Every field property below goes through
    ''' this one, so a Nothing model makes getters fall back and setters do nothing.
    ''' </summary>
    Public Shadows Property ItemModel As GroupMember_SelectPupilSummaryModel
        Get
            ' CType throws if ItemModelBase was given a model of a different type, so assign only
            ' GroupMember_SelectPupilSummaryModel instances here or through ItemModelBase.
            Return CType(ItemModelBase, GroupMember_SelectPupilSummaryModel)
        End Get
        Set(value As GroupMember_SelectPupilSummaryModel)
            ' Writing the model replaces the backing row. No change notifications are raised here,
            ' so bound fields refresh only if the base class does so when ItemModelBase changes.
            ItemModelBase = value
        End Set
    End Property


#End Region

#Region "Model Property Bindings"

    ''' <summary>
    ''' The VSEditor attribute only records table and column metadata. Nothing in this property
    ''' checks its arguments, and the same holds for the MaxLength values on the string fields
    ''' below.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYear")>
    Public Property AcademicYear As Guid
        Get
            ' Design mode short-circuits before ItemModel is read, so designers never need a real
            ' model.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.AcademicYear
            Return Nothing
        End Get
        Set(value As Guid)
            ' With no model attached, an assignment is dropped silently. No notification is raised
            ' and no flag is set.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so that
                ' PropertyModified receives the previous value rather than the new one.
                Dim OldValue = ItemModel.AcademicYear
                ' Notification depends on ChangePropertyValue returning True. The modified-marking
                ' steps below run whether or not the value actually changed, so assigning the
                ' current value still marks the row, the item and the collection as modified.
                If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then RaisePropertyChanged("AcademicYear")
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only for attached items. A detached item
                ' carries its own Modified flag without dirtying the list it was created for.
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                ' Last step, after the model and all flags are already updated, so anything
                ' reacting to PropertyModified sees the finished state together with the old
                ' value.
                PropertyModified(Of Guid)("AcademicYear", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resolves the caption in two stages. UserGetLabelDsc fills Temp and returns True when a
    ''' user-defined label exists. Otherwise, the language lookup is asked for key "AcademicYear",
    ''' with "Academic Year" as the fallback text.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim Temp As String = ""
            If Not UserGetLabelDsc("AcademicYear", Temp) Then Temp = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Return Temp

        End Get
    End Property

    ''' <summary>
    ''' Visibility starts from the UserCodeCheckVisibility hook. IsHidden gives False and IsVisible
    ''' gives True. Automatic is decided from ViewMode, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
                ' Any result outside the three handled enum values hides the field rather than
                ' showing it. The same fallback is used by every _Visible property in this class.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip lookup: the user-defined text wins. When the hook returns an empty string, the text
    ''' "Enter AcademicYear" is used instead. In VB a Nothing string also equals "", so a Nothing
    ''' result falls back too.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim Temp As String = UserDefinedToolTip("AcademicYear")
            If Temp = "" Then Temp = "Enter AcademicYear"
            Return Temp
        End Get
    End Property


    ''' <summary>
    ''' Integer field. Unlike the string fields, its setter has no Nothing guard, because an Integer
    ''' cannot be Nothing.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public Property AcademicYearNo As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.AcademicYearNo
            ' Returning Nothing from an Integer property yields 0, so "no model" and a stored 0
            ' look the same to callers and to the visibility rule below.
            Return Nothing
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.AcademicYearNo
                If ChangePropertyValue(ItemModel.AcademicYearNo, value, "AcademicYearNo") Then RaisePropertyChanged("AcademicYearNo")
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Integer)("AcademicYearNo", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYearNo_Label As String
        Get
            Dim Temp As String = ""
            If Not UserGetLabelDsc("AcademicYearNo", Temp) Then Temp = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            Return Temp

        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' In Automatic mode a zero year number is hidden only in Display mode. With
                    ' AcademicYearNo = 0 and ViewMode = Display the result is False; the same 0 in
                    ' any other mode returns True, so the field stays editable.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso AcademicYearNo = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_ToolTip As String
        Get
            Dim Temp As String = UserDefinedToolTip("AcademicYearNo")
            If Temp = "" Then Temp = "Enter AcademicYearNo"
            Return Temp
        End Get
    End Property


    ''' <summary>
    ''' Descriptive text field. The MaxLength of 100 is attribute metadata only; the setter stores
    ''' longer strings unchanged.
    ''' </summary>
    <VSEditor("tblGroup", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(GroupDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ActivityDsc
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely, so this field cannot be cleared to Nothing
            ' through the view model. Assign "" to blank it. Every string setter in this class has
            ' this guard.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ActivityDsc
                If ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") Then RaisePropertyChanged("ActivityDsc")
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("ActivityDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityDsc_Label As String
        Get
            Dim Temp As String = ""
            ' The fallback caption is "Activity" under language key "ActivityDsc", unless
            ' UserGetLabelDsc supplies one first.
            If Not UserGetLabelDsc("ActivityDsc", Temp) Then Temp = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            Return Temp

        End Get
    End Property

    Public ReadOnly Property ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' The VB "=" comparison treats Nothing and "" as equal. A missing model or a
                    ' Nothing model value therefore hides the field in Display mode, just as an
                    ' empty string does.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso ActivityDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_ToolTip As String
        Get
            ' Both the override lookup and the default text use the key "GroupDsc", not
            ' "ActivityDsc". A user tooltip for this field must therefore be registered under
            ' GroupDsc.
            Dim Temp As String = UserDefinedToolTip("GroupDsc")
            If Temp = "" Then Temp = "Enter GroupDsc"
            Return Temp
        End Get
    End Property


    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public Property ActivityRateDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ActivityRateDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ActivityRateDsc
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ActivityRateDsc
                ' When the value changes, ActivityRateDsc_Visible is raised as well. In Display
                ' mode its Automatic result depends on whether this text is empty, so going from
                ' "" to text can make the field appear.
                If ChangePropertyValue(ItemModel.ActivityRateDsc, value, "ActivityRateDsc") Then
                    RaisePropertyChanged("ActivityRateDsc")
                    RaisePropertyChanged("ActivityRateDsc_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("ActivityRateDsc", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property ActivityRateDsc_Label As String
        Get
            Dim Temp As String = ""
            If Not UserGetLabelDsc("ActivityRateDsc", Temp) Then Temp = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            Return Temp

        End Get
    End Property

    Public ReadOnly Property ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Same Display-mode emptiness rule as the other text fields. It reads the
                    ' property, not the model directly, so in design mode the placeholder text
                    ' keeps the field visible.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso ActivityRateDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRateDsc_ToolTip As String
        Get
            Dim Temp As String = UserDefinedToolTip("ActivityRateDsc")
            If Temp = "" Then Temp = "Enter ActivityRateDsc"
            Return Temp
        End Get
    End Property


    ''' <summary>
    ''' First of two bursary descriptions. Bursary1Dsc and Bursary2Dsc are independent model fields
    ''' that share the same editor and placeholder pattern.
    ''' </summary>
    <VSEditor("tblBursary", "Bursary1Dsc", MaxLength:=50)>
    Public Property Bursary1Dsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(BursaryDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Bursary1Dsc
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Bursary1Dsc
                ' The _Visible notification is raised together with the value, so that Automatic
                ' visibility is re-evaluated as soon as the text becomes empty or non-empty.
                If ChangePropertyValue(ItemModel.Bursary1Dsc, value, "Bursary1Dsc") Then
                    RaisePropertyChanged("Bursary1Dsc")
                    RaisePropertyChanged("Bursary1Dsc_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("Bursary1Dsc", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property Bursary1Dsc_Label As String
        Get
            Dim Temp As String = ""
            If Not UserGetLabelDsc("Bursary1Dsc", Temp) Then Temp = XperiosLanguage.GetLanguageString("Bursary1Dsc", "Bursary ")
            Return Temp

        End Get
    End Property

    Public ReadOnly Property Bursary1Dsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1Dsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso Bursary1Dsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Bursary1Dsc_ToolTip As String
        Get
            ' The tooltip key is the shared "BursaryDsc", so Bursary1Dsc and Bursary2Dsc always
            ' show the same user-defined tooltip.
            Dim Temp As String = UserDefinedToolTip("BursaryDsc")
            If Temp = "" Then Temp = "Enter BursaryDsc"
            Return Temp
        End Get
    End Property


    <VSEditor("tblBursary", "Bursary2Dsc", MaxLength:=50)>
    Public Property Bursary2Dsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(BursaryDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Bursary2Dsc
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Bursary2Dsc
                ' Mirrors Bursary1Dsc: the value and the visibility notification are raised
                ' together, and only when ChangePropertyValue reports a change.
                If ChangePropertyValue(ItemModel.Bursary2Dsc, value, "Bursary2Dsc") Then
                    RaisePropertyChanged("Bursary2Dsc")
                    RaisePropertyChanged("Bursary2Dsc_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("Bursary2Dsc", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property Bursary2Dsc_Label As String
        Get
            Dim Temp As String = ""
            If Not UserGetLabelDsc("Bursary2Dsc", Temp) Then Temp = XperiosLanguage.GetLanguageString("Bursary2Dsc", "Bursary ")
            Return Temp

        End Get
    End Property

    Public ReadOnly Property Bursary2Dsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2Dsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso Bursary2Dsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Bursary2Dsc_ToolTip As String
        Get
            ' Same shared "BursaryDsc" key as Bursary1Dsc_ToolTip, so one override applies to both
            ' bursary fields.
            Dim Temp As String = UserDefinedToolTip("BursaryDsc")
            If Temp = "" Then Temp = "Enter BursaryDsc"
            Return Temp
        End Get
    End Property



    ''' <summary>
    ''' Debtor name field, editable like the other text fields. The same Nothing guard and
    ''' modified-marking order apply.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public Property DebtorFirstName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(FirstName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.DebtorFirstName
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.DebtorFirstName
                ' Only DebtorFirstName itself is raised on change. DebtorFirstName_Visible is not
                ' re-raised here, so a bound visibility updates only when something else refreshes
                ' it.
                If ChangePropertyValue(ItemModel.DebtorFirstName, value, "DebtorFirstName") Then RaisePropertyChanged("DebtorFirstName")
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("DebtorFirstName", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property DebtorFirstName_Label As String
        Get
            Dim Temp As String = ""
            If Not UserGetLabelDsc("DebtorFirstName", Temp) Then Temp = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            Return Temp

        End Get
    End Property

    Public ReadOnly Property DebtorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso DebtorFirstName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName_ToolTip As String
        Get
            ' Looked up under the generic "FirstName" key, which PupilFirstName_ToolTip also uses.
            ' One override therefore changes both tooltips.
            Dim Temp As String = UserDefinedToolTip("FirstName")
            If Temp = "" Then Temp = "Enter FirstName"
            Return Temp
        End Get
    End Property


    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public Property DebtorLastName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LastName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.DebtorLastName
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.DebtorLastName
                If ChangePropertyValue(ItemModel.DebtorLastName, value, "DebtorLastName") Then RaisePropertyChanged("DebtorLastName")
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("DebtorLastName", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property DebtorLastName_Label As String
        Get
            Dim Temp As String = ""
            If Not UserGetLabelDsc("DebtorLastName", Temp) Then Temp = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            Return Temp

        End Get
    End Property

    Public ReadOnly Property DebtorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso DebtorLastName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DebtorLastName_ToolTip As String
        Get
            ' Generic "LastName" key, shared with PupilLastName_ToolTip.
            Dim Temp As String = UserDefinedToolTip("LastName")
            If Temp = "" Then Temp = "Enter LastName"
            Return Temp
        End Get
    End Property


    ''' <summary>
    ''' The table name in the attribute is empty, while the column is still named. Nothing here
    ''' depends on the table value.
    ''' </summary>
    <VSEditor("", "Duration")>
    Public Property Duration As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Duration
            ' As with AcademicYearNo, Nothing becomes 0 for an Integer, so a missing model reads
            ' as a zero duration.
            Return Nothing
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Duration
                If ChangePropertyValue(ItemModel.Duration, value, "Duration") Then RaisePropertyChanged("Duration")
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Integer)("Duration", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            Dim Temp As String = ""
            If Not UserGetLabelDsc("Duration", Temp) Then Temp = XperiosLanguage.GetLanguageString("Duration", "Duration")
            Return Temp

        End Get
    End Property

    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Example: in Display mode with Duration = 0 the field is hidden; with
                    ' Duration = 45 it is shown. Outside Display mode both are shown.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso Duration = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Duration_ToolTip As String
        Get
            Dim Temp As String = UserDefinedToolTip("Duration")
            If Temp = "" Then Temp = "Enter Duration"
            Return Temp
        End Get
    End Property



    ''' <summary>
    ''' Pupil first name, handled exactly like DebtorFirstName, including the Nothing guard and the
    ''' shared FirstName tooltip key.
    ''' </summary>
    <VSEditor("tblContact", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(FirstName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.PupilFirstName
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.PupilFirstName
                If ChangePropertyValue(ItemModel.PupilFirstName, value, "PupilFirstName") Then RaisePropertyChanged("PupilFirstName")
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("PupilFirstName", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property PupilFirstName_Label As String
        Get
            Dim Temp As String = ""
            If Not UserGetLabelDsc("PupilFirstName", Temp) Then Temp = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            Return Temp

        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso PupilFirstName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            Dim Temp As String = UserDefinedToolTip("FirstName")
            If Temp = "" Then Temp = "Enter FirstName"
            Return Temp
        End Get
    End Property


    ''' <summary>
    ''' Nullable link to the pupil. HasValue is what drives PupilID_IsChecked and the Display-mode
    ''' visibility.
    ''' </summary>
    <VSEditor("tblGroupMember", "PupilID")>
    Public Property PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' Returns Nothing explicitly when the model holds no value. Otherwise the model's
                ' nullable value is passed through.
                If ItemModel.PupilID.HasValue = False Then Return Nothing
                Return ItemModel.PupilID
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' There is no Nothing guard here, unlike the string setters. Assigning Nothing is the
            ' way to clear the pupil link, and PupilID_IsChecked relies on that.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.PupilID
                ' PupilID_Visible is raised along with PupilID, because Automatic visibility in
                ' Display mode hides the field when it has no value.
                If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                    RaisePropertyChanged("PupilID")
                    RaisePropertyChanged("PupilID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Guid?)("PupilID", OldValue, True)
            End If
        End Set
    End Property



    Public ReadOnly Property PupilID_Label As String
        Get
            Dim Temp As String = ""
            If Not UserGetLabelDsc("PupilID", Temp) Then Temp = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Return Temp

        End Get
    End Property
    ''' <summary>
    ''' Checkbox-style view of whether a pupil is set. The getter is derived from PupilID.HasValue
    ''' and stores no state of its own.
    ''' </summary>
    Public Property PupilID_IsChecked As Boolean
        Get
            Return PupilID.HasValue
        End Get
        Set(value As Boolean)
            Dim Old As Boolean = PupilID.HasValue
            ' Unchecking clears PupilID through its setter, which marks everything modified.
            ' Checking does nothing to the value, so a box checked while PupilID is empty still
            ' reads back False.
            If value = False Then PupilID = Nothing
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            ' This reports the checkbox change separately from the PupilID report that the setter
            ' above may already have produced, so listeners can see two PropertyModified calls for
            ' one uncheck.
            PropertyModified(Of Boolean)("PupilID_IsChecked", Old, True)
        End Set
    End Property
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Hidden only in Display mode with no pupil set. In every other mode an empty
                    ' PupilID is still shown so it can be filled in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso PupilID.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilID_ToolTip As String
        Get
            Dim Temp As String = UserDefinedToolTip("PupilID")
            If Temp = "" Then Temp = "Enter PupilID"
            Return Temp
        End Get
    End Property


    <VSEditor("tblContact", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LastName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.PupilLastName
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.PupilLastName
                If ChangePropertyValue(ItemModel.PupilLastName, value, "PupilLastName") Then RaisePropertyChanged("PupilLastName")
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("PupilLastName", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim Temp As String = ""
            If Not UserGetLabelDsc("PupilLastName", Temp) Then Temp = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            Return Temp

        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso PupilLastName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            ' Shares the "LastName" tooltip key with DebtorLastName_ToolTip.
            Dim Temp As String = UserDefinedToolTip("LastName")
            If Temp = "" Then Temp = "Enter LastName"
            Return Temp
        End Get
    End Property

    ''' <summary>
    ''' Remission text field. Its setter also raises RemissionDsc_Visible, since emptiness controls
    ''' Display-mode visibility.
    ''' </summary>
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public Property RemissionDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(RemissionDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.RemissionDsc
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.RemissionDsc
                If ChangePropertyValue(ItemModel.RemissionDsc, value, "RemissionDsc") Then
                    RaisePropertyChanged("RemissionDsc")
                    RaisePropertyChanged("RemissionDsc_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("RemissionDsc", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property RemissionDsc_Label As String
        Get
            Dim Temp As String = ""
            If Not UserGetLabelDsc("RemissionDsc", Temp) Then Temp = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            Return Temp

        End Get
    End Property

    Public ReadOnly Property RemissionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' An empty or Nothing remission is hidden in Display mode through the VB
                    ' string comparison, which treats the two as equal.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso RemissionDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RemissionDsc_ToolTip As String
        Get
            Dim Temp As String = UserDefinedToolTip("RemissionDsc")
            If Temp = "" Then Temp = "Enter RemissionDsc"
            Return Temp
        End Get
    End Property

    ''' <summary>
    ''' Read-only display text for StartDate. It is recomputed on every read and never stored, so it
    ''' has to be re-notified whenever StartDate changes.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim Temp As String = ""
            ' A user-defined formatter takes priority. Only when UserGetFormattedValue returns
            ' False is the built-in format used.
            If Not UserGetFormattedValue("StartDate", Temp) Then
                ' Formats as a two-digit day, an abbreviated month name and a two-digit year,
                ' joined by hyphens. It uses the thread's UI culture, so month names follow the
                ' user's language. A null date leaves Temp as "".
                If StartDate.HasValue Then Temp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
            Return Temp
        End Get
    End Property
    ''' <summary>
    ''' Nullable date. HasValue drives StartDate_IsChecked, the formatted text and Display-mode
    ''' visibility.
    ''' </summary>
    <VSEditor("tblGroupMember", "StartDate")>
    Public Property StartDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                If ItemModel.StartDate.HasValue = False Then Return Nothing
                Return ItemModel.StartDate
            End If
            Return Nothing
        End Get
        Set(value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.StartDate
                ' Three notifications are raised because StartDate_Formatted and StartDate_Visible
                ' are both derived from this value and would otherwise show stale results.
                If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    RaisePropertyChanged("StartDate_Formatted")
                    RaisePropertyChanged("StartDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of DateTime?)("StartDate", OldValue, True)
            End If
        End Set
    End Property



    Public ReadOnly Property StartDate_Label As String
        Get
            Dim Temp As String = ""
            If Not UserGetLabelDsc("StartDate", Temp) Then Temp = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            Return Temp

        End Get
    End Property
    ''' <summary>
    ''' Checkbox that controls whether a start date exists, derived entirely from
    ''' StartDate.HasValue.
    ''' </summary>
    Public Property StartDate_IsChecked As Boolean
        Get
            Return StartDate.HasValue
        End Get
        Set(value As Boolean)
            Dim Old As Boolean = StartDate.HasValue
            ' Checking the box always sets StartDate to today's date with the time at midnight,
            ' replacing any date already present. Unchecking clears it. Either way the change goes
            ' through the StartDate setter, so its notifications and modified flags also fire.
            If value = False Then StartDate = Nothing Else StartDate = Now.Date
            RaisePropertyChanged("StartDate_IsChecked")
            RaisePropertyChanged("StartDate_Visible")
            PropertyModified(Of Boolean)("StartDate_IsChecked", Old, True)
        End Set
    End Property
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' In Automatic mode, a null date is hidden only in Display mode. In edit modes
                    ' the field stays visible so that a date can be entered.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso StartDate.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim Temp As String = UserDefinedToolTip("StartDate")
            If Temp = "" Then Temp = "Enter StartDate"
            Return Temp
        End Get
    End Property


    ''' <summary>
    ''' Status is a single-character code by its attribute metadata. The setter does not check its
    ''' length or its allowed values.
    ''' </summary>
    <VSEditor("tblGroupMember", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Status Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Status
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored. Assign "" to blank the status.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Status
                If ChangePropertyValue(ItemModel.Status, value, "Status") Then RaisePropertyChanged("Status")
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("Status", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property Status_Label As String
        Get
            Dim Temp As String = ""
            If Not UserGetLabelDsc("Status", Temp) Then Temp = XperiosLanguage.GetLanguageString("Status", "Status")
            Return Temp

        End Get
    End Property

    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' An empty status hides the field only in Display mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso Status = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim Temp As String = UserDefinedToolTip("Status")
            If Temp = "" Then Temp = "Enter Status"
            Return Temp
        End Get
    End Property


    ''' <summary>
    ''' Subject text field. Its setter raises SubjectDsc_Visible along with the value.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public Property SubjectDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(SubjectDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.SubjectDsc
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.SubjectDsc
                If ChangePropertyValue(ItemModel.SubjectDsc, value, "SubjectDsc") Then
                    RaisePropertyChanged("SubjectDsc")
                    RaisePropertyChanged("SubjectDsc_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("SubjectDsc", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property SubjectDsc_Label As String
        Get
            Dim Temp As String = ""
            If Not UserGetLabelDsc("SubjectDsc", Temp) Then Temp = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            Return Temp

        End Get
    End Property

    Public ReadOnly Property SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso SubjectDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubjectDsc_ToolTip As String
        Get
            Dim Temp As String = UserDefinedToolTip("SubjectDsc")
            If Temp = "" Then Temp = "Enter SubjectDsc"
            Return Temp
        End Get
    End Property


    ''' <summary>
    ''' Short subsidy description. SubsidyFullDsc below is a separate, longer field with the same
    ''' handling.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public Property SubsidyDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(SubsidyDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.SubsidyDsc
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.SubsidyDsc
                If ChangePropertyValue(ItemModel.SubsidyDsc, value, "SubsidyDsc") Then
                    RaisePropertyChanged("SubsidyDsc")
                    RaisePropertyChanged("SubsidyDsc_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("SubsidyDsc", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property SubsidyDsc_Label As String
        Get
            Dim Temp As String = ""
            If Not UserGetLabelDsc("SubsidyDsc", Temp) Then Temp = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            Return Temp

        End Get
    End Property

    Public ReadOnly Property SubsidyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso SubsidyDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubsidyDsc_ToolTip As String
        Get
            Dim Temp As String = UserDefinedToolTip("SubsidyDsc")
            If Temp = "" Then Temp = "Enter SubsidyDsc"
            Return Temp
        End Get
    End Property


    ''' <summary>
    ''' Long subsidy description. The MaxLength of 500 is metadata only and is not enforced by this
    ''' setter.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyFullDsc", MaxLength:=500)>
    Public Property SubsidyFullDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(SubsidyFullDsc Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.SubsidyFullDsc
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.SubsidyFullDsc
                If ChangePropertyValue(ItemModel.SubsidyFullDsc, value, "SubsidyFullDsc") Then
                    RaisePropertyChanged("SubsidyFullDsc")
                    RaisePropertyChanged("SubsidyFullDsc_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("SubsidyFullDsc", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property SubsidyFullDsc_Label As String
        Get
            Dim Temp As String = ""
            If Not UserGetLabelDsc("SubsidyFullDsc", Temp) Then Temp = XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
            Return Temp

        End Get
    End Property

    Public ReadOnly Property SubsidyFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso SubsidyFullDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubsidyFullDsc_ToolTip As String
        Get
            Dim Temp As String = UserDefinedToolTip("SubsidyFullDsc")
            If Temp = "" Then Temp = "Enter SubsidyFullDsc"
            Return Temp
        End Get
    End Property


    ''' <summary>
    ''' Venue name field. In design mode it shows a ContactName placeholder.
    ''' </summary>
    <VSEditor("tblContact", "VenueName", MaxLength:=100)>
    Public Property VenueName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(ContactName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.VenueName
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.VenueName
                If ChangePropertyValue(ItemModel.VenueName, value, "VenueName") Then RaisePropertyChanged("VenueName")
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("VenueName", OldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property VenueName_Label As String
        Get
            Dim Temp As String = ""
            If Not UserGetLabelDsc("VenueName", Temp) Then Temp = XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
            Return Temp

        End Get
    End Property

    Public ReadOnly Property VenueName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueName")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Display AndAlso VenueName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VenueName_ToolTip As String
        Get
            ' Both the tooltip lookup and its default use the "ContactName" key, so overrides for
            ' this field must be registered under that name.
            Dim Temp As String = UserDefinedToolTip("ContactName")
            If Temp = "" Then Temp = "Enter ContactName"
            Return Temp
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Passes through to the owning collection's updateable parent. When there is no collection,
    ''' for example in design mode, this returns Nothing instead of throwing.
    ''' </summary>
    Public Overrides ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Container parent, resolved the same way through the collection. It is Nothing whenever
    ''' ParentCollection is Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#Region "Constructor"

    ''' <summary>
    ''' ParentCollection is the list that owns this item. Attach decides both whether the item joins
    ''' VmList and whether later edits flag that collection as modified.
    ''' </summary>
    Sub New(ParentCollection As GroupMember_SelectPupilSummaryViewModelCollection, Attach As Boolean)
        MyBase.New()
        ' In design mode the item is left unlinked: no parent, Attached stays at its default, and
        ' the item is not added to VmList. ParentCollection then returns Nothing.
        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Attached = Attach
            ' Self-registration into the collection's VmList happens before initialisation. Model
            ' items are added elsewhere, as the existing note says.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' Do not add Item Here - do in Collection Class
        ItemTypeDsc = "GroupMember_SelectPupilSummarys"
        ' These run after ParentListCollection, Attached and ItemTypeDsc are set. Anything they
        ' read from the parent or the item type therefore already sees those values.
        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub
    ''' <summary>
    ''' Builds a sample item for designers. Each read creates a new collection, a new view model and
    ''' an empty model, so repeated reads never share an instance.
    ''' </summary>
    Public Shared ReadOnly Property GroupMember_SelectPupilSummaryViewModel_DesignMode As GroupMember_SelectPupilSummaryViewModel
        Get

            ' Passes Attach = True. Outside design mode this adds the item to the throwaway
            ' collection's VmList; in design mode the constructor skips that step.
            Dim VM As New GroupMember_SelectPupilSummaryViewModel(New GroupMember_SelectPupilSummaryViewModelCollection, True)
            Dim M As New GroupMember_SelectPupilSummaryModel
            ' The empty model is assigned after construction. In design mode the getters still
            ' return placeholders because they check the design flag before reading ItemModel.
            VM.ItemModelBase = M
            Return VM
        End Get
    End Property


#End Region
End Class
