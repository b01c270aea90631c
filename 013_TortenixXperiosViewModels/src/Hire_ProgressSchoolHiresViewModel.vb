' Wraps one Hire_ProgressSchoolHiresModel row as a bindable list item with four fields:
' AcademicYear, AcademicYearTerm, HireID and StartAcademicYear. Each field has a value property
' and matching label, visibility and tooltip properties. Reads go straight to ItemModel. Writes go
' through ChangePropertyValue, then flag the model, the owning collection and the item as
' modified, and report the old value to PropertyModified. Labels and tooltips prefer user-defined
' text and fall back to an XperiosLanguage lookup with an English default. The constructor links
' the item to its Hire_ProgressSchoolHiresViewModelCollection and, when attached, registers it in
' that collection's VmList, so the collection must exist before its items are built.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class Hire_ProgressSchoolHiresViewModel
    Inherits ListItemBaseViewModel
    ''' <summary>
    ''' Reference to the collection that contains this item
    ''' </summary>
    Public ReadOnly Property ParentCollection As Hire_ProgressSchoolHiresViewModelCollection
        Get
            ' Returns the base ParentListCollection as the typed collection; it is left unset for
            ' items built in design mode, because the constructor skips the assignment there.
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Property that points back to the model the VM is based on
    ''' </summary>
    Public Shadows Property ItemModel As Hire_ProgressSchoolHiresModel
        Get
            ' Gives a typed view of ItemModelBase; the cast yields Nothing while no model is set
            ' and throws if ItemModelBase holds a model of another type.
            Return CType(ItemModelBase, Hire_ProgressSchoolHiresModel)
        End Get
        Set(value As Hire_ProgressSchoolHiresModel)
            ItemModelBase = value
        End Set
    End Property

    'Methods
    ''' <summary>
    ''' AcademicYear - Academic Year
    ''' </summary>
    <VSEditor("tblAcademicYear", "AcademicYear")>
    Public Property AcademicYear As Guid
        Get
            ' In the designer a fixed Guid is returned without reading ItemModel at all.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' With no model the getter falls off the end, so Visual Basic returns the default
            ' value of Guid.
            If ItemModel IsNot Nothing Then Return ItemModel.AcademicYear
        End Get
        Set(value As Guid)
            ' Writes are ignored while no model is attached, so nothing is flagged as modified in
            ' that case.
            If ItemModel Is Nothing Then Exit Property
            ' The old value is captured before the change so that PropertyModified can receive it
            ' afterwards.
            Dim OriginalVal As Guid = ItemModel.AcademicYear
            ' Change notification is raised only when ChangePropertyValue reports that the value
            ' changed. For example, if the model holds G1 and G1 is assigned again, no
            ' notification is raised, but the flags and PropertyModified below still run.
            If ChangePropertyValue(ItemModel.AcademicYear, value, NameOf(AcademicYear)) Then
                RaisePropertyChanged(NameOf(AcademicYear))
            End If
            ' The following steps run whether or not the value changed, so assigning an equal
            ' value still marks the model, collection and item as modified.
            ItemModel.MarkAsModified()
            ' Only attached items push the modified flag up to the owning collection; detached
            ' items, and items built in design mode, leave the collection untouched.
            If Me.Attached Then CType(ParentListCollection, Hire_ProgressSchoolHiresViewModelCollection).Modified = True
            MyBase.Modified = True
            ' Reports the field name and its pre-change value, so the handler can compare the old
            ' value with the model's current one.
            PropertyModified(NameOf(AcademicYear), OriginalVal, True)
        End Set
    End Property
    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim tmpHint As String = ""
            ' UserGetLabelDsc fills tmpHint when it returns True; otherwise the language table is
            ' asked for key AcademicYear, with Academic Year as the default text.
            If Not UserGetLabelDsc("AcademicYear", tmpHint) Then
                tmpHint = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return tmpHint
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' Hide gives False, Show and Notspecified give True, and any other enum value falls to
            ' Case Else and gives False.
            Dim Override As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AcademicYear")
            Select Case Override
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim LocalViewMode As Boolean = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            ' In Visual Basic, string = treats Nothing as equal to "", so an empty or Nothing user
            ' tooltip both fall back to the AcademicYear_ToolTip language key.
            Dim DefTip As String = UserDefinedToolTip("AcademicYear")
            If DefTip = "" Then
                DefTip = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            End If
            Return DefTip
        End Get
    End Property

    'AcademicYearTerm
    <VSEditor("tblAcademicYearTerm", "AcademicYearTerm")>
    Public Property AcademicYearTerm As Guid
        Get
            ' Same read rules as AcademicYear: the designer value comes first, then the model,
            ' then the Guid default when no model is set.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then Return ItemModel.AcademicYearTerm
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim OriginalVal As Guid = ItemModel.AcademicYearTerm
            ' Same write sequence as AcademicYear; the notification depends on a real change, but
            ' the flags below are always set.
            If ChangePropertyValue(ItemModel.AcademicYearTerm, value, NameOf(AcademicYearTerm)) Then
                RaisePropertyChanged(NameOf(AcademicYearTerm))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then CType(ParentListCollection, Hire_ProgressSchoolHiresViewModelCollection).Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(AcademicYearTerm), OriginalVal, True)
        End Set
    End Property
    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            Dim tmpHint As String = ""
            ' The label lookup uses the field name as the language key, the same key the
            ' collection's AcademicYearTerm_ColLabel uses.
            If Not UserGetLabelDsc("AcademicYearTerm", tmpHint) Then
                tmpHint = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return tmpHint
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get
            ' The visibility mapping matches AcademicYear: only Hide and unknown values hide the
            ' field.
            Dim Override As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AcademicYearTerm")
            Select Case Override
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim LocalViewMode As Boolean = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_ToolTip As String
        Get
            ' An empty user tooltip falls back to the AcademicYearTerm_ToolTip key.
            Dim DefTip As String = UserDefinedToolTip("AcademicYearTerm")
            If DefTip = "" Then
                DefTip = XperiosLanguage.GetLanguageString("AcademicYearTerm_ToolTip", "Enter Academic Year Term")
            End If
            Return DefTip
        End Get
    End Property

    'HireID
    <VSEditor("tblHire", "HireID")>
    Public Property HireID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Without a model this returns the default Guid, as the other Guid fields do.
            If ItemModel IsNot Nothing Then Return ItemModel.HireID
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim OriginalVal As Guid = ItemModel.HireID
            ' Same write sequence as the other fields, including the modified flags set for an
            ' unchanged value.
            If ChangePropertyValue(ItemModel.HireID, value, NameOf(HireID)) Then
                RaisePropertyChanged(NameOf(HireID))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then CType(ParentListCollection, Hire_ProgressSchoolHiresViewModelCollection).Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(HireID), OriginalVal, True)
        End Set
    End Property
    Public ReadOnly Property HireID_Label As String
        Get
            Dim tmpHint As String = ""
            ' The label lookup and fallback follow the same two-step order as the other fields.
            If Not UserGetLabelDsc("HireID", tmpHint) Then
                tmpHint = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return tmpHint
        End Get
    End Property
    Public ReadOnly Property HireID_Visible As Boolean
        Get
            ' Hide and any unrecognised value return False; Show and Notspecified return True.
            Dim Override As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("HireID")
            Select Case Override
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim LocalViewMode As Boolean = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property HireID_ToolTip As String
        Get
            ' An empty user tooltip falls back to the HireID_ToolTip key.
            Dim DefTip As String = UserDefinedToolTip("HireID")
            If DefTip = "" Then
                DefTip = XperiosLanguage.GetLanguageString("HireID_ToolTip", "Enter Hire ID")
            End If
            Return DefTip
        End Get
    End Property

    'StartAcademicYear
    <VSEditor("", "StartAcademicYear")>
    Public Property StartAcademicYear As Date
        Get
            ' The designer value equals DateTime.MinValue, which is also what the getter yields
            ' when no model is set.
            If Bootstrapper.IsDesignMode Then
                Return New DateTime(1, 1, 1, 0, 0, 0)
            End If
            If ItemModel IsNot Nothing Then Return ItemModel.StartAcademicYear
        End Get
        Set(value As Date)
            If ItemModel Is Nothing Then Exit Property
            ' The original value is held as DateTime, the same type as the Date value being set.
            Dim OriginalVal As DateTime = ItemModel.StartAcademicYear
            ' Date follows the same rules: equal values raise no notification, but the flags and
            ' PropertyModified still run.
            If ChangePropertyValue(ItemModel.StartAcademicYear, value, NameOf(StartAcademicYear)) Then
                RaisePropertyChanged(NameOf(StartAcademicYear))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then CType(ParentListCollection, Hire_ProgressSchoolHiresViewModelCollection).Modified = True
            MyBase.Modified = True
            PropertyModified(NameOf(StartAcademicYear), OriginalVal, True)
        End Set
    End Property
    Public ReadOnly Property StartAcademicYear_Label As String
        Get
            Dim tmpHint As String = ""
            ' Falls back to the language key StartAcademicYear when no user label is defined.
            If Not UserGetLabelDsc("StartAcademicYear", tmpHint) Then
                tmpHint = XperiosLanguage.GetLanguageString("StartAcademicYear", "Start Academic Year")
            End If
            Return tmpHint
        End Get
    End Property
    Public ReadOnly Property StartAcademicYear_Visible As Boolean
        Get
            ' Same visibility mapping as the other fields.
            Dim Override As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("StartAcademicYear")
            Select Case Override
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim LocalViewMode As Boolean = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property StartAcademicYear_ToolTip As String
        Get
            ' An empty user tooltip falls back to the StartAcademicYear_ToolTip key.
            Dim DefTip As String = UserDefinedToolTip("StartAcademicYear")
            If DefTip = "" Then
                DefTip = XperiosLanguage.GetLanguageString("StartAcademicYear_ToolTip", "Enter Start Academic Year")
            End If
            Return DefTip
        End Get
    End Property

    ''' <summary>
    ''' Get the root view model from the parent collection
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' Items with no parent collection, such as those built in design mode, have no root
            ' view model; otherwise the collection's root is used.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' Create a new instance of the class Hire_ProgressSchoolHiresViewModel
    ''' </summary>
    Public Sub New(ParentCollection As Hire_ProgressSchoolHiresViewModelCollection, Attach As Boolean)
        ' In design mode the item is neither linked to a collection nor registered in one, but it
        ' still gets its type description and base initialisation.
        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' Attached items add themselves to the parent's VmList here; the collection's Add and
            ' LoadListAsync rely on this and do not add items themselves.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "Hire_ProgressSchoolHiress"
        ' Base initialisation runs after ItemTypeDsc and, outside design mode, after the parent
        ' link and Attached are set.
        MyBase.InitialiseViewModel()

    End Sub

End Class
