' Wraps one row of the report-technique-by-venue results as a bindable list item whose four data
' properties read from and write through the typed ItemModel. Each setter follows the same steps:
' it stores the value, raises a change notice if the value changed, and marks the model, the item
' and (when attached) the parent collection as modified. It then reports the prior value to the
' base class. Each data property has Label, Visible and ToolTip companions that check user
' overrides first and fall back to built-in text. The constructor wires the item to its collection
' before initialising, and design mode short-circuits the getters with placeholder values.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Imports System
Imports System.ComponentModel.DataAnnotations

Imports Tortenix.Xperios.DataProxy

Public Class ReportPupilLevel_SelectReportTechniqueInfoByVenueViewModel
    Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel


    ''' <summary>
    ''' Returns Nothing when no collection was set, as in design mode, where the constructor skips
    ''' assigning ParentListCollection.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As ReportPupilLevel_SelectReportTechniqueInfoByVenueViewModelCollection
        Get
            Return CType(MyBase.ParentListCollection, ReportPupilLevel_SelectReportTechniqueInfoByVenueViewModelCollection)
        End Get
    End Property
    ''' <summary>
    ''' Typed view over the base's ItemModelBase; if ItemModelBase holds an object of another model
    ''' type, the getter's CType throws InvalidCastException.
    ''' </summary>
    Public Property ItemModel() As Tortenix.Xperios.Models.ReportPupilLevel_SelectReportTechniqueInfoByVenueModel
        Get
            Return CType(MyBase.ItemModelBase, Tortenix.Xperios.Models.ReportPupilLevel_SelectReportTechniqueInfoByVenueModel)
        End Get
        Set(value As Tortenix.Xperios.Models.ReportPupilLevel_SelectReportTechniqueInfoByVenueModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblReportLevel", "ColourHex", MaxLength:=9)>
    Public Property ColourHex() As String
        Get
            ' In design mode a placeholder string is shown instead of touching the model, so
            ' designers render without data.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(ColourHex Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return Me.ItemModel.ColourHex
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so this setter cannot clear the field to Nothing, though
            ' an empty string is accepted.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    ' The old value is read before ChangePropertyValue runs, so PropertyModified
                    ' receives what the field held prior to the assignment.
                    Dim pCurentValue As String = ItemModel.ColourHex
                    If ChangePropertyValue(Me.ItemModel.ColourHex, value, "ColourHex") Then
                        Me.RaisePropertyChanged("ColourHex")
                    End If
                    ' These dirty flags are set even when ChangePropertyValue reports no change,
                    ' so assigning an identical value still marks the record modified.
                    Me.ItemModel.MarkAsModified()
                    ' Only attached items flag the collection, because a detached item points at
                    ' the collection without being in its VmList.
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    MyBase.PropertyModified(Of String)("ColourHex", pCurentValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ColourHex_Label As String
        Get
            Dim Result As String = ""
            ' When UserGetLabelDsc returns False, the label comes from the language lookup keyed
            ' by the property name, with the English text as the fallback argument.
            If Not UserGetLabelDsc("ColourHex", Result) Then Result = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
            Return Result

        End Get
    End Property

    Public ReadOnly Property ColourHex_Visible As Boolean
        Get

            ' Code 0 hides, 1 shows, and any unrecognised code hides. Code 2 shows the field
            ' except in the Filter view, where it is hidden while empty. For example, with code 2
            ' in Filter mode and ColourHex Nothing, VB string equality treats Nothing as "", so
            ' the result is False.
            Select Case UserCodeCheckVisibility("ColourHex")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2 'Local Code Determines, unless shown in layout it will appear invisible.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Filter Then
                        If ColourHex = "" Then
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
    Public ReadOnly Property ColourHex_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("ColourHex")
            ' Without a user-defined tooltip, a generic prompt naming the property is used.
            If result = "" Then result = "Enter ColourHex"
            Return Result
        End Get
    End Property
    <VSEditor("tblReportLevel", "LevelDsc", MaxLength:=30)>
    Public Property LevelDsc() As String
        Get
            ' Same design-mode placeholder and no-model Nothing pattern as ColourHex.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(LevelDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return Me.ItemModel.LevelDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored here as well; the flag and notify sequence matches ColourHex.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim pCurentValue As String = ItemModel.LevelDsc
                    If ChangePropertyValue(Me.ItemModel.LevelDsc, value, "LevelDsc") Then
                        Me.RaisePropertyChanged("LevelDsc")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    MyBase.PropertyModified(Of String)("LevelDsc", pCurentValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property LevelDsc_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("LevelDsc", Result) Then Result = XperiosLanguage.GetLanguageString("LevelDsc", "Level")
            Return Result

        End Get
    End Property

    Public ReadOnly Property LevelDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("LevelDsc")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2 'Local Code Determines, unless shown in layout it will appear invisible.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Filter Then
                        ' Filter-mode hiding relies on VB string equality, so both Nothing and ""
                        ' count as empty.
                        If LevelDsc = "" Then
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
    Public ReadOnly Property LevelDsc_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("LevelDsc")
            If result = "" Then result = "Enter LevelDsc"
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Guid-typed key with no MaxLength, unlike the string fields.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportPupil")>
    Public Property ReportPupil() As Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return Me.ItemModel.ReportPupil
                Else
                    ' Returning Nothing from a Guid getter yields Guid's default value rather than
                    ' a null.
                    Return Nothing
                End If
            End If

        End Get
        Set(value As Guid)
            ' No null check is needed because Guid is a value type; every assignment, including
            ' one equal to the current value, marks the record modified.
            If ItemModel IsNot Nothing Then
                Dim pCurentValue As Guid = ItemModel.ReportPupil
                If ChangePropertyValue(Me.ItemModel.ReportPupil, value, "ReportPupil") Then
                    Me.RaisePropertyChanged("ReportPupil")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Me.Modified = True
                MyBase.PropertyModified(Of Guid)("ReportPupil", pCurentValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ReportPupil_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ReportPupil", Result) Then Result = XperiosLanguage.GetLanguageString("ReportPupil", "Report Pupil")
            Return Result

        End Get
    End Property

    Public ReadOnly Property ReportPupil_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportPupil")
                Case 0
                    Return False
                Case 1
                    Return True
                ' Unlike the string fields, code 2 shows this field in every view mode, because
                ' both branches return True.
                Case 2 'Local Code Determines, unless shown in layout it will appear invisible.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Filter Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property ReportPupil_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("ReportPupil")
            If result = "" Then result = "Enter ReportPupil"
            Return Result
        End Get
    End Property
    <VSEditor("tblReportTechnique", "TechniqueDsc", MaxLength:=100)>
    Public Property TechniqueDsc() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(TechniqueDsc Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return Me.ItemModel.TechniqueDsc
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Same Nothing guard and modification sequence as the other string setters.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim pCurentValue As String = ItemModel.TechniqueDsc
                    If ChangePropertyValue(Me.ItemModel.TechniqueDsc, value, "TechniqueDsc") Then
                        Me.RaisePropertyChanged("TechniqueDsc")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Me.Modified = True
                    MyBase.PropertyModified(Of String)("TechniqueDsc", pCurentValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property TechniqueDsc_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("TechniqueDsc", Result) Then Result = XperiosLanguage.GetLanguageString("TechniqueDsc", "Technique")
            Return Result

        End Get
    End Property

    Public ReadOnly Property TechniqueDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TechniqueDsc")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2 'Local Code Determines, unless shown in layout it will appear invisible.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Filter Then
                        ' Filter-mode hiding applies when the technique text is Nothing or empty.
                        If TechniqueDsc = "" Then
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
    Public ReadOnly Property TechniqueDsc_ToolTip As String
        Get
            Dim Result As String = Me.UserDefinedToolTip("TechniqueDsc")
            If result = "" Then result = "Enter TechniqueDsc"
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Shadows hides the base member, so this delegation to the collection only applies when the
    ''' item is accessed through this class's type. With no collection it returns Nothing.
    ''' </summary>
    Shadows ReadOnly Property ParentUpdateableViewModel() As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Also shadowed; code holding a base-typed reference reaches the base version, not this
    ''' collection lookup.
    ''' </summary>
    Public Shadows ReadOnly Property ParentContainerViewModel() As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' The collection is assigned before Attached is set and before the item is added to VmList.
    ''' This ordering means ParentCollection already resolves when the list gains the item.
    ''' </summary>
    Sub New(ParentCollection As ReportPupilLevel_SelectReportTechniqueInfoByVenueViewModelCollection, Attach As Boolean)
        ' In design mode the item stays unwired, so ParentCollection is Nothing and Attached keeps
        ' its default.
        If Not Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
            MyBase.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' ItemTypeDsc, InitialiseViewModel and DefineMenuToolBar run in every mode, after any
        ' collection wiring.
        Me.ItemTypeDsc = "ReportPupilLevel_SelectReportTechniqueInfoByVenues"
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()

    End Sub
    ''' <summary>
    ''' Builds a sample item on a fresh collection with an empty model. Outside design mode, Attach
    ''' True would also add it to that collection's VmList.
    ''' </summary>
    Public Shared ReadOnly Property ReportPupilLevel_SelectReportTechniqueInfoByVenueViewModel_DesignMode() As ReportPupilLevel_SelectReportTechniqueInfoByVenueViewModel
        Get
            Dim Result As New ReportPupilLevel_SelectReportTechniqueInfoByVenueViewModel(New ReportPupilLevel_SelectReportTechniqueInfoByVenueViewModelCollection, True)
            Dim Model As New Tortenix.Xperios.Models.ReportPupilLevel_SelectReportTechniqueInfoByVenueModel
            Result.ItemModelBase = Model
            Return Result
        End Get
    End Property


End Class
