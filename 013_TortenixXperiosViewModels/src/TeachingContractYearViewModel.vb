' Exposes one teaching-contract-year record to a bound user interface, wrapping a
' TeachingContractYearModel so that each column gets a read/write property plus matching label,
' visibility and tooltip properties, and fields of the linked academic year and teaching contract
' lookup rows appear read-only. Every setter writes through to ItemModel, flags the model, the
' item and (when attached) the parent collection as modified, then calls PropertyModified, whose
' override also refreshes the computed DirectedHours. Lookup lists come from the parent collection
' when there is one, and LoadLookupsAsync fetches them itself only for a standalone item. The
' nested DisplaySet and DisplayWeek classes present the WorkingWeeks bit mask as per-week Included
' flags and write the summed count back into ContractedWeeks whenever a week is toggled.
' GetItemAsync and SaveDataAsync move the model to and from the server through
' TeachingContractYearProxy.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class TeachingContractYearViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Parent/Child Relationship Overrides"
    ''' <summary>
    ''' Typed view of the base class's ParentListCollection. CType on a reference type passes
    ''' Nothing through unchanged but throws InvalidCastException if the base holds a different
    ''' collection type, so only TeachingContractYearViewModelCollection instances should be
    ''' assigned there.
    ''' </summary>
    Overloads ReadOnly Property ParentCollection() As TeachingContractYearViewModelCollection
        Get
            Return CType(ParentListCollection, TeachingContractYearViewModelCollection)
        End Get
    End Property

#End Region

