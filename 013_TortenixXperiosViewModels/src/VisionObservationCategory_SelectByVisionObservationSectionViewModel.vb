' Wraps one VisionObservationCategory_SelectByVisionObservationSectionModel row as a list item for
' the UI. Each data column gets a value property and _Label, _Visible and _ToolTip companions. In
' design mode the getters return fixed samples. Otherwise they read ItemModel, and they return the
' type's default when no model is set. Setters write through ChangePropertyValue, then flag the
' model, the item and, when attached, the owning collection as modified, and pass the old value to
' PropertyModified. The constructor links the item to its collection first, and the parent
' accessors reach other view models only through that collection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class VisionObservationCategory_SelectByVisionObservationSectionViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Typed view of ParentListCollection. The constructor assigns it only outside design mode, so
    ''' design-time instances read Nothing here.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As VisionObservationCategory_SelectByVisionObservationSectionViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Backing model for every wrapped property below. Assigning a different model switches all
    ''' their getters and setters to that row at once.
    ''' </summary>
    Public Property ItemModel() As VisionObservationCategory_SelectByVisionObservationSectionModel
        Get
            Return ItemModelBase
        End Get
        Set(ByVal value As VisionObservationCategory_SelectByVisionObservationSectionModel)
            ItemModelBase = value
        End Set
    End Property


    <VSEditor("tblVisionObservationCategory", "Archive")>
    Public Property Archive() As Boolean
        Get
            ' Design mode returns a fixed sample without touching ItemModel, so a designer can
            ' render the item with no data loaded. The other value properties follow the same
            ' pattern.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.Archive
            End If
            ' Return Nothing converts to False for a Boolean, so a missing model reads the same as
            ' an unarchived row.
            Return Nothing
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                ' Captured before the write so that PropertyModified receives the value the row
                ' held before this assignment.
                Dim Original As Boolean = ItemModel.Archive
                ' PropertyChanged is raised only when ChangePropertyValue reports a change.
                ' MarkAsModified, the Modified flags and PropertyModified below run even when the
                ' same value is assigned again.
                If ChangePropertyValue(ItemModel.Archive, value, "Archive") Then RaisePropertyChanged("Archive")
                ItemModel.MarkAsModified()
                ' Detached items leave the collection's flag alone. Neither Attached nor
                ' ParentListCollection is assigned in design mode, so this guard also keeps the
                ' call away from an unset collection.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Archive", Original, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            Dim StrTemp As String = ""
            ' A user-defined label takes precedence when UserGetLabelDsc returns True, and StrTemp
            ' is returned as that text. Otherwise XperiosLanguage is asked with the property name
            ' as key and a spaced English form as the default text.
            If UserGetLabelDsc("Archive", StrTemp) Then
                Return StrTemp
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility decides first: Hide gives False, Show gives True, and
            ' UseCodeConditions goes on to ViewMode. Any other result falls through to the final
            ' False. Archive has no ViewMode rules, so UseCodeConditions always shows it.
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodeConditions
                    'Add some specific criteria for this property
                    Select Case ViewMode
                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property Archive_ToolTip() As String
        Get
            Dim tempStr As String = UserDefinedToolTip("Archive")
            ' In VB a Nothing string also equals "", so both an empty and a missing user tooltip
            ' fall back to the generated "Enter Archive" text.
            If tempStr = "" Then
                tempStr = "Enter Archive"
            End If
            Return tempStr
        End Get
    End Property

    <VSEditor("tblVisionObservationCategory", "CategoryExplanation", MaxLength:=4000)>
    Public Property CategoryExplanation() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CategoryExplanation Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.CategoryExplanation
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored, so this setter can never reset the text to Nothing. An empty
            ' string is still stored and counts as a change.
            If value Is Nothing Then
                Exit Property
            End If
            If ItemModel IsNot Nothing Then
                Dim Original As String = ItemModel.CategoryExplanation
                ' Same write path as Archive: old value captured, change notified only when
                ' ChangePropertyValue reports one, then the model, collection and item are
                ' flagged.
                If ChangePropertyValue(ItemModel.CategoryExplanation, value, "CategoryExplanation") Then RaisePropertyChanged("CategoryExplanation")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("CategoryExplanation", Original, True)
            Else
                Exit Property
            End If
        End Set
    End Property

    Public ReadOnly Property CategoryExplanation_Label() As String
        Get
            Dim StrTemp As String = ""
            If UserGetLabelDsc("CategoryExplanation", StrTemp) Then
                Return StrTemp
            Else
                Return XperiosLanguage.GetLanguageString("CategoryExplanation", "Category Explanation")
            End If
        End Get
    End Property

    Public ReadOnly Property CategoryExplanation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CategoryExplanation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodeConditions
                    'Add some specific criteria for this property
                    Select Case ViewMode
                        ' In Create mode an empty explanation hides the field. For example, with
                        ' no ItemModel the getter returns Nothing, which VB compares equal to "",
                        ' so the field is hidden. In every other ViewMode the field is shown.
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            If CategoryExplanation = "" Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property CategoryExplanation_ToolTip() As String
        Get
            Dim tempStr As String = UserDefinedToolTip("CategoryExplanation")
            If tempStr = "" Then
                tempStr = "Enter CategoryExplanation"
            End If
            Return tempStr
        End Get
    End Property

    <VSEditor("tblVisionObservationCategory", "NoOfQuestions")>
    Public Property NoOfQuestions() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.NoOfQuestions
            End If
            ' With no model this yields 0, the default Byte, which cannot be told apart from a
            ' stored zero.
            Return Nothing
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim Original As Byte = ItemModel.NoOfQuestions
                If ChangePropertyValue(ItemModel.NoOfQuestions, value, "NoOfQuestions") Then RaisePropertyChanged("NoOfQuestions")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("NoOfQuestions", Original, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NoOfQuestions_Label() As String
        Get
            Dim StrTemp As String = ""
            If UserGetLabelDsc("NoOfQuestions", StrTemp) Then
                Return StrTemp
            Else
                Return XperiosLanguage.GetLanguageString("NoOfQuestions", "No Of Questions")
            End If
        End Get
    End Property

    Public ReadOnly Property NoOfQuestions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("NoOfQuestions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodeConditions
                    'Add some specific criteria for this property
                    Select Case ViewMode
                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property NoOfQuestions_ToolTip() As String
        Get
            Dim tempStr As String = UserDefinedToolTip("NoOfQuestions")
            If tempStr = "" Then
                tempStr = "Enter NoOfQuestions"
            End If
            Return tempStr
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other editable properties here, this attribute names
    ''' tblvisionObservationCategoryResponse rather than tblVisionObservationCategory.
    ''' </summary>
    <VSEditor("tblvisionObservationCategoryResponse", "NoOfQuestionsAnswered")>
    Public Property NoOfQuestionsAnswered() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.NoOfQuestionsAnswered
            End If
            ' Returns 0 when no model is set, as NoOfQuestions does.
            Return Nothing
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim Original As Byte = ItemModel.NoOfQuestionsAnswered
                If ChangePropertyValue(ItemModel.NoOfQuestionsAnswered, value, "NoOfQuestionsAnswered") Then RaisePropertyChanged("NoOfQuestionsAnswered")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("NoOfQuestionsAnswered", Original, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NoOfQuestionsAnswered_Label() As String
        Get
            Dim StrTemp As String = ""
            If UserGetLabelDsc("NoOfQuestionsAnswered", StrTemp) Then
                Return StrTemp
            Else
                Return XperiosLanguage.GetLanguageString("NoOfQuestionsAnswered", "No Of Questions Answered")
            End If
        End Get
    End Property

    Public ReadOnly Property NoOfQuestionsAnswered_Visible() As Boolean
        Get
            ' No ViewMode rule exists here, so only an explicit Hide, or a result outside the
            ' three handled values, hides this field.
            Select Case UserCodeCheckVisibility("NoOfQuestionsAnswered")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodeConditions
                    'Add some specific criteria for this property
                    Select Case ViewMode
                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property NoOfQuestionsAnswered_ToolTip() As String
        Get
            Dim tempStr As String = UserDefinedToolTip("NoOfQuestionsAnswered")
            If tempStr = "" Then
                tempStr = "Enter NoOfQuestionsAnswered"
            End If
            Return tempStr
        End Get
    End Property

    <VSEditor("tblVisionObservationCategory", "VisionObservationCategory")>
    Public Property VisionObservationCategory() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservationCategory
            End If
            ' Nothing converts to Guid.Empty for a Guid, so a missing model reads as the empty
            ' Guid rather than failing.
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim Original As Guid = ItemModel.VisionObservationCategory
                ' Writes straight to the model's key column. No parent collection state is
                ' re-keyed here; only the Modified flags change.
                If ChangePropertyValue(ItemModel.VisionObservationCategory, value, "VisionObservationCategory") Then RaisePropertyChanged("VisionObservationCategory")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VisionObservationCategory", Original, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisionObservationCategory_Label() As String
        Get
            Dim StrTemp As String = ""
            If UserGetLabelDsc("VisionObservationCategory", StrTemp) Then
                Return StrTemp
            Else
                Return XperiosLanguage.GetLanguageString("VisionObservationCategory", "Vision Observation Category")
            End If
        End Get
    End Property

    Public ReadOnly Property VisionObservationCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodeConditions
                    'Add some specific criteria for this property
                    Select Case ViewMode
                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property VisionObservationCategory_ToolTip() As String
        Get
            Dim tempStr As String = UserDefinedToolTip("VisionObservationCategory")
            If tempStr = "" Then
                tempStr = "Enter VisionObservationCategory"
            End If
            Return tempStr
        End Get
    End Property

    <VSEditor("tblVisionObservationCategory", "VisionObservationCategoryDsc", MaxLength:=100)>
    Public Property VisionObservationCategoryDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VisionObservationCategoryDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservationCategoryDsc
            End If
            ' Unlike the value-type getters, this one returns a real Nothing reference when no
            ' model is set.
            Return Nothing
        End Get
        Set(value As String)
            ' As with CategoryExplanation, Nothing is dropped. An empty string is accepted and
            ' then hides the field in Create mode through VisionObservationCategoryDsc_Visible.
            If value Is Nothing Then
                Exit Property
            End If
            If ItemModel IsNot Nothing Then
                Dim Original As String = ItemModel.VisionObservationCategoryDsc
                If ChangePropertyValue(ItemModel.VisionObservationCategoryDsc, value, "VisionObservationCategoryDsc") Then RaisePropertyChanged("VisionObservationCategoryDsc")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VisionObservationCategoryDsc", Original, True)
            Else
                Exit Property
            End If
        End Set
    End Property

    Public ReadOnly Property VisionObservationCategoryDsc_Label() As String
        Get
            Dim StrTemp As String = ""
            If UserGetLabelDsc("VisionObservationCategoryDsc", StrTemp) Then
                Return StrTemp
            Else
                ' The default text is the same as VisionObservationCategory_Label's, so the two
                ' labels differ only when a user label or the language lookup sets them apart.
                Return XperiosLanguage.GetLanguageString("VisionObservationCategoryDsc", "Vision Observation Category")
            End If
        End Get
    End Property

    Public ReadOnly Property VisionObservationCategoryDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodeConditions
                    'Add some specific criteria for this property
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create
                            ' Create mode hides an empty description, mirroring
                            ' CategoryExplanation_Visible. A missing model also counts as empty
                            ' here.
                            If VisionObservationCategoryDsc = "" Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property VisionObservationCategoryDsc_ToolTip() As String
        Get
            Dim tempStr As String = UserDefinedToolTip("VisionObservationCategoryDsc")
            If tempStr = "" Then
                tempStr = "Enter VisionObservationCategoryDsc"
            End If
            Return tempStr
        End Get
    End Property

    <VSEditor("tblVisionObservationCategory", "VisionObservationCategoryNo")>
    Public Property VisionObservationCategoryNo() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservationCategoryNo
            End If
            ' Falls back to 0 when no model is set.
            Return Nothing
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim Original As Byte = ItemModel.VisionObservationCategoryNo
                If ChangePropertyValue(ItemModel.VisionObservationCategoryNo, value, "VisionObservationCategoryNo") Then RaisePropertyChanged("VisionObservationCategoryNo")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VisionObservationCategoryNo", Original, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisionObservationCategoryNo_Label() As String
        Get
            Dim StrTemp As String = ""
            If UserGetLabelDsc("VisionObservationCategoryNo", StrTemp) Then
                Return StrTemp
            Else
                Return XperiosLanguage.GetLanguageString("VisionObservationCategoryNo", "Vision Observation Category No")
            End If
        End Get
    End Property

    Public ReadOnly Property VisionObservationCategoryNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategoryNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodeConditions
                    'Add some specific criteria for this property
                    Select Case ViewMode
                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property VisionObservationCategoryNo_ToolTip() As String
        Get
            Dim tempStr As String = UserDefinedToolTip("VisionObservationCategoryNo")
            If tempStr = "" Then
                tempStr = "Enter VisionObservationCategoryNo"
            End If
            Return tempStr
        End Get
    End Property

    <VSEditor("tblVisionObservationCategory", "VisionObservationSection")>
    Public Property VisionObservationSection() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.VisionObservationSection
            End If
            ' Falls back to Guid.Empty when no model is set.
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim Original As Guid = ItemModel.VisionObservationSection
                If ChangePropertyValue(ItemModel.VisionObservationSection, value, "VisionObservationSection") Then RaisePropertyChanged("VisionObservationSection")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("VisionObservationSection", Original, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisionObservationSection_Label() As String
        Get
            Dim StrTemp As String = ""
            If UserGetLabelDsc("VisionObservationSection", StrTemp) Then
                Return StrTemp
            Else
                Return XperiosLanguage.GetLanguageString("VisionObservationSection", "Vision Observation Section")
            End If
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_Visible() As Boolean
        Get
            ' Same visibility order as the other fields, with no ViewMode rules under
            ' UseCodeConditions.
            Select Case UserCodeCheckVisibility("VisionObservationSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.UseCodeConditions
                    'Add some specific criteria for this property
                    Select Case ViewMode
                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_ToolTip() As String
        Get
            Dim tempStr As String = UserDefinedToolTip("VisionObservationSection")
            If tempStr = "" Then
                ' A Nothing result from UserDefinedToolTip also takes this branch, because VB
                ' treats it as equal to "".
                tempStr = "Enter VisionObservationSection"
            End If
            Return tempStr
        End Get
    End Property

    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            ' A Nothing collection, as on design-time instances, yields Nothing instead of failing
            ' on the member access.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            ' Passes through the collection's own parent, so the item has no direct link to the
            ' updateable view model.
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            ' Same guard as ParentUpdateableViewModel, for the container parent.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property


    ''' <summary>
    ''' The parameter ParentCollection hides the property of the same name, so the property is
    ''' reached through Me.ParentCollection.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As VisionObservationCategory_SelectByVisionObservationSectionViewModelCollection, ByVal Attach As Boolean)

        MyBase.New()

        If Not Bootstrapper.IsDesignMode Then
            ' Must run before the VmList line, because Me.ParentCollection reads
            ' ParentListCollection.
            ParentListCollection = ParentCollection
            Attached = Attach

            ' When Attach is True the item joins the collection's VmList here; a detached item is
            ' built but not listed.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' Set whatever the mode, before InitialiseViewModel and DefineMenuToolBar run in that
        ' order.
        ItemTypeDsc = "VisionObservationCategory_SelectByVisionObservationSections"

        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Each read builds a fresh instance with a new collection and attaches it. The constructor
    ''' skips the collection and Attach when Bootstrapper.IsDesignMode is True.
    ''' </summary>
    Public Shared ReadOnly Property VisionObservationCategory_SelectByVisionObservationSectionViewModel_DesignMode As VisionObservationCategory_SelectByVisionObservationSectionViewModel
        Get
            Dim NewViewModel As VisionObservationCategory_SelectByVisionObservationSectionViewModel = New VisionObservationCategory_SelectByVisionObservationSectionViewModel(New VisionObservationCategory_SelectByVisionObservationSectionViewModelCollection(), True)
            Dim dto As VisionObservationCategory_SelectByVisionObservationSectionModel = New VisionObservationCategory_SelectByVisionObservationSectionModel
            ' Assigned directly to ItemModelBase, so ItemModel returns this newly constructed
            ' model, and the property getters still return their design-mode samples while
            ' IsDesignMode is True.
            NewViewModel.ItemModelBase = dto

            Return NewViewModel
        End Get
    End Property


End Class
