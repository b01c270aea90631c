' Exposes one teacher contract year record to the UI as bindable properties: two Guid references
' (TeacherContract and AcademicYear) plus the record's own Guid, contracted weeks, three hour
' totals and four weekly hour values. Each field getter reads the strongly typed ItemModel, falls
' back to the LKTeacherContractYearViewModel lookup row when no model is loaded, and returns fixed
' values in design mode. Each setter writes through to ItemModel. Only on a real change does it
' raise notification, flag the model, this item and an attached parent collection as modified, and
' record the prior value with PropertyModified. Companion _Label, _Visible and _ToolTip properties
' let user-defined text and visibility rules from the base class override built-in defaults.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class TeacherContractYearViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Properties "

    ''' <summary>
    ''' Backing store for ParentCollection. The setter also copies the same reference into the base
    ''' ParentListCollection, so the typed and untyped parent stay in step.
    ''' </summary>
    Private m_ParentCollection As TeacherContractYearViewModelCollection
    Private m_TeacherContractLK As List(Of LKTeacherContractViewModel)
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel

    ''' <summary>
    ''' Shadows the base member so callers get the typed collection. Field setters dereference it
    ''' whenever Attached is True, so an attached item needs it assigned before any field is edited.
    ''' </summary>
    Public Shadows Property ParentCollection() As TeacherContractYearViewModelCollection
        Get
            Return Me.m_ParentCollection
        End Get
        Set(ByVal value As TeacherContractYearViewModelCollection)
            ' ChangePropertyValue is given an empty property name here, so notification under the
            ' real name is raised explicitly inside the block. Assigning the same collection again
            ' skips both the notification and the base update.
            If Me.ChangePropertyValue(Of TeacherContractYearViewModelCollection)(Me.m_ParentCollection, value, "") Then
                MyBase.RaisePropertyChanged("ParentCollection")
                ' Keeps base-class code on the same parent as this typed property. Without it the
                ' base would keep referring to the previous parent list.
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

#Region " Model Properties "
    ''' <summary>
    ''' Typed view over ItemModelBase with no field of its own, so assigning either property changes
    ''' what both return.
    ''' </summary>
    Public Shadows Property ItemModel() As TeacherContractYearModel
        Get
            ' CType turns a Nothing base model into Nothing, which the field getters treat as the
            ' signal to use the lookup row. A base model of any other class makes the cast throw
            ' InvalidCastException.
            Return CType(Me.ItemModelBase, TeacherContractYearModel)
        End Get
        Set(ByVal value As TeacherContractYearModel)
            Me.ItemModelBase = value
        End Set
    End Property