#Region "Model"

    ''' <summary>
    ''' Typed view of ItemModelBase; the setter stores into the base field, so the base class and
    ''' this class always read the same model object. Every column property below reads and writes
    ''' through this model.
    ''' </summary>
    Overloads Property ItemModel() As TeachingContractYearModel
        Get
            Return CType(ItemModelBase, TeachingContractYearModel)
        End Get
        Set(value As TeachingContractYearModel)
            ItemModelBase = value
        End Set
    End Property

#End Region

#Region "ViewModels"

#Region "Table - tblTeachingContractYear"

    ''' <summary>
    ''' Column property for the academic year key. The getter has three cases: design mode, a loaded
    ''' model, and no model. The setter ignores assignments while ItemModel is Nothing; otherwise it
    ''' changes the model field, raises notifications, flags modification at three levels and
    ''' finally reports the old value through PropertyModified.
    ''' </summary>
    <VSEditor("tblTeachingContractYear", "AcademicYear")>
    Property AcademicYear As Guid
        Get
            ' In design mode the getter returns a fixed parsed Guid without touching ItemModel, so
            ' the property can be read before any model is loaded.
            If IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYear
            Else : Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue alters the model, because
                ' PropertyModified at the end of the setter needs the value as it was before the
                ' assignment.
                Dim l_OldValue As Guid = ItemModel.AcademicYear
                ' Notifications are raised only when ChangePropertyValue reports a change.
                ' AcademicYear_AcademicYearLK is announced as well so that bindings showing fields
                ' of the linked academic year row re-read them after the key changes.
                If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then
                    RaisePropertyChanged("AcademicYear")
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If

                ' The model, the item and the parent collection are flagged as modified whether or
                ' not ChangePropertyValue reported a change, so assigning the same value still
                ' marks the record dirty.
                ItemModel.MarkAsModified()

                ' Only an attached item propagates the flag to ParentCollection; a detached item
                ' would otherwise mark a collection it is not in as modified.
                If Attached Then ParentCollection.Modified = True
                Modified = True

                ' PropertyModified runs last, after the model already holds the new value, so an
                ' override that reads other properties (such as DirectedHours) sees the updated
                ' state.
                PropertyModified("AcademicYear", l_OldValue)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label text: if UserGetLabelDsc reports no user-defined label, the text comes from
    ''' XperiosLanguage under the property name, with the English text as the default.
    ''' </summary>
    ReadOnly Property AcademicYear_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AcademicYear), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(AcademicYear), "Academic Year")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Visibility resolution: an explicit Hide or Show from UserCodeCheckVisibility wins;
    ''' Notspecified falls into a ViewMode switch that here has only Case Else, so it is True in
    ''' every view mode; any other enum value gives False.
    ''' </summary>
    ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip: the user-defined tooltip is used when present; otherwise the language string keyed
    ''' by the property name plus "_ToolTip" is used. VB's = treats Nothing and "" as equal, so a
    ''' Nothing tooltip also takes the fallback.
    ''' </summary>
    ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip(NameOf(AcademicYear))
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(AcademicYear) & "_ToolTip", "Enter Academic Year")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Integer column, following the same getter and setter pattern as AcademicYear. Its value also
    ''' feeds the computed DirectedHours.
    ''' </summary>
    <VSEditor("tblTeachingContractYear", "ContactHours")>
    Property ContactHours As Integer
        Get
            If IsDesignMode = True Then
                ' Design mode returns 1, so a designer sees a non-zero value and the CreateNew
                ' rule in ContactHours_Visible keeps the field shown.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactHours
            Else : Return Nothing
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim l_OldValue As Integer = ItemModel.ContactHours
                ' Only ContactHours is announced here; the change notification for DirectedHours
                ' comes from the PropertyModified override, which this setter calls at its end.
                If ChangePropertyValue(ItemModel.ContactHours, value, "ContactHours") Then
                    RaisePropertyChanged("ContactHours")
                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("ContactHours", l_OldValue)
            End If
        End Set
    End Property

    ReadOnly Property ContactHours_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(ContactHours), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(ContactHours), "Contact Hours")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Unlike AcademicYear_Visible, this rule hides an empty field on a new record. In CreateNew
    ''' mode with Notspecified, ContactHours 0 gives False and ContactHours 5 gives True; in any
    ''' other view mode the result is True.
    ''' </summary>
    ReadOnly Property ContactHours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactHours))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            ' For an Integer, = Nothing compares against 0, so a zero value counts
                            ' as empty here.
                            If Me.ContactHours = Nothing Then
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

    ReadOnly Property ContactHours_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip(NameOf(ContactHours))
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(ContactHours) & "_ToolTip", "Enter Contact Hours")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Byte column, so it holds 0 to 255. Besides direct edits, DisplaySet.Refresh writes it with
    ''' the number of included weeks summed over all display sets.
    ''' </summary>
    <VSEditor("tblTeachingContractYear", "ContractedWeeks")>
    Property ContractedWeeks As Byte
        Get
            If IsDesignMode = True Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContractedWeeks
            Else : Return Nothing
            End If
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim l_OldValue As Byte = ItemModel.ContractedWeeks
                ' The same write-through sequence as the other setters; assignments made from
                ' DisplaySet.Refresh therefore also mark the record and its collection modified.
                If ChangePropertyValue(ItemModel.ContractedWeeks, value, "ContractedWeeks") Then
                    RaisePropertyChanged("ContractedWeeks")
                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("ContractedWeeks", l_OldValue)
            End If
        End Set
    End Property

    ReadOnly Property ContractedWeeks_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(ContractedWeeks), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(ContractedWeeks), "Contracted Weeks")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Always visible unless user code returns Hide or an unexpected enum value; there is no
    ''' CreateNew rule for this column.
    ''' </summary>
    ReadOnly Property ContractedWeeks_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContractedWeeks))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property ContractedWeeks_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip(NameOf(ContractedWeeks))
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(ContractedWeeks) & "_ToolTip", "Enter Contracted Weeks")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Integer column that DirectedHours adds to ContactHours; its setter follows the standard
    ''' write-through sequence.
    ''' </summary>
    <VSEditor("tblTeachingContractYear", "OtherDirectedHours")>
    Property OtherDirectedHours As Integer
        Get
            If IsDesignMode = True Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OtherDirectedHours
            Else : Return Nothing
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim l_OldValue As Integer = ItemModel.OtherDirectedHours
                If ChangePropertyValue(ItemModel.OtherDirectedHours, value, "OtherDirectedHours") Then
                    RaisePropertyChanged("OtherDirectedHours")
                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                ' Passing "OtherDirectedHours" here lets the PropertyModified override recognise
                ' it and raise the DirectedHours change notification.
                PropertyModified("OtherDirectedHours", l_OldValue)
            End If
        End Set
    End Property

    ReadOnly Property OtherDirectedHours_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(OtherDirectedHours), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(OtherDirectedHours), "Other Directed Hours")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' In CreateNew mode with Notspecified, a value of 0 hides the field and any non-zero value
    ''' shows it; other view modes always show it.
    ''' </summary>
    ReadOnly Property OtherDirectedHours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(OtherDirectedHours))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            If Me.OtherDirectedHours = Nothing Then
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

    ReadOnly Property OtherDirectedHours_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip(NameOf(OtherDirectedHours))
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(OtherDirectedHours) & "_ToolTip", "Enter Other Directed Hours")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Key of the owning teaching contract. Its setter, like AcademicYear's, announces the linked
    ''' lookup row as well as the key.
    ''' </summary>
    <VSEditor("tblTeachingContractYear", "TeachingContract")>
    Property TeachingContract As Guid
        Get
            If IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TeachingContract
            Else : Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim l_OldValue As Guid = ItemModel.TeachingContract
                If ChangePropertyValue(ItemModel.TeachingContract, value, "TeachingContract") Then
                    RaisePropertyChanged("TeachingContract")
                    ' Announcing TeachingContract_TeachingContractLK makes bindings re-read the
                    ' TeachingContract_* fields that come from the linked contract row.
                    RaisePropertyChanged("TeachingContract_TeachingContractLK")
                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("TeachingContract", l_OldValue)
            End If
        End Set
    End Property

    ReadOnly Property TeachingContract_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(TeachingContract), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(TeachingContract), "Teaching Contract")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property TeachingContract_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeachingContract))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property TeachingContract_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip(NameOf(TeachingContract))
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(TeachingContract) & "_ToolTip", "Enter Teaching Contract")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Key of this record itself. The parameterless GetItemAsync overload reads it as the ID to
    ''' fetch, so it reflects whatever ItemModel currently holds.
    ''' </summary>
    <VSEditor("tblTeachingContractYear", "TeachingContractYear")>
    Property TeachingContractYear As Guid
        Get
            If IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TeachingContractYear
            Else : Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim l_OldValue As Guid = ItemModel.TeachingContractYear
                If ChangePropertyValue(ItemModel.TeachingContractYear, value, "TeachingContractYear") Then
                    RaisePropertyChanged("TeachingContractYear")
                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("TeachingContractYear", l_OldValue)
            End If
        End Set
    End Property

    ReadOnly Property TeachingContractYear_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(TeachingContractYear), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(TeachingContractYear), "Teaching Contract Year")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property TeachingContractYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeachingContractYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property TeachingContractYear_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip(NameOf(TeachingContractYear))
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(TeachingContractYear) & "_ToolTip", "Enter Teaching Contract Year")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Integer column whose visibility is controlled by the UserCodeCheckVisibility override in the
    ''' User Code region rather than only by ViewMode.
    ''' </summary>
    <VSEditor("tblTeachingContractYear", "UnprogrammedHours")>
    Property UnprogrammedHours As Integer
        Get
            If IsDesignMode = True Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.UnprogrammedHours
            Else : Return Nothing
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim l_OldValue As Integer = ItemModel.UnprogrammedHours
                If ChangePropertyValue(ItemModel.UnprogrammedHours, value, "UnprogrammedHours") Then
                    RaisePropertyChanged("UnprogrammedHours")
                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("UnprogrammedHours", l_OldValue)
            End If
        End Set
    End Property

    ReadOnly Property UnprogrammedHours_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(UnprogrammedHours), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(UnprogrammedHours), "Unprogrammed Hours")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' UserCodeCheckVisibility returns Show or Hide for this name based on the parent contract's
    ''' ContractBasis: with ContractBasis 1 the result is Show and this returns True; with 0 or 2 it
    ''' is Hide and this returns False.
    ''' </summary>
    ReadOnly Property UnprogrammedHours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UnprogrammedHours))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            If Me.UnprogrammedHours = Nothing Then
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

    ReadOnly Property UnprogrammedHours_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip(NameOf(UnprogrammedHours))
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(UnprogrammedHours) & "_ToolTip", "Enter Unprogrammed Hours")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Long column used as a 64-bit week mask: bit n-1 set means week n is a working week.
    ''' DisplayWeek.Included reads and writes individual bits of it.
    ''' </summary>
    <VSEditor("tblTeachingContractYear", "WorkingWeeks")>
    Property WorkingWeeks As Long
        Get
            If IsDesignMode = True Then
                ' Design mode returns 1, which DisplayWeek.Included reads as only week 1 being
                ' set.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.WorkingWeeks
            Else : Return Nothing
            End If
        End Get
        Set(value As Long)
            If ItemModel IsNot Nothing Then
                Dim l_OldValue As Long = ItemModel.WorkingWeeks
                If ChangePropertyValue(ItemModel.WorkingWeeks, value, "WorkingWeeks") Then
                    RaisePropertyChanged("WorkingWeeks")
                End If

                ItemModel.MarkAsModified()

                If Attached Then ParentCollection.Modified = True
                Modified = True

                PropertyModified("WorkingWeeks", l_OldValue)
            End If
        End Set
    End Property

    ReadOnly Property WorkingWeeks_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(WorkingWeeks), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(WorkingWeeks), "Working Weeks")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property WorkingWeeks_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(WorkingWeeks))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            ' In CreateNew mode a mask of 0 (no weeks set) hides the field; any
                            ' set bit makes it visible.
                            If Me.WorkingWeeks = Nothing Then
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

    ReadOnly Property WorkingWeeks_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip(NameOf(WorkingWeeks))
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString(NameOf(WorkingWeeks) & "_ToolTip", "Enter Working Weeks")
            End If
            Return tmp
        End Get
    End Property

#End Region

#End Region

#Region "Parent/Child Relationship Overrides"

    ''' <summary>
    ''' Walks up the ownership chain: an item in a collection reports the collection's root view
    ''' model, and a standalone item reports Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.RootViewModel
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Wires the item into its collection and model, then initialises. Attach True requires a
    ''' non-null ParentCollection, because the item adds itself to VmList; ParentViewModel uses ?.
    ''' so a Nothing collection leaves it Nothing.
    ''' </summary>
    Public Sub New(ParentCollection As TeachingContractYearViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        ' The parent view model is taken from the collection rather than passed in, so an item
        ' always shares its collection's parent. UserCodeCheckVisibility later casts it to
        ' TeachingContractViewModel.
        Me.ParentViewModel = ParentCollection?.ParentViewModel

        Me.ItemModelBase = ItemModel

        Me.LKViewModel = LKViewModel

        ' Attached decides whether later setters propagate Modified to ParentCollection, so it
        ' must match whether the item is actually in VmList.
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        If Attach Then
            ' Adding to VmList happens inside the constructor, so creating an attached item both
            ' builds it and registers it; constructing the same model twice with Attach True adds
            ' two entries.
            Me.ParentCollection.VmList.Add(Me)
        End If

        ' Item type description is set before InitialiseViewModel so that initialisation can
        ' already rely on it.
        Me.ItemTypeDsc = "TeachingContractYears"

        ' InitialiseViewModel runs last, after every field above is assigned, so it sees the
        ' parent, model, lookup view model and attachment state.
        InitialiseViewModel()

    End Sub

#Region "Lookups"

    ''' <summary>
    ''' Lookup list used only by a standalone item; items inside a collection read the collection's
    ''' list instead.
    ''' </summary>
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    ''' <summary>
    ''' The getter prefers ParentCollection.AcademicYearLK, so all items of a collection share one
    ''' list. The setter writes only the private field, so a value stored here is read back only
    ''' when there is no parent collection.
    ''' </summary>
    Property AcademicYearLK() As List(Of LKAcademicYearViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then Return Me.ParentCollection.AcademicYearLK
            Return m_AcademicYearLK
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            ' ChangePropertyValue receives an empty property name, and the setter raises
            ' "AcademicYear" itself so that bindings on the key re-evaluate against the new list.
            If ChangePropertyValue(m_AcademicYearLK, value, "") Then
                RaisePropertyChanged("AcademicYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds the list offered for selection: a non-Nothing result from GetAvailableLK is copied
    ''' with ToList; otherwise the full lookup list is passed through FilterLookup under the
    ''' "AcademicYear" key; with neither available the result is Nothing.
    ''' </summary>
    ReadOnly Property AvailableAcademicYearLK() As List(Of LKAcademicYearViewModel)
        Get
            Dim tmp = GetAvailableLK(Of LKAcademicYearViewModel)()

            If tmp IsNot Nothing Then
                ' ToList returns a new List, so callers changing the returned list do not alter
                ' the sequence GetAvailableLK produced.
                Return tmp.ToList
            ElseIf AcademicYearLK IsNot Nothing Then
                Return FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
            Else
                Return Nothing
            End If

        End Get
    End Property

    Private m_TeachingContractLK As List(Of LKTeachingContractViewModel)
    ''' <summary>
    ''' Same sharing rule as AcademicYearLK: inside a collection the collection's list is returned
    ''' and the private field is only read by a standalone item.
    ''' </summary>
    Property TeachingContractLK() As List(Of LKTeachingContractViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then Return Me.ParentCollection.TeachingContractLK
            Return m_TeachingContractLK
        End Get
        Set(value As List(Of LKTeachingContractViewModel))
            If ChangePropertyValue(m_TeachingContractLK, value, "") Then
                RaisePropertyChanged("TeachingContract")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same three-way choice as AvailableAcademicYearLK, using the "TeachingContract" key for
    ''' FilterLookup.
    ''' </summary>
    ReadOnly Property AvailableTeachingContractLK() As List(Of LKTeachingContractViewModel)
        Get
            Dim tmp = GetAvailableLK(Of LKTeachingContractViewModel)()

            If tmp IsNot Nothing Then
                Return tmp.ToList
            ElseIf TeachingContractLK IsNot Nothing Then
                Return FilterLookup(Of LKTeachingContractViewModel)("TeachingContract", TeachingContractLK)
            Else
                Return Nothing
            End If

        End Get
    End Property

    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
    Private m_TeachingContract_TeachingContractLK As LKTeachingContractViewModel

#Region "Table - tblAcademicYear"

    ''' <summary>
    ''' Read-only field of the linked academic year row. The ?. operator returns Nothing when no row
    ''' is resolved, so the value is Nothing rather than an exception.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    ReadOnly Property AcademicYear_AcademicYearDsc() As String
        Get
            If IsDesignMode Then
                Return "(AcademicYearDsc Value)"
            Else
                Return AcademicYear_AcademicYearLK?.AcademicYearDsc
            End If
        End Get
    End Property

    ReadOnly Property AcademicYear_AcademicYearDsc_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AcademicYear_AcademicYearDsc), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' For a String, = Nothing is True for both Nothing and "", so on a new record an unresolved or
    ''' blank description hides the field.
    ''' </summary>
    ReadOnly Property AcademicYear_AcademicYearDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear_AcademicYearDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            If Me.AcademicYear_AcademicYearDsc = Nothing Then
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

    ''' <summary>
    ''' AcademicYear_AcademicYearLK?.AcademicYearNo yields an Integer? that is Nothing when no row
    ''' is resolved; returning it as Integer converts that to 0.
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    ReadOnly Property AcademicYear_AcademicYearNo() As Integer
        Get
            If IsDesignMode Then
                Return 1
            Else
                Return AcademicYear_AcademicYearLK?.AcademicYearNo
            End If
        End Get
    End Property

    ReadOnly Property AcademicYear_AcademicYearNo_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AcademicYear_AcademicYearNo), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property AcademicYear_AcademicYearNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear_AcademicYearNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            If Me.AcademicYear_AcademicYearNo = Nothing Then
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

    ''' <summary>
    ''' Non-nullable DateTime, so when no academic year row is resolved the getter yields the
    ''' default DateTime value instead of an empty value.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    ReadOnly Property AcademicYear_DefaultFirstSession() As DateTime
        Get
            If IsDesignMode Then
                ' The string literal is converted to DateTime by VB's implicit conversion, which
                ' parses it under the current culture.
                Return "01-Jan-2000"
            Else
                Return AcademicYear_AcademicYearLK?.DefaultFirstSession
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied formatted value wins; otherwise the date is formatted with CurrentUICulture
    ''' as two-digit day, abbreviated month name and two-digit year separated by hyphens.
    ''' </summary>
    ReadOnly Property AcademicYear_DefaultFirstSession_Formatted() As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue(NameOf(AcademicYear_DefaultFirstSession), tmp) = False Then
                tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property AcademicYear_DefaultFirstSession_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AcademicYear_DefaultFirstSession), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property AcademicYear_DefaultFirstSession_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear_DefaultFirstSession))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            ' Comparing a DateTime with Nothing tests for the default DateTime, so
                            ' an unresolved row hides this field on a new record.
                            If Me.AcademicYear_DefaultFirstSession = Nothing Then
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

    <VSEditor("tblAcademicYear", "DefaultSessions")>
    ReadOnly Property AcademicYear_DefaultSessions() As Byte
        Get
            If IsDesignMode Then
                Return 1
            Else
                ' A missing row gives Nothing, which becomes 0 when returned as Byte.
                Return AcademicYear_AcademicYearLK?.DefaultSessions
            End If
        End Get
    End Property

    ReadOnly Property AcademicYear_DefaultSessions_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AcademicYear_DefaultSessions), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property AcademicYear_DefaultSessions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear_DefaultSessions))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns False when no row is resolved, because the ?. result is Nothing and converts to
    ''' False; design mode's Nothing also becomes False.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenSchedule")>
    ReadOnly Property AcademicYear_OpenSchedule() As Boolean
        Get
            If IsDesignMode Then
                Return Nothing
            Else
                Return AcademicYear_AcademicYearLK?.OpenSchedule
            End If
        End Get
    End Property

    ReadOnly Property AcademicYear_OpenSchedule_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AcademicYear_OpenSchedule), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property AcademicYear_OpenSchedule_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear_OpenSchedule))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same conversion rule as OpenSchedule: an unresolved academic year row reads as False.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenProgression")>
    ReadOnly Property AcademicYear_OpenProgression() As Boolean
        Get
            If IsDesignMode Then
                Return Nothing
            Else
                Return AcademicYear_AcademicYearLK?.OpenProgression
            End If
        End Get
    End Property

    ReadOnly Property AcademicYear_OpenProgression_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AcademicYear_OpenProgression), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("OpenProgression", "Open Pupil Progression")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property AcademicYear_OpenProgression_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear_OpenProgression))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Label for an archive flag of the linked academic year. It uses the literal key
    ''' "AcademicYear_Archive" for the user label and the shared "Archive" key for the language
    ''' fallback, so the same translation also serves TeachingContract_Archive_Label.
    ''' </summary>
    ReadOnly Property AcademicYear_Archive_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("AcademicYear_Archive", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property AcademicYear_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date, so an unresolved academic year row or a row with no date both give a value
    ''' without HasValue.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    ReadOnly Property AcademicYear_OpenOrganisationInvoicing() As Nullable(Of DateTime)
        Get
            If IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return AcademicYear_AcademicYearLK?.OpenOrganisationInvoicing
            End If
        End Get
    End Property

    ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted() As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue(NameOf(AcademicYear_OpenOrganisationInvoicing), tmp) = False Then
                ' The HasValue guard leaves tmp as "" for a missing date, so no text is produced
                ' instead of a formatted default date.
                If AcademicYear_OpenOrganisationInvoicing.HasValue Then tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AcademicYear_OpenOrganisationInvoicing), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear_OpenOrganisationInvoicing))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            ' Is Nothing on a Nullable tests for no value, so on a new record the
                            ' field is hidden until a date exists.
                            If Me.AcademicYear_OpenOrganisationInvoicing Is Nothing Then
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

    ''' <summary>
    ''' Nullable date read from the linked academic year row, using the same formatting and
    ''' visibility rules as OpenOrganisationInvoicing.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    ReadOnly Property AcademicYear_OpenIndividualInvoicing() As Nullable(Of DateTime)
        Get
            If IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return AcademicYear_AcademicYearLK?.OpenIndividualInvoicing
            End If
        End Get
    End Property

    ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted() As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue(NameOf(AcademicYear_OpenIndividualInvoicing), tmp) = False Then
                If AcademicYear_OpenIndividualInvoicing.HasValue Then tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AcademicYear_OpenIndividualInvoicing), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear_OpenIndividualInvoicing))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            If Me.AcademicYear_OpenIndividualInvoicing Is Nothing Then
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

    ''' <summary>
    ''' Nullable date with the same pattern: formatted only when it has a value, hidden on a new
    ''' record when it has none.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing() As Nullable(Of DateTime)
        Get
            If IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return AcademicYear_AcademicYearLK?.OpenOrganisationApplicationInvoicing
            End If
        End Get
    End Property

    ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted() As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue(NameOf(AcademicYear_OpenOrganisationApplicationInvoicing), tmp) = False Then
                If AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AcademicYear_OpenOrganisationApplicationInvoicing), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear_OpenOrganisationApplicationInvoicing))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            If Me.AcademicYear_OpenOrganisationApplicationInvoicing Is Nothing Then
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

    ''' <summary>
    ''' Last nullable date from the academic year row; the rules mirror the three dates above.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing() As Nullable(Of DateTime)
        Get
            If IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return AcademicYear_AcademicYearLK?.OpenIndividualApplicationInvoicing
            End If
        End Get
    End Property

    ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted() As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue(NameOf(AcademicYear_OpenIndividualApplicationInvoicing), tmp) = False Then
                If AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(AcademicYear_OpenIndividualApplicationInvoicing), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear_OpenIndividualApplicationInvoicing))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            If Me.AcademicYear_OpenIndividualApplicationInvoicing Is Nothing Then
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

#Region "Table - tblTeachingContract"

    ''' <summary>
    ''' Description of the linked teaching contract row, taken through the ?. operator so that a
    ''' missing row yields Nothing.
    ''' </summary>
    <VSEditor("tblTeachingContract", "TeacherContractDsc", MaxLength:=50)>
    ReadOnly Property TeachingContract_TeacherContractDsc() As String
        Get
            If IsDesignMode Then
                Return "(TeacherContractDsc Value)"
            Else
                Return TeachingContract_TeachingContractLK?.TeacherContractDsc
            End If
        End Get
    End Property

    ReadOnly Property TeachingContract_TeacherContractDsc_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(TeachingContract_TeacherContractDsc), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("TeacherContractDsc", "Teacher Contract")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property TeachingContract_TeacherContractDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeachingContract_TeacherContractDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            If Me.TeachingContract_TeacherContractDsc = Nothing Then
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

    ''' <summary>
    ''' Byte code of the contract basis. With no resolved contract row the result is 0, which the
    ''' formatter below shows as "Claims".
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractBasis")>
    ReadOnly Property TeachingContract_ContractBasis() As Byte
        Get
            If IsDesignMode Then
                Return 0
            Else
                Return TeachingContract_TeachingContractLK?.ContractBasis
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the code to display text. A user-supplied formatted value is returned through tmp;
    ''' otherwise each Case returns directly: 0 gives "Claims", 1 gives "Salaried", 2 gives "Sub
    ''' Contract", and any other code gives "". These texts do not pass through XperiosLanguage.
    ''' </summary>
    ReadOnly Property TeachingContract_ContractBasis_Formatted() As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue(NameOf(TeachingContract_ContractBasis), tmp) = False Then
                Select Case TeachingContract_ContractBasis
                    Case 0
                        Return "Claims"
                    Case 1
                        Return "Salaried"
                    Case 2
                        Return "Sub Contract"
                    Case Else
                        Return ""
                End Select
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property TeachingContract_ContractBasis_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(TeachingContract_ContractBasis), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("ContractBasis", "Contract Basis")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property TeachingContract_ContractBasis_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeachingContract_ContractBasis))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of a single ContractBasis option. Unlike the column-level rules there is no
    ''' ViewMode check: only an explicit Hide, or an unexpected enum value, removes the option.
    ''' </summary>
    ReadOnly Property TeachingContract_ContractBasis_Claims_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractBasis_Claims")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property TeachingContract_ContractBasis_Salaried_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractBasis_Salaried")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property TeachingContract_ContractBasis_SubContract_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractBasis_SubContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeachingContract", "ContractRequiresSigning")>
    ReadOnly Property TeachingContract_ContractRequiresSigning() As Boolean
        Get
            If IsDesignMode Then
                Return False
            Else
                ' The Boolean? from ?. becomes False when no contract row is resolved.
                Return TeachingContract_TeachingContractLK?.ContractRequiresSigning
            End If
        End Get
    End Property

    ReadOnly Property TeachingContract_ContractRequiresSigning_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(TeachingContract_ContractRequiresSigning), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("ContractRequiresSigning", "Contract Requires Signing")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property TeachingContract_ContractRequiresSigning_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeachingContract_ContractRequiresSigning))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One-character code for how often a contract is signed, limited to one character by the
    ''' MaxLength on the attribute.
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractSigningFrequency", MaxLength:=1)>
    ReadOnly Property TeachingContract_ContractSigningFrequency() As String
        Get
            If IsDesignMode Then
                Return "F"
            Else
                Return TeachingContract_TeachingContractLK?.ContractSigningFrequency
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the one-character code to text: "F" gives "FTEChange", "T" gives "Termly", "Y" gives
    ''' "Yearly", anything else gives "". A user-supplied formatted value takes precedence and comes
    ''' back through tmp.
    ''' </summary>
    ReadOnly Property TeachingContract_ContractSigningFrequency_Formatted() As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue(NameOf(TeachingContract_ContractSigningFrequency), tmp) = False Then

                ' Nothing is checked first so that a missing contract row returns "" before the
                ' Select Case runs.
                If TeachingContract_ContractSigningFrequency Is Nothing Then
                    Return ""
                Else
                    Select Case TeachingContract_ContractSigningFrequency
                        Case "F"
                            Return "FTEChange"
                        Case "T"
                            Return "Termly"
                        Case "Y"
                            Return "Yearly"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property TeachingContract_ContractSigningFrequency_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(TeachingContract_ContractSigningFrequency), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("ContractSigningFrequency", "Contract Signing Frequency")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property TeachingContract_ContractSigningFrequency_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeachingContract_ContractSigningFrequency))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            If Me.TeachingContract_ContractSigningFrequency = Nothing Then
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

    ''' <summary>
    ''' Per-option visibility for the "F" code; like the ContractBasis options it ignores ViewMode.
    ''' </summary>
    ReadOnly Property TeachingContract_ContractSigningFrequency_FTEChange_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractSigningFrequency_FTEChange")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property TeachingContract_ContractSigningFrequency_Termly_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractSigningFrequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property TeachingContract_ContractSigningFrequency_Yearly_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_ContractSigningFrequency_Yearly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' File name of the contract document from the linked row; the MaxLength on the attribute is
    ''' 200 characters.
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractDocumentName", MaxLength:=200)>
    ReadOnly Property TeachingContract_ContractDocumentName() As String
        Get
            If IsDesignMode Then
                Return "(ContractDocumentName Value)"
            Else
                Return TeachingContract_TeachingContractLK?.ContractDocumentName
            End If
        End Get
    End Property

    ReadOnly Property TeachingContract_ContractDocumentName_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(TeachingContract_ContractDocumentName), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("ContractDocumentName", "Contract Document Name")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property TeachingContract_ContractDocumentName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeachingContract_ContractDocumentName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            ' An empty or Nothing name hides the field on a new record, because
                            ' String = Nothing is True for both.
                            If Me.TeachingContract_ContractDocumentName = Nothing Then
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

    ''' <summary>
    ''' Media type string of the contract document, using the same empty-hides-on-new rule as
    ''' ContractDocumentName.
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractDocumentMediaType", MaxLength:=255)>
    ReadOnly Property TeachingContract_ContractDocumentMediaType() As String
        Get
            If IsDesignMode Then
                Return "(ContractDocumentMediaType Value)"
            Else
                Return TeachingContract_TeachingContractLK?.ContractDocumentMediaType
            End If
        End Get
    End Property

    ReadOnly Property TeachingContract_ContractDocumentMediaType_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(TeachingContract_ContractDocumentMediaType), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("ContractDocumentMediaType", "Contract Document Media Type")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property TeachingContract_ContractDocumentMediaType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeachingContract_ContractDocumentMediaType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            If Me.TeachingContract_ContractDocumentMediaType = Nothing Then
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

    ''' <summary>
    ''' Nullable upload date of the contract document; it is formatted only when it has a value.
    ''' </summary>
    <VSEditor("tblTeachingContract", "ContractDocumentUploaded")>
    ReadOnly Property TeachingContract_ContractDocumentUploaded() As Nullable(Of DateTime)
        Get
            If IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return TeachingContract_TeachingContractLK?.ContractDocumentUploaded
            End If
        End Get
    End Property

    ReadOnly Property TeachingContract_ContractDocumentUploaded_Formatted() As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue(NameOf(TeachingContract_ContractDocumentUploaded), tmp) = False Then
                ' The HasValue guard returns "" for a document that has no upload date.
                If TeachingContract_ContractDocumentUploaded.HasValue Then tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeachingContract_ContractDocumentUploaded)
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property TeachingContract_ContractDocumentUploaded_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc(NameOf(TeachingContract_ContractDocumentUploaded), tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("ContractDocumentUploaded", "Contract Document Uploaded")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property TeachingContract_ContractDocumentUploaded_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeachingContract_ContractDocumentUploaded))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            If Me.TeachingContract_ContractDocumentUploaded Is Nothing Then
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

    ''' <summary>
    ''' Uses the literal user-label key "TeachingContract_Archive" but the shared "Archive" language
    ''' key, so its default text matches AcademicYear_Archive_Label.
    ''' </summary>
    ReadOnly Property TeachingContract_Archive_Label() As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("TeachingContract_Archive", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return tmp
        End Get
    End Property

    ReadOnly Property TeachingContract_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeachingContract_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "Properties"

    ''' <summary>
    ''' Computed, not stored: the sum of the two hour columns, for example ContactHours 20 plus
    ''' OtherDirectedHours 5 gives 25. It has no setter, and PropertyModified raises its change
    ''' notification when either input changes.
    ''' </summary>
    ReadOnly Property DirectedHours() As Integer
        Get
            Return ContactHours + OtherDirectedHours
        End Get
    End Property

    ''' <summary>
    ''' Unlike the column tooltips and labels, these two read only XperiosLanguage, so
    ''' UserDefinedToolTip and UserGetLabelDsc cannot override them.
    ''' </summary>
    ReadOnly Property DirectedHours_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(DirectedHours) & "_ToolTip", "Directed Hours")
        End Get
    End Property

    ReadOnly Property DirectedHours_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(DirectedHours), "Directed Hours")
        End Get
    End Property

    ''' <summary>
    ''' Groups of weeks shown for this year; each DisplaySet sums its included weeks, and Refresh
    ''' totals across this list.
    ''' </summary>
    Private m_DisplaySets As List(Of DisplaySet)
    Property DisplaySets As List(Of DisplaySet)
        Get
            Return m_DisplaySets
        End Get
        Set(value As List(Of DisplaySet))
            ' Change notification is raised only when ChangePropertyValue reports that the list
            ' reference changed.
            If ChangePropertyValue(m_DisplaySets, value, "") Then RaisePropertyChanged(NameOf(DisplaySets))
        End Set
    End Property

