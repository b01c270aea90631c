' Wraps one server-returned row model as an editable list item holding four text fields and a
' Guid, all read from and written to ItemModel. Each field setter writes through to the model,
' raises a change notification when the value really changed, and then flags the model, this item
' and, when attached, the parent collection as modified while recording the former value. Each
' field also has label, visibility and tooltip companions that ask the user-level overrides first
' and fall back to a default. In design mode the getters return placeholder values instead of
' reading the model. Items are normally built by the collection, whose constructor call attaches
' them to its list.
Option Explicit On
Option Infer Off

Imports System.Drawing
Imports System.Linq.Expressions
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class TuitionApplicant_SelectUnconnectedPupilsByTeacherViewModel
    Inherits ListItemBaseViewModel


#Region "Parent Code"
    ''' <summary>
    ''' Typed view of the base ParentListCollection; the constructor assigns it only outside design
    ''' mode, so design-time instances must not rely on it.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As TuitionApplicant_SelectUnconnectedPupilsByTeacherViewModelCollection
        Get
            ParentCollection = MyBase.ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view of ItemModelBase; every field property reads and writes through it, and all
    ''' setters do nothing while it is Nothing.
    ''' </summary>
    Public Shadows Property ItemModel() As TuitionApplicant_SelectUnconnectedPupilsByTeacherModel
        Get
            ItemModel = MyBase.ItemModelBase
        End Get
        Set(ByVal value As TuitionApplicant_SelectUnconnectedPupilsByTeacherModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

#End Region

#Region "Properties"

#Region "PupilFirstName"
    <VSEditor("tblTuitionApplicant", "PupilFirstName", MaxLength:=30)>
    Public Overloads Property PupilFirstName As String
        Get
            ' Design mode returns a placeholder so the designer shows text without any model
            ' loaded.
            If Bootstrapper.IsDesignMode Then
                PupilFirstName = "(PupilFirstName Value)"
            Else
                ' With no model the getter leaves its result at Nothing.
                If ItemModel IsNot Nothing Then
                    PupilFirstName = ItemModel.PupilFirstName
                End If
            End If
        End Get
        Set(ByVal value As String)

            ' A Nothing assignment is ignored entirely: the model keeps its value and no modified
            ' flags are set, so clearing the field needs "" instead.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then

                    ' Captured before ChangePropertyValue updates the model, so PropertyModified
                    ' receives the old value rather than the new one.
                    Dim FormerValue As String
                    FormerValue = ItemModel.PupilFirstName
                    ' Only the notification depends on a real change; the modified marking below
                    ' runs regardless, so assigning the same value still flags the model, item and
                    ' collection as modified.
                    If ChangePropertyValue(ItemModel.PupilFirstName, value, "PupilFirstName") Then
                        RaisePropertyChanged("PupilFirstName")
                    End If
                    ItemModel.MarkAsModified()

                    ' A detached item never touches ParentCollection, so it can be edited without
                    ' marking any list as changed.
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)("PupilFirstName", FormerValue, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user-defined label wins; otherwise the language lookup is used with "Pupil First Name" as
    ''' its fallback text.
    ''' </summary>
    Public ReadOnly Property PupilFirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilFirstName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return LabelDsc
        End Get
    End Property


    ''' <summary>
    ''' Explicit No or Yes overrides win. Default shows the field except in Search mode with an
    ''' empty value: Search mode with "" gives False, Search mode with "Ann" gives True, any other
    ''' mode gives True. A missing model yields Nothing, which compares equal to "", so it is hidden
    ''' in Search mode too. Unrecognised results hide it.
    ''' </summary>
    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    PupilFirstName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    PupilFirstName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If PupilFirstName = "" Then
                            PupilFirstName_Visible = False
                        Else
                            PupilFirstName_Visible = True
                        End If
                    Else
                        PupilFirstName_Visible = True
                    End If
                Case Else
                    PupilFirstName_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            ' An empty user tooltip falls back to the fixed "Enter PupilFirstName" text.
            Dim ToolTipDSC As String = UserDefinedToolTip("PupilFirstName")
            If ToolTipDSC = "" Then ToolTipDSC = "Enter PupilFirstName"

            Return ToolTipDSC
        End Get
    End Property

#End Region

#Region "PupilLastName"
    ''' <summary>
    ''' Same write-through and modified-flag pattern as PupilFirstName, with the same 30-character
    ''' limit on the editor attribute.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilLastName", MaxLength:=30)>
    Public Overloads Property PupilLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                PupilLastName = "(PupilLastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    PupilLastName = ItemModel.PupilLastName
                End If
            End If
        End Get
        Set(ByVal value As String)

            ' As with PupilFirstName, Nothing is ignored and leaves every modified flag untouched.
            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then

                    Dim FormerValue As String
                    FormerValue = ItemModel.PupilLastName
                    If ChangePropertyValue(ItemModel.PupilLastName, value, "PupilLastName") Then
                        RaisePropertyChanged("PupilLastName")
                    End If
                    ItemModel.MarkAsModified()

                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)("PupilLastName", FormerValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilLastName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If
            Return LabelDsc
        End Get
    End Property


    ''' <summary>
    ''' Same rules as PupilFirstName_Visible: hidden only when overridden to No, or in Search mode
    ''' with an empty last name.
    ''' </summary>
    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    PupilLastName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    PupilLastName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If PupilLastName = "" Then
                            PupilLastName_Visible = False
                        Else
                            PupilLastName_Visible = True
                        End If
                    Else
                        PupilLastName_Visible = True
                    End If
                Case Else
                    PupilLastName_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            Dim ToolTipDSC As String = UserDefinedToolTip("PupilLastName")
            If ToolTipDSC = "" Then ToolTipDSC = "Enter PupilLastName"

            Return ToolTipDSC
        End Get
    End Property

#End Region

#Region "PupilSchoolClass"
    ''' <summary>
    ''' Same pattern again, with a 20-character limit on the editor attribute.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolClass", MaxLength:=20)>
    Public Overloads Property PupilSchoolClass As String
        Get
            If Bootstrapper.IsDesignMode Then
                PupilSchoolClass = "(PupilSchoolClass Value)"
            Else
                If ItemModel IsNot Nothing Then
                    PupilSchoolClass = ItemModel.PupilSchoolClass
                End If
            End If
        End Get
        Set(ByVal value As String)

            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then

                    Dim FormerValue As String
                    FormerValue = ItemModel.PupilSchoolClass
                    ' Assigning an unchanged class raises no notification but still marks
                    ' everything modified below.
                    If ChangePropertyValue(ItemModel.PupilSchoolClass, value, "PupilSchoolClass") Then
                        RaisePropertyChanged("PupilSchoolClass")
                    End If
                    ItemModel.MarkAsModified()

                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)("PupilSchoolClass", FormerValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilSchoolClass_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilSchoolClass", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilSchoolClass", "Pupil School Class")
            End If
            Return LabelDsc
        End Get
    End Property


    ''' <summary>
    ''' Same rules as the other text fields, keyed on the school class value being empty in Search
    ''' mode.
    ''' </summary>
    Public ReadOnly Property PupilSchoolClass_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilSchoolClass")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    PupilSchoolClass_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    PupilSchoolClass_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If PupilSchoolClass = "" Then
                            PupilSchoolClass_Visible = False
                        Else
                            PupilSchoolClass_Visible = True
                        End If
                    Else
                        PupilSchoolClass_Visible = True
                    End If
                Case Else
                    PupilSchoolClass_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilSchoolClass_ToolTip As String
        Get
            Dim ToolTipDSC As String = UserDefinedToolTip("PupilSchoolClass")
            If ToolTipDSC = "" Then ToolTipDSC = "Enter PupilSchoolClass"

            Return ToolTipDSC
        End Get
    End Property

