' Exposes one row of a pupil hire summary list to data binding by wrapping a
' Hire_SelectPupilSummaryModel held in the base class's ItemModelBase. Each field follows the same
' path: the getter reads through ItemModel, or returns a fixed placeholder in design mode; the
' setter writes through ChangePropertyValue, marks the model and this row modified, flags the
' parent collection when attached, and reports the old value to PropertyModified. Each field also
' has _Label, _Visible and _ToolTip companions that ask user-code hooks first (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip) and fall back to built-in defaults. In Search view
' mode the default visibility hides fields that hold no value. The constructor links the row to
' its Hire_SelectPupilSummaryViewModelCollection and optionally adds it to that collection's
' VmList before initialisation runs.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Summary of Pupil available For hire.
''' </summary>
Partial Public Class Hire_SelectPupilSummaryViewModel
    Inherits ListItemBaseViewModel


    ''' <summary>
    ''' Typed view of the base class's ParentListCollection, which the constructor sets outside
    ''' design mode. Setters use it to flag the whole list as modified when this row is attached,
    ''' and ParentUpdateableViewModel and ParentContainerViewModel read their parents through it.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As Hire_SelectPupilSummaryViewModelCollection
        Get
            ' CType returns Nothing when no parent list is set, and throws InvalidCastException if
            ' ParentListCollection holds a collection of another type, so only a
            ' Hire_SelectPupilSummaryViewModelCollection may be assigned to it.
            Return CType(MyBase.ParentListCollection, Hire_SelectPupilSummaryViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Strongly typed access to the row's data, stored in the untyped ItemModelBase of the base
    ''' class; every field getter and setter below reads and writes through this property rather
    ''' than through a separate field.
    ''' </summary>
    Public Property ItemModel() As Hire_SelectPupilSummaryModel
        Get
            ' The cast runs on every read; a Nothing ItemModelBase yields Nothing, which every
            ' field getter checks before dereferencing, while a model of a different type raises
            ' InvalidCastException here.
            Return CType(Me.ItemModelBase, Hire_SelectPupilSummaryModel)
        End Get
        Set(ByVal value As Hire_SelectPupilSummaryModel)
            ' Replacing the model raises no change notifications from this class, so bound field
            ' values refresh only if the base class or the caller announces the swap.
            Me.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblAcademicYear", "AcademicYear")>
    Public Property AcademicYear() As System.Guid
        Get
            ' In design mode the getter never touches ItemModel and returns a fixed placeholder,
            ' so a designer surface can render the row without any model being loaded.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYear
            Else
                ' Returning Nothing from a Guid property gives the Guid default value, not a null,
                ' because Guid is a value type.
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.Guid)
            ' Without a model the whole setter is skipped: no value is stored, no notification is
            ' raised and nothing is marked modified.
            If Me.ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs so that
                ' PropertyModified below receives the value as it was before this assignment.
                Dim testVar = Me.ItemModel.AcademicYear
                ' The Boolean from ChangePropertyValue gates only the RaisePropertyChanged call;
                ' the modified flags and the PropertyModified call below still run when it returns
                ' False.
                If Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.AcademicYear, Value, "AcademicYear") Then
                    Me.RaisePropertyChanged("AcademicYear")
                End If
                ' The model, this row and, when attached, the parent collection are all flagged
                ' modified on every call that reaches this point, including one that passes the
                ' current value back in.
                Me.ItemModel.MarkAsModified()
                ' A detached row, created with Attach set to False, never flags the parent
                ' collection, so changes to it do not mark the list as modified.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' Runs last, after the new value is in place and the modified flags are set,
                ' passing the field name, the captured old value and True.
                Me.PropertyModified(Of System.Guid)("AcademicYear", CType((testVar), System.Guid), True)
            End If
        End Set
    End Property


    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' The user-code hook gets the first chance to supply the label through LabelDsc; only
            ' when it returns False is the localised string looked up, with the English text used
            ' as the default argument.
            If Not UserGetLabelDsc("AcademicYear", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            ' Visibility is decided in layers: an explicit hidden or visible verdict from user
            ' code wins outright, and only the default verdict falls through to the view-mode
            ' rules.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    ' This field has no Search-mode rule, so under the default verdict it is
                    ' visible in every view mode, even when it holds no value.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only if UserCodeCheckVisibility returns a value other than the three handled
            ' cases; such a result hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip() As String
        Get
            ' A user tooltip replaces the generated one; comparing with "" in Visual Basic is also
            ' True for Nothing, so a Nothing result from the hook also gets the default text.
            Dim tipDsc As String = Me.UserDefinedToolTip("AcademicYear")
            If tipDsc = "" Then
                tipDsc = "Enter AcademicYear"
            End If
            Return tipDsc
        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public Property AcademicYearNo() As System.Int32
        Get
            ' The design-mode placeholder is 1, a non-zero number, so the field also shows in a
            ' Search-mode designer preview.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYearNo
            Else
                ' Return Nothing in an Int32 property yields 0, so with no model this field reads
                ' as 0.
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.Int32)
            ' Unlike the string setters there is no Nothing check on the incoming value, since an
            ' Int32 cannot be Nothing; a Nothing assignment arrives here as 0.
            If Me.ItemModel IsNot Nothing Then
                Dim testVar = Me.ItemModel.AcademicYearNo
                If Me.ChangePropertyValue(Of System.Int32)(Me.ItemModel.AcademicYearNo, Value, "AcademicYearNo") Then
                    ' Only AcademicYearNo itself is announced; AcademicYearNo_Visible is not
                    ' re-raised here, so a Search-mode binding to it refreshes only when something
                    ' else notifies.
                    Me.RaisePropertyChanged("AcademicYearNo")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Int32)("AcademicYearNo", CType((testVar), System.Int32), True)
            End If
        End Set
    End Property


    Public ReadOnly Property AcademicYearNo_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' Falls back to the localised string keyed "AcademicYearNo" with default "Academic
            ' Year No" when user code leaves the label to the default.
            If Not UserGetLabelDsc("AcademicYearNo", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' In Search mode a zero number counts as no value and hides the field;
                            ' with no model loaded the getter gives 0, so the field is hidden,
                            ' while 3 would keep it visible.
                            If Me.AcademicYearNo = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_ToolTip() As String
        Get
            ' Empty or Nothing from the user hook selects the generated text "Enter
            ' AcademicYearNo".
            Dim tipDsc As String = Me.UserDefinedToolTip("AcademicYearNo")
            If tipDsc = "" Then
                tipDsc = "Enter AcademicYearNo"
            End If
            Return tipDsc
        End Get
    End Property

    <VSEditor("tblResourceGroup", "ActivityDsc", maxlength:=100)>
    Public Property ActivityDsc() As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder is non-empty, so this field stays visible in a
                ' Search-mode designer preview as well.
                Return "(ResourceGroupDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the model's string as stored, which may be Nothing if the model never
                ' set it.
                Return ItemModel.ActivityDsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.String)
            ' A Nothing assignment is dropped silently before the model is checked, so this setter
            ' cannot clear the field to Nothing; assigning "" is the way to empty it.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim testVar = Me.ItemModel.ActivityDsc
                    If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.ActivityDsc, Value, "ActivityDsc") Then
                        ' ActivityDsc_Visible is raised alongside the value because in Search mode
                        ' visibility depends on whether the description is empty, so a bound
                        ' control can appear or disappear as the text changes.
                        Me.RaisePropertyChanged("ActivityDsc")
                        Me.RaisePropertyChanged("ActivityDsc_Visible")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    ' The captured old string may be Nothing; the CType to String passes it
                    ' through unchanged.
                    Me.PropertyModified(Of System.String)("ActivityDsc", CType((testVar), System.String), True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property ActivityDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' A label supplied by user code wins; otherwise the localised "ActivityDsc" string is
            ' used, with "Activity" as the default argument.
            If Not UserGetLabelDsc("ActivityDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' Visual Basic treats Nothing as equal to "", so in Search mode a
                            ' description that is Nothing and one that is empty both hide the
                            ' field.
                            If Me.ActivityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_ToolTip() As String
        Get
            ' Whatever the user hook returns is used as is when non-empty; the generated text is
            ' used only when it returns empty or Nothing.
            Dim tipDsc As String = Me.UserDefinedToolTip("ResourceGroupDsc")
            If tipDsc = "" Then
                tipDsc = "Enter ResourceGroupDsc"
            End If
            Return tipDsc
        End Get
    End Property

    <VSEditor("tblActivityRate", "ActivityRateDsc", maxlength:=500)>
    Public Property ActivityRateDsc() As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRateDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' With a model present, the getter returns its ActivityRateDsc directly, without
                ' trimming or defaulting.
                Return ItemModel.ActivityRateDsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Nothing is ignored here as in the other string setters; only a real string, even an
            ' empty one, reaches ChangePropertyValue.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim testVar = Me.ItemModel.ActivityRateDsc
                    If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.ActivityRateDsc, Value, "ActivityRateDsc") Then
                        ' Raising ActivityRateDsc_Visible together with the value keeps
                        ' Search-mode visibility in step with whether the text is empty.
                        Me.RaisePropertyChanged("ActivityRateDsc")
                        Me.RaisePropertyChanged("ActivityRateDsc_Visible")
                    End If
                    Me.ItemModel.MarkAsModified()
                    ' Flags the parent list only while this row is attached; the row itself is
                    ' always flagged on the next line.
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of System.String)("ActivityRateDsc", CType((testVar), System.String), True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property ActivityRateDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' Falls back to the localised string keyed "ActivityRateDsc", defaulting to "Activity
            ' Rate".
            If Not UserGetLabelDsc("ActivityRateDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ActivityRateDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' With the search rule, a blank rate description hides the field,
                            ' while "Standard" for instance keeps it shown.
                            If Me.ActivityRateDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property ActivityRateDsc_ToolTip() As String
        Get
            ' The tooltip key matches the property name, and "Enter ActivityRateDsc" is the text
            ' when no user tooltip is set.
            Dim tipDsc As String = Me.UserDefinedToolTip("ActivityRateDsc")
            If tipDsc = "" Then
                tipDsc = "Enter ActivityRateDsc"
            End If
            Return tipDsc
        End Get
    End Property

    <VSEditor("tblBursary", "Bursary1Dsc", maxlength:=50)>
    Public Property Bursary1Dsc() As System.String
        Get
            ' Design mode returns a fixed non-empty placeholder, so the field renders in the
            ' designer in every view mode.
            If Bootstrapper.IsDesignMode Then
                Return "(BursaryDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Bursary1Dsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Assigning Nothing leaves Bursary1Dsc unchanged and raises nothing, because this
            ' guard sits outside every other step of the setter.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim testVar = Me.ItemModel.Bursary1Dsc
                    If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.Bursary1Dsc, Value, "Bursary1Dsc") Then
                        ' Both the value and its visibility are announced, since emptying the text
                        ' in Search mode changes Bursary1Dsc_Visible from True to False.
                        Me.RaisePropertyChanged("Bursary1Dsc")
                        Me.RaisePropertyChanged("Bursary1Dsc_Visible")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of System.String)("Bursary1Dsc", CType((testVar), System.String), True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property Bursary1Dsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Bursary1Dsc", LabelDsc) Then
                ' The default label "Bursary " is also the default for Bursary2Dsc, so the two
                ' fields carry the same caption unless user code or the language table supplies
                ' different text.
                LabelDsc = XperiosLanguage.GetLanguageString("Bursary1Dsc", "Bursary ")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Bursary1Dsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1Dsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' Search-mode visibility turns on the string being non-empty; a
                            ' Nothing value hides the field because Nothing = "" is True in Visual
                            ' Basic.
                            If Me.Bursary1Dsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property Bursary1Dsc_ToolTip() As String
        Get
            ' Empty or Nothing from the hook falls back to "Enter BursaryDsc".
            Dim tipDsc As String = Me.UserDefinedToolTip("BursaryDsc")
            If tipDsc = "" Then
                tipDsc = "Enter BursaryDsc"
            End If
            Return tipDsc
        End Get
    End Property

    <VSEditor("tblBursary", "Bursary2Dsc", maxlength:=50)>
    Public Property Bursary2Dsc() As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(BursaryDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Reads the second bursary description from the model; Nothing comes back when no
                ' model is loaded.
                Return ItemModel.Bursary2Dsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.String)
            ' As with Bursary1Dsc, a Nothing assignment is ignored entirely and only a non-Nothing
            ' string is stored.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim testVar = Me.ItemModel.Bursary2Dsc
                    If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.Bursary2Dsc, Value, "Bursary2Dsc") Then
                        ' Announcing Bursary2Dsc_Visible with the value lets a Search-mode layout
                        ' show or hide this field as it gains or loses text.
                        Me.RaisePropertyChanged("Bursary2Dsc")
                        Me.RaisePropertyChanged("Bursary2Dsc_Visible")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of System.String)("Bursary2Dsc", CType((testVar), System.String), True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property Bursary2Dsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Bursary2Dsc", LabelDsc) Then
                ' Uses the key "Bursary2Dsc" but the same default text as the first bursary field.
                LabelDsc = XperiosLanguage.GetLanguageString("Bursary2Dsc", "Bursary ")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Bursary2Dsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2Dsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' In Search mode the field hides when the second bursary is blank,
                            ' independently of the first bursary field.
                            If Me.Bursary2Dsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property Bursary2Dsc_ToolTip() As String
        Get
            ' When the user hook has nothing, the generated text is "Enter BursaryDsc", the same
            ' as for Bursary1Dsc.
            Dim tipDsc As String = Me.UserDefinedToolTip("BursaryDsc")
            If tipDsc = "" Then
                tipDsc = "Enter BursaryDsc"
            End If
            Return tipDsc
        End Get
    End Property

    <VSEditor("tblContact", "DebtorFirstName", maxlength:=30)>
    Public Property DebtorFirstName() As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the debtor's first name as held in the model.
                Return ItemModel.DebtorFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Nothing is ignored, so a binding that pushes Nothing leaves the stored name
            ' untouched.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim testVar = Me.ItemModel.DebtorFirstName
                    If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.DebtorFirstName, Value, "DebtorFirstName") Then
                        ' Only the value is announced; DebtorFirstName_Visible is not re-raised by
                        ' this setter, so its Search-mode result is re-read only when something
                        ' else notifies.
                        Me.RaisePropertyChanged("DebtorFirstName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    ' The previous name, possibly Nothing, goes to PropertyModified after the new
                    ' one is stored.
                    Me.PropertyModified(Of System.String)("DebtorFirstName", CType((testVar), System.String), True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property DebtorFirstName_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' User code may override the caption; otherwise the localised "DebtorFirstName"
            ' string, defaulting to "Debtor First Name", is used.
            If Not UserGetLabelDsc("DebtorFirstName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' A blank debtor first name hides the field in Search mode; any other
                            ' view mode shows it.
                            If Me.DebtorFirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_ToolTip() As String
        Get
            ' When the user hook returns nothing, the generated text is "Enter FirstName".
            Dim tipDsc As String = Me.UserDefinedToolTip("FirstName")
            If tipDsc = "" Then
                tipDsc = "Enter FirstName"
            End If
            Return tipDsc
        End Get
    End Property

    <VSEditor("tblContact", "DebtorLastName", maxlength:=30)>
    Public Property DebtorLastName() As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the debtor's last name from the model, or Nothing without one.
                Return ItemModel.DebtorLastName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.String)
            ' A Nothing assignment is dropped before any other work, so the old name and all flags
            ' stay as they were.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim testVar = Me.ItemModel.DebtorLastName
                    If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.DebtorLastName, Value, "DebtorLastName") Then
                        ' As with the first name, only the value change is raised, not
                        ' DebtorLastName_Visible.
                        Me.RaisePropertyChanged("DebtorLastName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    ' PropertyModified receives the name as it was before this assignment.
                    Me.PropertyModified(Of System.String)("DebtorLastName", CType((testVar), System.String), True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property DebtorLastName_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' The localised fallback uses key "DebtorLastName" and default "Debtor Last Name".
            If Not UserGetLabelDsc("DebtorLastName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property DebtorLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' In Search mode an empty or Nothing last name hides the field.
                            If Me.DebtorLastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property DebtorLastName_ToolTip() As String
        Get
            ' "Enter LastName" is the generated text when the user hook supplies none.
            Dim tipDsc As String = Me.UserDefinedToolTip("LastName")
            If tipDsc = "" Then
                tipDsc = "Enter LastName"
            End If
            Return tipDsc
        End Get
    End Property

    <VSEditor("", "Duration")>
    Public Property Duration() As System.Int32
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, so the Search-mode zero test below keeps the field
                ' visible in a designer preview.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Duration
            Else
                ' Without a model this Int32 getter yields 0, which the Search-mode rule treats as
                ' no value.
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.Int32)
            ' No Nothing check is needed for an Int32; a missing model is the only case that skips
            ' the assignment.
            If Me.ItemModel IsNot Nothing Then
                Dim testVar = Me.ItemModel.Duration
                If Me.ChangePropertyValue(Of System.Int32)(Me.ItemModel.Duration, Value, "Duration") Then
                    ' Duration_Visible is not raised here, even though its Search-mode result
                    ' depends on whether Duration is zero.
                    Me.RaisePropertyChanged("Duration")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The prior duration is passed as an Int32, so an unset value that read as 0 is
                ' reported as 0.
                Me.PropertyModified(Of System.Int32)("Duration", CType((testVar), System.Int32), True)
            End If
        End Set
    End Property


    Public ReadOnly Property Duration_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' With no user label the localised "Duration" string is used, defaulting to the same
            ' word.
            If Not UserGetLabelDsc("Duration", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Duration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' A zero duration hides the field in Search mode; 45, say, keeps it
                            ' visible.
                            If Me.Duration = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property Duration_ToolTip() As String
        Get
            ' User tooltip first, otherwise "Enter Duration".
            Dim tipDsc As String = Me.UserDefinedToolTip("Duration")
            If tipDsc = "" Then
                tipDsc = "Enter Duration"
            End If
            Return tipDsc
        End Get
    End Property

    <VSEditor("tblContact", "PupilFirstName", maxlength:=30)>
    Public Property PupilFirstName() As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the pupil's first name held in the model.
                Return ItemModel.PupilFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Nothing is not stored; only a non-Nothing string, including "", can replace the
            ' name.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim testVar = Me.ItemModel.PupilFirstName
                    If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.PupilFirstName, Value, "PupilFirstName") Then
                        ' Only PupilFirstName is announced; its _Visible companion is not
                        ' re-raised from here.
                        Me.RaisePropertyChanged("PupilFirstName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    ' Reports the name the model held before this call.
                    Me.PropertyModified(Of System.String)("PupilFirstName", CType((testVar), System.String), True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property PupilFirstName_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' Falls back to the localised "PupilFirstName" string, defaulting to "Pupil First
            ' Name".
            If Not UserGetLabelDsc("PupilFirstName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' Search mode hides the field while the pupil first name is empty or
                            ' Nothing.
                            If Me.PupilFirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property PupilFirstName_ToolTip() As String
        Get
            ' Uses the shared key "FirstName" and default "Enter FirstName", the same as
            ' DebtorFirstName_ToolTip, so one user tooltip under that key applies to both.
            Dim tipDsc As String = Me.UserDefinedToolTip("FirstName")
            If tipDsc = "" Then
                tipDsc = "Enter FirstName"
            End If
            Return tipDsc
        End Get
    End Property

    <VSEditor("tblHire", "PupilID")>
    Public Property PupilID() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches hand back the model's nullable value, so a model with no pupil
                ' yields a Nothing PupilID rather than a default Guid.
                If ItemModel.PupilID Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.PupilID
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of System.Guid))
            ' Unlike the string setters, Nothing is accepted here and stored, which is how
            ' PupilID_IsChecked clears the pupil.
            If Me.ItemModel IsNot Nothing Then
                Dim testVar = Me.ItemModel.PupilID
                If Me.ChangePropertyValue(Of System.Nullable(Of System.Guid))(Me.ItemModel.PupilID, Value, "PupilID") Then
                    ' PupilID_Visible is raised with the value because in Search mode visibility
                    ' depends on whether a pupil is set.
                    Me.RaisePropertyChanged("PupilID")
                    Me.RaisePropertyChanged("PupilID_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The captured old value may itself be Nothing and is passed through as a nullable
                ' Guid.
                Me.PropertyModified(Of System.Nullable(Of System.Guid))("PupilID", CType((testVar), System.Nullable(Of System.Guid)), True)
            End If
        End Set
    End Property


    Public ReadOnly Property PupilID_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' The localised fallback uses key "PupilID", defaulting to "Pupil ID".
            If Not UserGetLabelDsc("PupilID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox-style view of whether a pupil is set: reading it is True exactly when PupilID holds
    ''' a value.
    ''' </summary>
    Public Property PupilID_IsChecked() As Boolean
        Get
            Return Me.PupilID IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' The old checked state is captured before any clearing so PropertyModified below
            ' receives what the box showed before this assignment.
            Dim testVar = Me.PupilID IsNot Nothing
            ' Unchecking clears PupilID through its own setter, which marks the model and row
            ' modified and raises PupilID's notifications; checking assigns nothing, so the box
            ' stays unchecked on its next read until a PupilID is set elsewhere.
            If Not value Then
                Me.PupilID = Nothing
            End If
            ' These notifications run for both True and False, so bound checkbox and visibility
            ' state re-read the getters even when nothing changed.
            Me.RaisePropertyChanged("PupilID_IsChecked")
            Me.RaisePropertyChanged("PupilID_Visible")
            ' Reports the prior checked state; unlike the field setters, this does not itself set
            ' Modified, which happens only through the PupilID setter when clearing.
            Me.PropertyModified("PupilID_IsChecked", testVar, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' In Search mode a Nothing pupil ID hides the field.
                            If Me.PupilID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property PupilID_ToolTip() As String
        Get
            ' A user tooltip under "PupilID" replaces the generated "Enter PupilID".
            Dim tipDsc As String = Me.UserDefinedToolTip("PupilID")
            If tipDsc = "" Then
                tipDsc = "Enter PupilID"
            End If
            Return tipDsc
        End Get
    End Property

    <VSEditor("tblContact", "PupilLastName", maxlength:=30)>
    Public Property PupilLastName() As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the pupil's last name from the model, or Nothing when none is loaded.
                Return ItemModel.PupilLastName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.String)
            ' A Nothing assignment leaves the last name and every modified flag unchanged.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim testVar = Me.ItemModel.PupilLastName
                    If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.PupilLastName, Value, "PupilLastName") Then
                        ' Only PupilLastName is announced; PupilLastName_Visible is not re-raised
                        ' here.
                        Me.RaisePropertyChanged("PupilLastName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    ' PupilModified bookkeeping gets the name as it was before this call.
                    Me.PropertyModified(Of System.String)("PupilLastName", CType((testVar), System.String), True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property PupilLastName_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilLastName", LabelDsc) Then
                ' The localised fallback uses key "PupilLastName", defaulting to "Pupil Last
                ' Name".
                LabelDsc = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' Search mode shows the field only when the last name has text.
                            If Me.PupilLastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property PupilLastName_ToolTip() As String
        Get
            ' Uses the shared key "LastName" and default "Enter LastName", the same as
            ' DebtorLastName_ToolTip.
            Dim tipDsc As String = Me.UserDefinedToolTip("LastName")
            If tipDsc = "" Then
                tipDsc = "Enter LastName"
            End If
            Return tipDsc
        End Get
    End Property

    <VSEditor("tblRemission", "RemissionDsc", maxlength:=50)>
    Public Property RemissionDsc() As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RemissionDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the remission description held in the model.
                Return ItemModel.RemissionDsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Nothing is dropped silently, so this setter cannot set the description back to
            ' Nothing.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim testVar = Me.ItemModel.RemissionDsc
                    If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.RemissionDsc, Value, "RemissionDsc") Then
                        ' RemissionDsc_Visible is raised with the value so Search-mode visibility
                        ' follows the text becoming empty or non-empty.
                        Me.RaisePropertyChanged("RemissionDsc")
                        Me.RaisePropertyChanged("RemissionDsc_Visible")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    ' The old description goes to PropertyModified after the new one is stored.
                    Me.PropertyModified(Of System.String)("RemissionDsc", CType((testVar), System.String), True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property RemissionDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("RemissionDsc", LabelDsc) Then
                ' Falls back to the localised "RemissionDsc" string, defaulting to "Remission".
                LabelDsc = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RemissionDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' An empty or Nothing remission description hides the field in Search
                            ' mode.
                            If Me.RemissionDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property RemissionDsc_ToolTip() As String
        Get
            ' "Enter RemissionDsc" is the generated text when no user tooltip is supplied.
            Dim tipDsc As String = Me.UserDefinedToolTip("RemissionDsc")
            If tipDsc = "" Then
                tipDsc = "Enter RemissionDsc"
            End If
            Return tipDsc
        End Get
    End Property

    ''' <summary>
    ''' Display text for StartDate, re-announced by the StartDate setter whenever the date changes,
    ''' so bindings to this property track the value.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted() As String
        Get
            ' The pattern gives a two-digit day, the culture's abbreviated month name and a
            ' two-digit year; the design-mode date formats as "01-Jan-00" in an English UI
            ' culture.
            Const FormatString As String = "dd-MMM-yy"
            Dim formattedValue As String = ""
            ' A formatted value from user code replaces the built-in formatting entirely,
            ' including when StartDate is Nothing.
            If Not UserGetFormattedValue("StartDate", formattedValue) Then
                ' With no date and no user override the result stays "", so a cleared date shows
                ' blank text rather than a placeholder.
                If Me.StartDate IsNot Nothing Then
                    ' Formatting uses the thread's UI culture rather than its formatting culture,
                    ' so month abbreviations follow the user-interface language.
                    formattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:" & FormatString & "}", Me.StartDate)
                End If
            End If
            Return formattedValue
        End Get
    End Property

    <VSEditor("tblHire", "StartDate")>
    Public Property StartDate() As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this literal using the current culture, giving the fixed
                ' design-mode date; the placeholder makes the field and its formatted text
                ' non-empty in a designer.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches return the model's nullable date, so an unset start date stays
                ' Nothing rather than becoming a default date.
                If ItemModel.StartDate Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.StartDate
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.Nullable(Of System.DateTime))
            ' Nothing is a valid value here and is stored, which is how StartDate_IsChecked clears
            ' the date.
            If Me.ItemModel IsNot Nothing Then
                Dim testVar = Me.ItemModel.StartDate
                If Me.ChangePropertyValue(Of System.Nullable(Of System.DateTime))(Me.ItemModel.StartDate, Value, "StartDate") Then
                    ' StartDate_Formatted and StartDate_Visible are raised with the value because
                    ' both are computed from StartDate and would otherwise show stale results.
                    Me.RaisePropertyChanged("StartDate")
                    Me.RaisePropertyChanged("StartDate_Formatted")
                    Me.RaisePropertyChanged("StartDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' Reports the prior date, which may be Nothing, after the new one is stored.
                Me.PropertyModified(Of System.Nullable(Of System.DateTime))("StartDate", CType((testVar), System.Nullable(Of System.DateTime)), True)
            End If
        End Set
    End Property


    Public ReadOnly Property StartDate_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' The localised fallback uses key "StartDate", defaulting to "Start Date".
            If Not UserGetLabelDsc("StartDate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox-style view of whether a start date is set; the getter is True exactly when
    ''' StartDate holds a value.
    ''' </summary>
    Public Property StartDate_IsChecked() As Boolean
        Get
            Return Me.StartDate IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' The previous checked state is captured before StartDate is changed, for
            ' PropertyModified at the end.
            Dim testVar = Me.StartDate IsNot Nothing
            If Not value Then
                ' Unchecking clears the date through the StartDate setter, which also marks the
                ' row modified and refreshes the formatted text.
                Me.StartDate = Nothing
            Else
                ' Checking stores today's date with the time part removed; this runs even when the
                ' box was already checked, replacing any existing date.
                Me.StartDate = Date.Now.Date
            End If
            ' Raised for both branches, so the checkbox and visibility bindings re-read their
            ' getters after the StartDate setter has run.
            Me.RaisePropertyChanged("StartDate_IsChecked")
            Me.RaisePropertyChanged("StartDate_Visible")
            ' Receives the checked state from before the assignment.
            Me.PropertyModified("StartDate_IsChecked", testVar, True)
        End Set
    End Property

    Public ReadOnly Property StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' A Nothing start date hides the field in Search mode.
                            If Me.StartDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property StartDate_ToolTip() As String
        Get
            ' A user tooltip under "StartDate" replaces the generated "Enter StartDate".
            Dim tipDsc As String = Me.UserDefinedToolTip("StartDate")
            If tipDsc = "" Then
                tipDsc = "Enter StartDate"
            End If
            Return tipDsc
        End Get
    End Property

    <VSEditor("tblHire", "Status", maxlength:=1)>
    Public Property Status() As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Status Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the status string from the model, or Nothing without one.
                Return ItemModel.Status
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Nothing is ignored, so the status can be emptied only by assigning "".
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim testVar = Me.ItemModel.Status
                    If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.Status, Value, "Status") Then
                        ' Only Status is raised; Status_Visible is not re-raised by this setter.
                        Me.RaisePropertyChanged("Status")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    ' PropertyModified receives the status held before this call.
                    Me.PropertyModified(Of System.String)("Status", CType((testVar), System.String), True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property Status_Label() As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Status", LabelDsc) Then
                ' Falls back to the localised "Status" string, defaulting to "Status".
                LabelDsc = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' An empty or Nothing status hides the field in Search mode.
                            If Me.Status = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property Status_ToolTip() As String
        Get
            ' "Enter Status" is the generated text when no user tooltip is set.
            Dim tipDsc As String = Me.UserDefinedToolTip("Status")
            If tipDsc = "" Then
                tipDsc = "Enter Status"
            End If
            Return tipDsc
        End Get
    End Property

    <VSEditor("tblResourceType", "SubjectDsc", maxlength:=100)>
    Public Property SubjectDsc() As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceTypeDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the subject description from the model.
                Return ItemModel.SubjectDsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.String)
            ' A Nothing assignment is ignored; only a real string reaches the model.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim testVar = Me.ItemModel.SubjectDsc
                    If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.SubjectDsc, Value, "SubjectDsc") Then
                        ' SubjectDsc_Visible is raised with the value so a Search-mode layout
                        ' follows the text becoming empty or filled.
                        Me.RaisePropertyChanged("SubjectDsc")
                        Me.RaisePropertyChanged("SubjectDsc_Visible")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    ' Reports the previous subject description after the new one is stored.
                    Me.PropertyModified(Of System.String)("SubjectDsc", CType((testVar), System.String), True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property SubjectDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' The localised fallback uses key "SubjectDsc", defaulting to "Subject".
            If Not UserGetLabelDsc("SubjectDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SubjectDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' Search mode hides the field while the subject description is empty
                            ' or Nothing.
                            If Me.SubjectDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property SubjectDsc_ToolTip() As String
        Get
            ' Whatever non-empty tooltip the user hook returns is used; otherwise the generated
            ' text is used.
            Dim tipDsc As String = Me.UserDefinedToolTip("ResourceTypeDsc")
            If tipDsc = "" Then
                tipDsc = "Enter ResourceTypeDsc"
            End If
            Return tipDsc
        End Get
    End Property

    <VSEditor("tblSubsidy", "SubsidyDsc", maxlength:=50)>
    Public Property SubsidyDsc() As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubsidyDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the short subsidy description from the model.
                Return ItemModel.SubsidyDsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.String)
            ' Nothing is dropped before any other step, leaving the description and every flag
            ' untouched.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim testVar = Me.ItemModel.SubsidyDsc
                    If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.SubsidyDsc, Value, "SubsidyDsc") Then
                        ' Raising SubsidyDsc_Visible with the value keeps Search-mode visibility
                        ' in step with the text.
                        Me.RaisePropertyChanged("SubsidyDsc")
                        Me.RaisePropertyChanged("SubsidyDsc_Visible")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    ' PropertyModified gets the description as it was before this assignment.
                    Me.PropertyModified(Of System.String)("SubsidyDsc", CType((testVar), System.String), True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property SubsidyDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' Falls back to the localised "SubsidyDsc" string, defaulting to "Subsidy".
            If Not UserGetLabelDsc("SubsidyDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SubsidyDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' An empty or Nothing subsidy description hides the field in Search
                            ' mode.
                            If Me.SubsidyDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property SubsidyDsc_ToolTip() As String
        Get
            ' "Enter SubsidyDsc" is used when the user hook supplies no tooltip.
            Dim tipDsc As String = Me.UserDefinedToolTip("SubsidyDsc")
            If tipDsc = "" Then
                tipDsc = "Enter SubsidyDsc"
            End If
            Return tipDsc
        End Get
    End Property

    <VSEditor("tblSubsidy", "SubsidyFullDsc", maxlength:=500)>
    Public Property SubsidyFullDsc() As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubsidyFullDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the long subsidy description from the model, separate from SubsidyDsc.
                Return ItemModel.SubsidyFullDsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.String)
            ' As with the other string fields, Nothing is not stored and raises nothing.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim testVar = Me.ItemModel.SubsidyFullDsc
                    If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.SubsidyFullDsc, Value, "SubsidyFullDsc") Then
                        ' SubsidyFullDsc_Visible is announced alongside the value because its
                        ' Search-mode result depends on the text.
                        Me.RaisePropertyChanged("SubsidyFullDsc")
                        Me.RaisePropertyChanged("SubsidyFullDsc_Visible")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    ' Reports the previous long description once the new one is in place.
                    Me.PropertyModified(Of System.String)("SubsidyFullDsc", CType((testVar), System.String), True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property SubsidyFullDsc_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' The localised fallback uses key "SubsidyFullDsc", defaulting to "Subsidy Full".
            If Not UserGetLabelDsc("SubsidyFullDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SubsidyFullDsc", "Subsidy Full")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SubsidyFullDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubsidyFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' Search mode shows the long description only when it has text,
                            ' independently of SubsidyDsc.
                            If Me.SubsidyFullDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property SubsidyFullDsc_ToolTip() As String
        Get
            ' A user tooltip under "SubsidyFullDsc" replaces the generated "Enter SubsidyFullDsc".
            Dim tipDsc As String = Me.UserDefinedToolTip("SubsidyFullDsc")
            If tipDsc = "" Then
                tipDsc = "Enter SubsidyFullDsc"
            End If
            Return tipDsc
        End Get
    End Property

    <VSEditor("tblResourceGroup", "VenueName", maxlength:=100)>
    Public Property VenueName() As System.String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceGroupDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the venue name from the model, or Nothing when none is loaded.
                Return ItemModel.VenueName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.String)
            ' A Nothing assignment leaves the venue name unchanged.
            If Value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim testVar = Me.ItemModel.VenueName
                    If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.VenueName, Value, "VenueName") Then
                        ' VenueName_Visible is raised with the value so visibility follows an
                        ' emptied or filled name in Search mode.
                        Me.RaisePropertyChanged("VenueName")
                        Me.RaisePropertyChanged("VenueName_Visible")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Me.Attached Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    ' PropertyModified receives the venue name from before the assignment.
                    Me.PropertyModified(Of System.String)("VenueName", CType((testVar), System.String), True)
                End If
            End If
        End Set
    End Property


    Public ReadOnly Property VenueName_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' Falls back to the localised "VenueName" string, defaulting to "Venue Name".
            If Not UserGetLabelDsc("VenueName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property VenueName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueName")
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.visibilityDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' An empty or Nothing venue name hides the field in Search mode.
                            If Me.VenueName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns argument supplied tooltip or default tooltip if none required by user code.
    ''' </summary>
    Public ReadOnly Property VenueName_ToolTip() As String
        Get
            ' Uses the same key and default text as ActivityDsc_ToolTip, so one user tooltip under
            ' "ResourceGroupDsc" applies to both fields.
            Dim tipDsc As String = Me.UserDefinedToolTip("ResourceGroupDsc")
            If tipDsc = "" Then
                tipDsc = "Enter ResourceGroupDsc"
            End If
            Return tipDsc
        End Get
    End Property

    ''' <summary>
    ''' Passes through the parent collection's updateable owner, so this row can reach the view
    ''' model that owns its list without holding its own reference.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Returns Nothing instead of throwing when the row has no parent list, which is the
            ' case for rows built in design mode.
            Return If(ParentCollection Is Nothing, Nothing, Me.ParentCollection.ParentUpdateableViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Same pass-through as ParentUpdateableViewModel, but for the container owner of the parent
    ''' collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            Return If(ParentCollection Is Nothing, Nothing, Me.ParentCollection.ParentContainerViewModel)
        End Get
    End Property

    ''' <summary>
    ''' Creates a row bound to ParentCollection; with Attach True the row also joins the
    ''' collection's VmList and later edits flag the collection as modified.
    ''' </summary>
    Sub New(ByVal ParentCollection As Hire_SelectPupilSummaryViewModelCollection, ByVal Attach As Boolean)
        MyBase.New()

        ' In design mode the row gets no parent and is never attached or added to a list, so
        ' ParentCollection stays Nothing and the parent pass-through properties return Nothing.
        If Not Bootstrapper.IsDesignMode Then
            ' The parent link is set before Attached and before the VmList add, because the Add
            ' line below reads it through ParentCollection.
            MyBase.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' With Attach True but a Nothing ParentCollection argument, this line throws
            ' NullReferenceException, so an attached row needs a real collection.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' Set before InitialiseViewModel and DefineMenuToolBar run, so both calls can read it.
        Me.ItemTypeDsc = "Hire_SelectPupilSummarys"
        ' Runs after the parent link and attach state are in place and before any model is
        ' assigned; ItemModel is still Nothing here, so field getters return their empty values if
        ' read at this point.
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Builds a throwaway row for designer binding, holding an empty model over a fresh, otherwise
    ''' unused collection.
    ''' </summary>
    Public Shared ReadOnly Property Hire_SelectPupilSummaryViewModel_DesignMode() As Hire_SelectPupilSummaryViewModel
        Get
            ' Passing Attach True only adds the row to the new collection's VmList when not in
            ' design mode; under the designer the constructor skips attaching entirely.
            Dim vm As New Hire_SelectPupilSummaryViewModel(New Hire_SelectPupilSummaryViewModelCollection, True)
            Dim DesignModeModel As New Hire_SelectPupilSummaryModel
            ' Assigning through ItemModelBase gives ItemModel a non-Nothing value, though the
            ' getters return their design-mode placeholders under the designer rather than reading
            ' this model.
            vm.ItemModelBase = DesignModeModel
            Return vm
        End Get
    End Property

End Class