#End Region

#Region "User Code"

    ''' <summary>
    ''' Overrides visibility for two names only. For ProgrammedHours and UnprogrammedHours the
    ''' parent contract's ContractBasis decides: 1 gives Show and any other value gives Hide. Every
    ''' other name goes to the base implementation.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "ProgrammedHours", "UnprogrammedHours"
                ' Requires ParentViewModel to be a TeachingContractViewModel: CType throws
                ' InvalidCastException for another type, and a Nothing parent makes the
                ' ContractBasis access throw.
                If CType(ParentViewModel, TeachingContractViewModel).ContractBasis = 1 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case Else
                ' Returning the base result keeps the base class's default handling for every
                ' property name not listed above.
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select
    End Function

    ''' <summary>
    ''' Runs after every column setter. The base implementation is called first with the same
    ''' arguments so its handling of the old value happens before the extra notification here.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        MyBase.PropertyModified(Of P)(PropertyName, OldValue, SetModified)

        Select Case PropertyName
            Case "ContactHours", "OtherDirectedHours"
                ' DirectedHours has no setter of its own, so this is the only place its change
                ' notification is raised when one of its two inputs changes.
                RaisePropertyChanged("DirectedHours")
        End Select
    End Sub

#End Region

#Region "Complex ViewModel"

    ''' <summary>
    ''' One row of week flags, such as one group of weeks in the year. It holds DisplayWeek items
    ''' and a back reference to the owning TeachingContractYearViewModel, into which Refresh writes
    ''' the contracted-week total.
    ''' </summary>
    Class DisplaySet
        Inherits BaseViewModel

        ''' <summary>
        ''' Back reference used by Refresh to reach the owner's DisplaySets and ContractedWeeks; it
        ''' must be set before Refresh runs.
        ''' </summary>
        Property TeachingContractYearViewModel As TeachingContractYearViewModel

        Property Title As String

        Property AcademicYearTerm As Guid?

        Property Weeks As List(Of DisplayWeek)

        ''' <summary>
        ''' Number of week columns in this set. It requires Weeks to be non-Nothing, otherwise Count
        ''' throws.
        ''' </summary>
        ReadOnly Property MaxColumns As Integer
            Get
                Return Weeks.Count
            End Get
        End Property

        ''' <summary>
        ''' Counts the weeks whose Included flag is True, re-reading the owner's WorkingWeeks mask
        ''' each time. For example, three weeks whose bits are 1, 0 and 1 give 2.
        ''' </summary>
        ReadOnly Property TotalWeeks As Integer
            Get
                Return Weeks.Where(Function(w As DisplayWeek) w.Included).Count
            End Get
        End Property

        ''' <summary>
        ''' Called after a week flag changes: announces the new TotalWeeks for this set, then
        ''' recomputes the owner's ContractedWeeks from every set.
        ''' </summary>
        Public Sub Refresh()

            RaisePropertyChanged("TotalWeeks")
            ' Sums TotalWeeks over all display sets, so sets of 12 and 14 included weeks give
            ' ContractedWeeks 26. When DisplaySets is Nothing, ?. yields Nothing, which becomes 0
            ' on assignment. The assignment goes through the ContractedWeeks setter and marks the
            ' record modified.
            Me.TeachingContractYearViewModel.ContractedWeeks = Me.TeachingContractYearViewModel.DisplaySets?.Sum(Function(w) w.TotalWeeks)

        End Sub
    End Class

    ''' <summary>
    ''' One week cell of a DisplaySet. It stores no flag of its own; Included is read from and
    ''' written to one bit of the owner's WorkingWeeks mask.
    ''' </summary>
    Class DisplayWeek
        Inherits BaseViewModel

        Property DisplaySet As DisplaySet

        Property TeachingContractYearViewModel As TeachingContractYearViewModel

        ''' <summary>
        ''' One-based week number: week n uses bit n-1 of WorkingWeeks, so week 1 is the lowest bit.
        ''' A Long mask gives 64 bits.
        ''' </summary>
        Property WeekNo As Byte

        Property ToolTip As String

        ''' <summary>
        ''' Included reflects bit WeekNo-1 of WorkingWeeks; setting it sets or clears that bit
        ''' through the WorkingWeeks setter and then refreshes the owning set.
        ''' </summary>
        Property Included As Boolean
            Get
                ' Shifts the mask right by WeekNo-1 and keeps the lowest bit; the non-zero result
                ' converts to True. With WorkingWeeks 5 (binary 101), week 1 and week 3 read True
                ' and week 2 reads False.
                Return ((Me.TeachingContractYearViewModel.WorkingWeeks >> (Me.WeekNo - 1)) And 1)
            End Get
            Set(value As Boolean)
                If value Then
                    ' Sets bit WeekNo-1 with Or; with WorkingWeeks 5, including week 2 ORs in 2
                    ' and gives 7. The 1L literal keeps the shift in 64-bit arithmetic, so weeks
                    ' above 32 reach the upper half of the mask.
                    Me.TeachingContractYearViewModel.WorkingWeeks = Me.TeachingContractYearViewModel.WorkingWeeks Or (1L << (Me.WeekNo - 1))
                Else
                    ' Clears bit WeekNo-1 with And Not; with WorkingWeeks 7, excluding week 1
                    ' masks out 1 and gives 6.
                    Me.TeachingContractYearViewModel.WorkingWeeks = Me.TeachingContractYearViewModel.WorkingWeeks And Not (1L << (Me.WeekNo - 1))
                End If

                ' Refresh must follow the WorkingWeeks assignment, because TotalWeeks and
                ' ContractedWeeks are recomputed from the mask and would otherwise count the old
                ' bits.
                Me.DisplaySet.Refresh()
            End Set
        End Property

    End Class