#End Region

#Region "PupilSchoolYear"
    ''' <summary>
    ''' Same pattern, with a 10-character limit on the editor attribute.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilSchoolYear", MaxLength:=10)>
    Public Overloads Property PupilSchoolYear As String
        Get
            If Bootstrapper.IsDesignMode Then
                PupilSchoolYear = "(PupilSchoolYear Value)"
            Else
                If ItemModel IsNot Nothing Then
                    PupilSchoolYear = ItemModel.PupilSchoolYear
                End If
            End If
        End Get
        Set(ByVal value As String)

            If Value IsNot Nothing Then
                If ItemModel IsNot Nothing Then

                    Dim FormerValue As String
                    FormerValue = ItemModel.PupilSchoolYear
                    If ChangePropertyValue(ItemModel.PupilSchoolYear, value, "PupilSchoolYear") Then
                        RaisePropertyChanged("PupilSchoolYear")
                    End If
                    ItemModel.MarkAsModified()

                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified(Of String)("PupilSchoolYear", FormerValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PupilSchoolYear_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilSchoolYear", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            End If
            Return LabelDsc
        End Get
    End Property


    ''' <summary>
    ''' Hidden in Search mode only when the school year is empty; shown in all other modes unless
    ''' overridden.
    ''' </summary>
    Public ReadOnly Property PupilSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    PupilSchoolYear_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    PupilSchoolYear_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If PupilSchoolYear = "" Then
                            PupilSchoolYear_Visible = False
                        Else
                            PupilSchoolYear_Visible = True
                        End If
                    Else
                        PupilSchoolYear_Visible = True
                    End If
                Case Else
                    PupilSchoolYear_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilSchoolYear_ToolTip As String
        Get
            Dim ToolTipDSC As String = UserDefinedToolTip("PupilSchoolYear")
            If ToolTipDSC = "" Then ToolTipDSC = "Enter PupilSchoolYear"

            Return ToolTipDSC
        End Get
    End Property

#End Region

#Region "TuitionApplicant"
    ''' <summary>
    ''' Guid field: as a value type it cannot be Nothing, so the setter has no null guard and only
    ''' checks for a model.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
    Public Overloads Property TuitionApplicant As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Parses to Guid.Empty, the design-time placeholder.
                TuitionApplicant = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Without a model the getter returns Guid.Empty, the Guid default.
                If ItemModel IsNot Nothing Then
                    TuitionApplicant = ItemModel.TuitionApplicant
                End If
            End If
        End Get
        Set(ByVal value As Guid)


            ' Any assignment while a model exists, Guid.Empty included, marks the model, item and
            ' attached collection modified.
            If ItemModel IsNot Nothing Then

                Dim FormerValue As Guid
                FormerValue = ItemModel.TuitionApplicant
                If ChangePropertyValue(ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
                    RaisePropertyChanged("TuitionApplicant")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("TuitionApplicant", FormerValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TuitionApplicant_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("TuitionApplicant", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return LabelDsc
        End Get
    End Property


    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    TuitionApplicant_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    TuitionApplicant_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' The only branch is Case Else, so under Default the field is visible in every
                    ' view mode, with no Search-mode emptiness check as the text fields have.
                    Select Case ViewMode
                        Case Else
                            TuitionApplicant_Visible = True
                    End Select
                Case Else
                    TuitionApplicant_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
            Dim ToolTipDSC As String = UserDefinedToolTip("TuitionApplicant")
            If ToolTipDSC = "" Then ToolTipDSC = "Enter TuitionApplicant"

            Return ToolTipDSC
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Forwarded from the parent collection; Nothing when the item has no collection, which is how
    ''' design-time items are left.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                ParentUpdateableViewModel = Nothing
            Else
                ParentUpdateableViewModel = ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Forwarded the same way; Nothing without a parent collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                ParentContainerViewModel = Nothing
            Else
                ParentContainerViewModel = ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Design mode skips the parent link and the attach. Otherwise Attach True appends this item to
    ''' the collection's VmList right away, so callers must not add it a second time.
    ''' </summary>
    Public Sub New(ParentCollection As TuitionApplicant_SelectUnconnectedPupilsByTeacherViewModelCollection, Attach As Boolean)

        If Not Bootstrapper.IsDesignMode Then
            MyBase.ParentListCollection = ParentCollection

            Attached = Attach

            If Attach Then
                ' Added before any ItemModel is set, since the collection assigns the model
                ' afterwards through an object initializer; the list briefly holds an item without
                ' a model.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar run, so both can
        ' read it.
        ItemTypeDsc = "TuitionApplicant_SelectUnconnectedPupilsByTeachers"

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#Region "Enums"


#End Region

#Region "Action Methods"


#End Region

#Region "Design Dataloading"
    ''' <summary>
    ''' The constructor runs in design mode here, so the new collection stays empty despite Attach
    ''' True; the blank model is set through ItemModelBase directly.
    ''' </summary>
    Public Shared ReadOnly Property TuitionApplicant_SelectUnconnectedPupilsByTeacherViewModel_DesignMode() As TuitionApplicant_SelectUnconnectedPupilsByTeacherViewModel
        Get
            Dim ViewModel As New TuitionApplicant_SelectUnconnectedPupilsByTeacherViewModel(New TuitionApplicant_SelectUnconnectedPupilsByTeacherViewModelCollection, True)
            Dim ItemModel As New TuitionApplicant_SelectUnconnectedPupilsByTeacherModel

            ViewModel.ItemModelBase = ItemModel
            Return ViewModel
        End Get
    End Property

#End Region


End Class