#Region " Specific to TeacherContractYearModel "

    ''' <summary>
    ''' The getter tries three sources in order: design mode, then a loaded ItemModel, then the
    ''' lookup row. With none of them it returns Nothing, which VB converts to the Guid default. The
    ''' setter reads ItemModel before any check, so it may only be called once a model is loaded.
    ''' </summary>
    <VSEditor("tblTeacherContractYear",
        "TeacherContractYear")>
    Public Property TeacherContractYear() As Guid
        Get
            ' Design mode returns a fixed parsed Guid without touching ItemModel or the lookup
            ' row, so a designer surface can bind without data.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not Me.ItemModel Is Nothing Then
                    Return Me.ItemModel.TeacherContractYear
                Else
                    If Not Me.LKTeacherContractYearViewModel Is Nothing Then
                        ' The lookup row names this value "ID", unlike the other fields, whose
                        ' lookup keys match their property names.
                        Return Me.LKTeacherContractYearViewModel.GetValue(Of Guid)("ID")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            ' Captured before ChangePropertyValue so PropertyModified is given the value the field
            ' held before this assignment rather than the new one.
            Dim originalValue As Guid = Me.ItemModel.TeacherContractYear
            If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.TeacherContractYear, value, "TeacherContractYear") Then
                MyBase.RaisePropertyChanged("TeacherContractYear")
                ' These steps run only when ChangePropertyValue reported a change, so assigning the
                ' same value again leaves the record as it was. Every field setter below follows the
                ' same order.
                Me.ItemModel.MarkAsModified()
                ' Attached guards the ParentCollection dereference. A detached item flags only its
                ' model and itself, and its parent is not told of the edit.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                ' The third argument is True in every field setter of this class. For example,
                ' moving the field from Guid A to Guid B passes A here.
                Me.PropertyModified("TeacherContractYear", originalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns False, the caption comes from EnsembleViewModel.GetTextString
    ''' keyed by the field name, with "Teacher Contract Year" as the default text passed in. The
    ''' other _Label properties follow this pattern with their own key and default.
    ''' </summary>
    Public ReadOnly Property TeacherContractYear_Label() As String
        Get
            Dim retVal As String = ""
            If Not MyBase.UserGetLabelDsc("TeacherContractYear", retVal) Then
                retVal = EnsembleViewModel.GetTextString("TeacherContractYear", "Teacher Contract Year")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Maps the base class's visibility rule for this field: DoNotDisplay hides it, and
    ''' AlwaysDisplay shows it. For DisplayOnlyChanged both branches return True, so in View mode
    ''' and every other mode the field shows.
    ''' </summary>
    Public ReadOnly Property TeacherContractYear_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherContractYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayOnlyChanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                ' Any result other than the three listed members hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VB's = operator treats Nothing as equal to "", so both a Nothing and an empty user tooltip
    ''' fall back to the built-in "Enter …" text.
    ''' </summary>
    Public ReadOnly Property TeacherContractYear_ToolTip() As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("TeacherContractYear")
            If retVal = "" Then
                retVal = "Enter TeacherContractYear"
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Same source order as the other Guid fields. Without a model, the lookup row is read under
    ''' the key "TeacherContract", and with neither source the result is the Guid default.
    ''' </summary>
    <VSEditor("tblTeacherContractYear",
        "TeacherContract")>
    Public Property TeacherContract() As Guid
        Get
            ' Design mode returns the same fixed Guid as the other Guid fields.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not Me.ItemModel Is Nothing Then
                    Return Me.ItemModel.TeacherContract
                Else
                    If Not Me.LKTeacherContractYearViewModel Is Nothing Then
                        Return Me.LKTeacherContractYearViewModel.GetValue(Of Guid)("TeacherContract")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            ' Prior value saved for PropertyModified. The setter needs a loaded ItemModel, because
            ' this read comes first.
            Dim originalValue As Guid = Me.ItemModel.TeacherContract
            If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.TeacherContract, value, "TeacherContract") Then
                MyBase.RaisePropertyChanged("TeacherContract")
                Me.ItemModel.MarkAsModified()
                ' Propagates the edit to the owning collection only when attached, so a collection
                ' can tell it holds unsaved items.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("TeacherContract", originalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user-defined caption wins; otherwise the text lookup is keyed "TeacherContract" with
    ''' "Teacher Contract" as its default.
    ''' </summary>
    Public ReadOnly Property TeacherContract_Label() As String
        Get
            Dim retVal As String = ""
            If Not MyBase.UserGetLabelDsc("TeacherContract", retVal) Then
                retVal = EnsembleViewModel.GetTextString("TeacherContract", "Teacher Contract")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' For DisplayOnlyChanged this Guid field shows in every view mode; only DoNotDisplay or an
    ''' unlisted result hides it.
    ''' </summary>
    Public ReadOnly Property TeacherContract_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayOnlyChanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An empty or Nothing user tooltip yields "Enter TeacherContract".
    ''' </summary>
    Public ReadOnly Property TeacherContract_ToolTip() As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("TeacherContract")
            If retVal = "" Then
                retVal = "Enter TeacherContract"
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' The getter falls back to the lookup key "AcademicYear" when no model is loaded and gives the
    ''' Guid default with neither source. The setter changes only ItemModel.AcademicYear; it assigns
    ''' nothing to m_AcademicYear_AcademicYearLK.
    ''' </summary>
    <VSEditor("tblTeacherContractYear",
        "AcademicYear")>
    Public Property AcademicYear() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Not Me.ItemModel Is Nothing Then
                    Return Me.ItemModel.AcademicYear
                Else
                    If Not Me.LKTeacherContractYearViewModel Is Nothing Then
                        Return Me.LKTeacherContractYearViewModel.GetValue(Of Guid)("AcademicYear")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            ' The prior value is kept so PropertyModified can report the change. For example,
            ' replacing the year Guid X with Y sends X along with the field name.
            Dim originalValue As Guid = Me.ItemModel.AcademicYear
            If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.AcademicYear, value, "AcademicYear") Then
                MyBase.RaisePropertyChanged("AcademicYear")
                Me.ItemModel.MarkAsModified()
                ' Marks the parent only while Attached, which prevents a dereference of an unset
                ' ParentCollection on a detached item.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("AcademicYear", originalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label falls back to the text lookup keyed "AcademicYear", default "Academic Year".
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Dim retVal As String = ""
            If Not MyBase.UserGetLabelDsc("AcademicYear", retVal) Then
                retVal = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' This Guid field has no zero check, so DisplayOnlyChanged shows it regardless of its value or
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayOnlyChanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User tooltip first; otherwise "Enter AcademicYear".
    ''' </summary>
    Public ReadOnly Property AcademicYear_ToolTip() As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("AcademicYear")
            If retVal = "" Then
                retVal = "Enter AcademicYear"
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Byte limits the stored count to 0–255. The getter returns 1 in design mode, the model value
    ''' when loaded, or the lookup row's "ContractedWeeks" column.
    ''' </summary>
    <VSEditor("tblTeacherContractYear",
        "ContractedWeeks")>
    Public Property ContractedWeeks() As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If Not Me.ItemModel Is Nothing Then
                    Return Me.ItemModel.ContractedWeeks
                Else
                    If Not Me.LKTeacherContractYearViewModel Is Nothing Then
                        Return Me.LKTeacherContractYearViewModel.GetValue(Of Byte)("ContractedWeeks")
                    Else
                        ' Nothing converts to 0 for a Byte, so with neither model nor lookup row
                        ' the field reads as zero weeks.
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Byte)
            ' Saved before the comparison so the history entry holds the old count. For example,
            ' 36 changed to 38 reports 36.
            Dim originalValue As Byte = Me.ItemModel.ContractedWeeks
            If Me.ChangePropertyValue(Of Byte)(Me.ItemModel.ContractedWeeks, value, "ContractedWeeks") Then
                MyBase.RaisePropertyChanged("ContractedWeeks")
                Me.ItemModel.MarkAsModified()
                ' Flags the parent collection only for an attached item, as every setter here
                ' does.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ContractedWeeks", originalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from user settings, else the text lookup "ContractedWeeks" with default "Contracted
    ''' Weeks".
    ''' </summary>
    Public ReadOnly Property ContractedWeeks_Label() As String
        Get
            Dim retVal As String = ""
            If Not MyBase.UserGetLabelDsc("ContractedWeeks", retVal) Then
                retVal = EnsembleViewModel.GetTextString("ContractedWeeks", "Contracted Weeks")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Unlike the hour totals below, this count has no zero check: under DisplayOnlyChanged it
    ''' shows even when it is 0.
    ''' </summary>
    Public ReadOnly Property ContractedWeeks_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ContractedWeeks")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayOnlyChanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to "Enter ContractedWeeks" when no user tooltip is defined.
    ''' </summary>
    Public ReadOnly Property ContractedWeeks_ToolTip() As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("ContractedWeeks")
            If retVal = "" Then
                retVal = "Enter ContractedWeeks"
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' An Integer total read from the model, or from the lookup column "UnprogrammedHours" when no
    ''' model is loaded. It reads as 1 in design mode and 0 with neither source.
    ''' </summary>
    <VSEditor("tblTeacherContractYear",
        "UnprogrammedHours")>
    Public Property UnprogrammedHours() As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If Not Me.ItemModel Is Nothing Then
                    Return Me.ItemModel.UnprogrammedHours
                Else
                    If Not Me.LKTeacherContractYearViewModel Is Nothing Then
                        Return Me.LKTeacherContractYearViewModel.GetValue(Of Integer)("UnprogrammedHours")
                    Else
                        ' Nothing becomes 0 for Integer, which is also the value the visibility
                        ' rule below treats as "not changed".
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            ' Kept so PropertyModified receives the total as it stood before the edit.
            Dim originalValue As Integer = Me.ItemModel.UnprogrammedHours
            If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.UnprogrammedHours, value, "UnprogrammedHours") Then
                MyBase.RaisePropertyChanged("UnprogrammedHours")
                Me.ItemModel.MarkAsModified()
                ' Only an attached item has a parent to flag; detached items skip this step.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("UnprogrammedHours", originalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User caption first, else the text lookup keyed "UnprogrammedHours" with default
    ''' "Unprogrammed Hours".
    ''' </summary>
    Public ReadOnly Property UnprogrammedHours_Label() As String
        Get
            Dim retVal As String = ""
            If Not MyBase.UserGetLabelDsc("UnprogrammedHours", retVal) Then
                retVal = EnsembleViewModel.GetTextString("UnprogrammedHours", "Unprogrammed Hours")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Under DisplayOnlyChanged in View mode, the field is hidden while the total is 0 and shown
    ''' otherwise. For example, 0 hides it and 5 shows it. Outside View mode it always shows, so a
    ''' zero total can still be edited.
    ''' </summary>
    Public ReadOnly Property UnprogrammedHours_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("UnprogrammedHours")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayOnlyChanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Reads the property rather than ItemModel, so a lookup row value or the
                        ' design-mode 1 is tested the same way. In design mode the field therefore
                        ' shows.
                        If Me.UnprogrammedHours = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Empty or Nothing user text falls back to "Enter UnprogrammedHours".
    ''' </summary>
    Public ReadOnly Property UnprogrammedHours_ToolTip() As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("UnprogrammedHours")
            If retVal = "" Then
                retVal = "Enter UnprogrammedHours"
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Same source order as UnprogrammedHours, using the lookup column "ContactHours". An Integer
    ''' total, so it is not held to the Byte range of the weekly values.
    ''' </summary>
    <VSEditor("tblTeacherContractYear",
        "ContactHours")>
    Public Property ContactHours() As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If Not Me.ItemModel Is Nothing Then
                    Return Me.ItemModel.ContactHours
                Else
                    If Not Me.LKTeacherContractYearViewModel Is Nothing Then
                        Return Me.LKTeacherContractYearViewModel.GetValue(Of Integer)("ContactHours")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            ' Prior total saved first. For example, 20 changed to 22 records 20 against
            ' "ContactHours".
            Dim originalValue As Integer = Me.ItemModel.ContactHours
            If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.ContactHours, value, "ContactHours") Then
                MyBase.RaisePropertyChanged("ContactHours")
                Me.ItemModel.MarkAsModified()
                ' The parent is marked only while this item is attached.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("ContactHours", originalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label falls back to the text lookup keyed "ContactHours", default "Contact Hours".
    ''' </summary>
    Public ReadOnly Property ContactHours_Label() As String
        Get
            Dim retVal As String = ""
            If Not MyBase.UserGetLabelDsc("ContactHours", retVal) Then
                retVal = EnsembleViewModel.GetTextString("ContactHours", "Contact Hours")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Hides a zero ContactHours in View mode under DisplayOnlyChanged, shows a non-zero one, and
    ''' always shows it in other modes.
    ''' </summary>
    Public ReadOnly Property ContactHours_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("ContactHours")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayOnlyChanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Goes through the ContactHours getter, so with no model the lookup row
                        ' value decides, and with no source either the 0 default hides the field
                        ' in View mode.
                        If Me.ContactHours = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The user tooltip wins; an empty one becomes "Enter ContactHours".
    ''' </summary>
    Public ReadOnly Property ContactHours_ToolTip() As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("ContactHours")
            If retVal = "" Then
                retVal = "Enter ContactHours"
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Integer total read from ItemModel, else from the lookup column "OtherDirectedHours". Design
    ''' mode yields 1, and the absence of both sources yields 0.
    ''' </summary>
    <VSEditor("tblTeacherContractYear",
        "OtherDirectedHours")>
    Public Property OtherDirectedHours() As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If Not Me.ItemModel Is Nothing Then
                    Return Me.ItemModel.OtherDirectedHours
                Else
                    If Not Me.LKTeacherContractYearViewModel Is Nothing Then
                        Return Me.LKTeacherContractYearViewModel.GetValue(Of Integer)("OtherDirectedHours")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            ' The old value is held for PropertyModified; an assignment equal to the current value
            ' records nothing.
            Dim originalValue As Integer = Me.ItemModel.OtherDirectedHours
            If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.OtherDirectedHours, value, "OtherDirectedHours") Then
                MyBase.RaisePropertyChanged("OtherDirectedHours")
                Me.ItemModel.MarkAsModified()
                ' Guarded by Attached so a detached item never touches ParentCollection.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("OtherDirectedHours", originalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption comes from user settings or the text lookup keyed "OtherDirectedHours", default
    ''' "Other Directed Hours".
    ''' </summary>
    Public ReadOnly Property OtherDirectedHours_Label() As String
        Get
            Dim retVal As String = ""
            If Not MyBase.UserGetLabelDsc("OtherDirectedHours", retVal) Then
                retVal = EnsembleViewModel.GetTextString("OtherDirectedHours", "Other Directed Hours")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Follows the zero rule of the other Integer totals: in View mode under DisplayOnlyChanged, 0
    ''' hides the field and any other value shows it.
    ''' </summary>
    Public ReadOnly Property OtherDirectedHours_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("OtherDirectedHours")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayOnlyChanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For example, a record holding 0 other directed hours shows no such field
                        ' in View mode but shows it for editing in other modes.
                        If Me.OtherDirectedHours = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to "Enter OtherDirectedHours".
    ''' </summary>
    Public ReadOnly Property OtherDirectedHours_ToolTip() As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("OtherDirectedHours")
            If retVal = "" Then
                retVal = "Enter OtherDirectedHours"
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' The first of four weekly values, stored as Byte (0–255) and read from the lookup column
    ''' "Week1Hours" when no model is loaded. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblTeacherContractYear",
        "Week1Hours")>
    Public Property Week1Hours() As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If Not Me.ItemModel Is Nothing Then
                    Return Me.ItemModel.Week1Hours
                Else
                    If Not Me.LKTeacherContractYearViewModel Is Nothing Then
                        Return Me.LKTeacherContractYearViewModel.GetValue(Of Byte)("Week1Hours")
                    Else
                        ' With neither model nor lookup row, Nothing converts to Byte 0.
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Byte)
            ' The prior weekly value is saved so the change history shows what was replaced.
            Dim originalValue As Byte = Me.ItemModel.Week1Hours
            If Me.ChangePropertyValue(Of Byte)(Me.ItemModel.Week1Hours, value, "Week1Hours") Then
                MyBase.RaisePropertyChanged("Week1Hours")
                Me.ItemModel.MarkAsModified()
                ' Only an attached item marks its parent collection.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Week1Hours", originalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' User caption first, else the text lookup keyed "Week1Hours" with its built-in default.
    ''' </summary>
    Public ReadOnly Property Week1Hours_Label() As String
        Get
            Dim retVal As String = ""
            If Not MyBase.UserGetLabelDsc("Week1Hours", retVal) Then
                retVal = EnsembleViewModel.GetTextString("Week1Hours", "Week 1Hours")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' The weekly values have no zero check: DisplayOnlyChanged shows them in every mode, even at
    ''' 0.
    ''' </summary>
    Public ReadOnly Property Week1Hours_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Week1Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayOnlyChanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the user tooltip or "Enter Week1Hours".
    ''' </summary>
    Public ReadOnly Property Week1Hours_ToolTip() As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("Week1Hours")
            If retVal = "" Then
                retVal = "Enter Week1Hours"
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Second weekly value. Same Byte range and source order as Week1Hours, with the lookup column
    ''' "Week2Hours".
    ''' </summary>
    <VSEditor("tblTeacherContractYear",
        "Week2Hours")>
    Public Property Week2Hours() As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If Not Me.ItemModel Is Nothing Then
                    Return Me.ItemModel.Week2Hours
                Else
                    If Not Me.LKTeacherContractYearViewModel Is Nothing Then
                        Return Me.LKTeacherContractYearViewModel.GetValue(Of Byte)("Week2Hours")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Byte)
            ' The old value is captured so PropertyModified receives it after ChangePropertyValue
            ' reports a change.
            Dim originalValue As Byte = Me.ItemModel.Week2Hours
            If Me.ChangePropertyValue(Of Byte)(Me.ItemModel.Week2Hours, value, "Week2Hours") Then
                MyBase.RaisePropertyChanged("Week2Hours")
                Me.ItemModel.MarkAsModified()
                ' The parent flag is set only when Attached.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Week2Hours", originalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from user settings or the text lookup keyed "Week2Hours".
    ''' </summary>
    Public ReadOnly Property Week2Hours_Label() As String
        Get
            Dim retVal As String = ""
            If Not MyBase.UserGetLabelDsc("Week2Hours", retVal) Then
                retVal = EnsembleViewModel.GetTextString("Week2Hours", "Week 2Hours")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Shown for DisplayOnlyChanged in every mode; hidden only by DoNotDisplay or an unlisted
    ''' result.
    ''' </summary>
    Public ReadOnly Property Week2Hours_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Week2Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayOnlyChanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Defaults to "Enter Week2Hours" when no user text exists.
    ''' </summary>
    Public ReadOnly Property Week2Hours_ToolTip() As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("Week2Hours")
            If retVal = "" Then
                retVal = "Enter Week2Hours"
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Third weekly value, Byte 0–255, read from the lookup column "Week3Hours" when no model is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblTeacherContractYear",
        "Week3Hours")>
    Public Property Week3Hours() As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If Not Me.ItemModel Is Nothing Then
                    Return Me.ItemModel.Week3Hours
                Else
                    If Not Me.LKTeacherContractYearViewModel Is Nothing Then
                        Return Me.LKTeacherContractYearViewModel.GetValue(Of Byte)("Week3Hours")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Byte)
            ' Prior value kept. For example, 8 changed to 10 records 8.
            Dim originalValue As Byte = Me.ItemModel.Week3Hours
            If Me.ChangePropertyValue(Of Byte)(Me.ItemModel.Week3Hours, value, "Week3Hours") Then
                MyBase.RaisePropertyChanged("Week3Hours")
                Me.ItemModel.MarkAsModified()
                ' The attached check protects the ParentCollection dereference.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Week3Hours", originalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from user settings, else the text lookup keyed "Week3Hours".
    ''' </summary>
    Public ReadOnly Property Week3Hours_Label() As String
        Get
            Dim retVal As String = ""
            If Not MyBase.UserGetLabelDsc("Week3Hours", retVal) Then
                retVal = EnsembleViewModel.GetTextString("Week3Hours", "Week 3Hours")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' No zero test for the weekly values, so DisplayOnlyChanged shows this field even when it is
    ''' 0.
    ''' </summary>
    Public ReadOnly Property Week3Hours_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Week3Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayOnlyChanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to "Enter Week3Hours".
    ''' </summary>
    Public ReadOnly Property Week3Hours_ToolTip() As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("Week3Hours")
            If retVal = "" Then
                retVal = "Enter Week3Hours"
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Fourth weekly value, following Week1Hours through Week3Hours: Byte storage, design value 1,
    ''' lookup column "Week4Hours", and a 0 default with no source.
    ''' </summary>
    <VSEditor("tblTeacherContractYear",
        "Week4Hours")>
    Public Property Week4Hours() As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If Not Me.ItemModel Is Nothing Then
                    Return Me.ItemModel.Week4Hours
                Else
                    If Not Me.LKTeacherContractYearViewModel Is Nothing Then
                        Return Me.LKTeacherContractYearViewModel.GetValue(Of Byte)("Week4Hours")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Byte)
            ' The setter needs a loaded ItemModel, since this read happens before anything else.
            Dim originalValue As Byte = Me.ItemModel.Week4Hours
            If Me.ChangePropertyValue(Of Byte)(Me.ItemModel.Week4Hours, value, "Week4Hours") Then
                MyBase.RaisePropertyChanged("Week4Hours")
                Me.ItemModel.MarkAsModified()
                ' Only attached items propagate the modified flag to the parent.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified("Week4Hours", originalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from user settings or the text lookup keyed "Week4Hours".
    ''' </summary>
    Public ReadOnly Property Week4Hours_Label() As String
        Get
            Dim retVal As String = ""
            If Not MyBase.UserGetLabelDsc("Week4Hours", retVal) Then
                retVal = EnsembleViewModel.GetTextString("Week4Hours", "Week 4Hours")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Like the other weekly values, shown in every mode under DisplayOnlyChanged.
    ''' </summary>
    Public ReadOnly Property Week4Hours_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Week4Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotDisplay
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysDisplay
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DisplayOnlyChanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns user text or "Enter Week4Hours".
    ''' </summary>
    Public ReadOnly Property Week4Hours_ToolTip() As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("Week4Hours")
            If retVal = "" Then
                retVal = "Enter Week4Hours"
            End If
            Return retVal
        End Get
    End Property

#End Region
#End Region

#End Region

End Class