#End Region

#Region "Data"

    ''' <summary>
    ''' Fetches the record only while ItemModel is Nothing, with dependants mask 0; when a model is
    ''' already present it returns a new ServerReplyContext without calling the server.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Loads by the key currently exposed by the TeachingContractYear property, which reads
    ''' ItemModel, then defers to the ID overload with the given mask.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(TeachingContractYear, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Load sequence: store the mask, stop if UpdateRequiredAsync says no update is needed, load
    ''' lookups for a standalone item, run BeforeGetItem, fetch from the proxy, then on success
    ''' assign the model, load linked tables, run AfterGetItemAsync and clear Modified.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored before any awaits so that the hooks called later in this method can
        ' read it.
        Me.IncludeDependantsMask = IncludeDependantsMask

        If Not Await UpdateRequiredAsync() Then
            ' When no update is required a new ServerReplyContext is returned and ItemModel is
            ' left as it was.
            Return New ServerReplyContext
        End If

        ' Items in a collection read their lookups from ParentCollection, so only a standalone
        ' item loads them here.
        If ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        Dim reply As ServerModelReplyContext(Of TeachingContractYearModel) = Await New TeachingContractYearProxy(UseMaster, False).GetTeachingContractYearModelAsync(ID)

        If reply.Success Then
            ' The proxy can report success with no model. That case is turned into a failure
            ' carrying a not-found error with the requested ID, and ItemModel is left unchanged.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("TeachingContractYear with ID {0} not found", ID), "", "")
                Return reply.ToServerReplyContext
            End If

            ' The model is assigned only on a successful reply with a model; the failure path
            ' returns without replacing ItemModel.
            ItemModel = reply.Model

            ' Linked tables and the after-load hook run after ItemModel is set, because both work
            ' on the newly fetched model.
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()

            ' Modified is cleared last so that changes made while loading linked tables or in
            ' AfterGetItemAsync do not leave a freshly loaded record flagged as modified.
            Modified = False
        End If

        Return reply.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Completes immediately with a new ServerReplyContext; this class has no linked tables to
    ''' fetch.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Override of the base linked-table load; it completes immediately with a new
    ''' ServerReplyContext and fetches nothing.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Save chain: BeforeUpdateUserCodeAsync, then the proxy update of ItemModel, then
    ''' AfterUpdateUserCodeAsync. Each step runs only if the previous one succeeded, and the first
    ''' failing result is the one returned.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim result As ServerReplyContext = Await BeforeUpdateUserCodeAsync()

        If result.Success Then
            ' The whole ItemModel is sent in a single update call; the individual setters never
            ' contact the server.
            result = Await New TeachingContractYearProxy(UseMaster, False).UpdateTeachingContractYearModelAsync(ItemModel)

            If result.Success Then
                result = Await AfterUpdateUserCodeAsync()

                If result.Success Then
                    ' Modified is cleared only when all three steps succeeded, so a failed save
                    ' leaves the record flagged for a retry.
                    Modified = False
                End If
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Fetches both lookup lists once per instance, then always awaits LoadLookupsCompletedAsync
    ''' and returns True, even when the lists were already loaded or a fetch failed.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not LookupsLoaded Then
            ' The flag is set before the first await, so a second call that starts while this one
            ' is still awaiting skips the fetches instead of loading the lists twice.
            LookupsLoaded = True

            ' ConfigureAwait(False) means the code after this await need not resume on the
            ' caller's synchronization context. The empty string is passed as the lookup call's
            ' argument.
            Dim academicYearReply As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await New AcademicYearProxy(UseMaster, False).AcademicYearLookupAsync("").ConfigureAwait(False)
            Dim academicYearList As New List(Of LKAcademicYearViewModel)
            If academicYearReply.Success Then
                For Each item As LKAcademicYearModel In academicYearReply.ModelList
                    ' Each lookup model is wrapped in a new LKAcademicYearViewModel, and the
                    ' finished list is assigned once so the property setter raises a single
                    ' notification.
                    academicYearList.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = item})
                Next
                AcademicYearLK = academicYearList
            Else
                ' A failed fetch stores an empty list instead of Nothing, so
                ' AvailableAcademicYearLK falls through to FilterLookup on an empty list rather
                ' than returning Nothing.
                AcademicYearLK = New List(Of LKAcademicYearViewModel)
            End If
            ' Announced explicitly because AvailableAcademicYearLK is computed from AcademicYearLK
            ' and its setter raises only "AcademicYear".
            RaisePropertyChanged("AvailableAcademicYearLK")
            RaisePropertyChanged("AcademicYear_DisplayName")

            ' Same fetch, wrap and fallback sequence as for academic years, done after it, one
            ' request at a time.
            Dim teachingContractReply As ServerLKModelListReplyContext(Of LKTeachingContractModel) = Await New TeachingContractProxy(UseMaster, False).TeachingContractLookupAsync("").ConfigureAwait(False)
            Dim teachingContractList As New List(Of LKTeachingContractViewModel)
            If teachingContractReply.Success Then
                For Each item As LKTeachingContractModel In teachingContractReply.ModelList
                    teachingContractList.Add(New LKTeachingContractViewModel With {.LKTeachingContractModel = item})
                Next
                TeachingContractLK = teachingContractList
            Else
                ' A failed fetch stores an empty list, mirroring the academic-year branch.
                TeachingContractLK = New List(Of LKTeachingContractViewModel)
            End If
            RaisePropertyChanged("AvailableTeachingContractLK")
            RaisePropertyChanged("TeachingContract_DisplayName")
        End If

        ' Awaited even when LookupsLoaded was already True, so the completion hook runs on every
        ' call.
        Await LoadLookupsCompletedAsync()

        Return True
    End Function

#End Region
End Class
