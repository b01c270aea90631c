' Wraps one category-response record, a VisionObservationCategoryResponseModel, for data binding.
' Each editable value has companion _Label, _Visible and _ToolTip properties, and read-only
' properties copy fields from the currently selected category and section-response LK items.
' Getters read the loaded ItemModel first, then fall back to the LK view model, and return fixed
' placeholders in design mode; setters write only into ItemModel and flag the item, and when
' attached its parent collection, as modified. Selection lists come from the parent collection
' when there is one, otherwise from LoadLookupsAsync. GetItemAsync fills ItemModel through
' VisionObservationCategoryResponseProxy, and SaveDataAsync writes it back, runs the user-code
' hooks around the update, then pushes the sync update or delete.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class VisionObservationCategoryResponseViewModel
            Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Returns the base ParentListCollection, which is Nothing for a standalone item;
    ''' RootViewModel, the LK list getters and GetItemAsync all branch on that.
    ''' </summary>
    Public ReadOnly Property ParentCollection As VisionObservationCategoryResponseViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property
    ''' <summary>
    ''' Typed view of ItemModelBase. While it is Nothing every value setter in this class does
    ''' nothing and the getters fall back to the LK view model; GetItemAsync assigns it.
    ''' </summary>
    Public Property ItemModel As VisionObservationCategoryResponseModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As VisionObservationCategoryResponseModel)
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The getter reads its sources in order: a design-mode sample of 1, then ItemModel, then the
    ''' LK view model's "NoOfQuestionsAnswered" value. With neither model nor LK view model, Return
    ''' Nothing in a Byte property yields 0.
    ''' </summary>
    <VSEditor("tblVisionObservationCategoryResponse", "NoOfQuestionsAnswered")>
    Public Property NoOfQuestionsAnswered As Byte
        Get
            If IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.NoOfQuestionsAnswered
            ElseIf Me.LKVisionObservationCategoryResponseViewModel IsNot Nothing Then
                Return Me.LKVisionObservationCategoryResponseViewModel.GetValue(Of Byte)("NoOfQuestionsAnswered")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Byte)

            If Me.ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue so that PropertyModified below receives the
                ' value from before the edit, e.g. 3 when the user changes 3 to 4.
                Dim originalValue As Byte = Me.ItemModel.NoOfQuestionsAnswered
                ' Change notification is raised only when ChangePropertyValue reports an actual
                ' change.
                If ChangePropertyValue(Me.ItemModel.NoOfQuestionsAnswered, value, NameOf(NoOfQuestionsAnswered)) Then
                    RaisePropertyChanged(NameOf(NoOfQuestionsAnswered))
                End If

                ' These flag steps sit outside the If, so even assigning the current value marks
                ' the model, the item and, when attached, the parent collection as modified.
                Me.ItemModel.MarkAsModified()

                ' Only an attached item pushes the modified flag up to its collection.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified(NameOf(NoOfQuestionsAnswered), originalValue)
            End If

        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc may supply an override through LabelDsc. When it returns False, the language
    ''' string keyed by the property name is used, with the English text as the default.
    ''' </summary>
    Public ReadOnly Property NoOfQuestionsAnswered_Label As String
        Get
            Dim LabelDsc = ""
            If UserGetLabelDsc(NameOf(NoOfQuestionsAnswered), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString(NameOf(NoOfQuestionsAnswered), "No Of Questions Answered")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Visibility rule shared by every _Visible property: user code's Hide or Show wins outright,
    ''' Notspecified defers to ViewMode (here the field is visible in every mode), and any other
    ''' result hides the field.
    ''' </summary>
    Public ReadOnly Property NoOfQuestionsAnswered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(NoOfQuestionsAnswered))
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
    ''' The user-defined tooltip comes first. VB compares a Nothing string as equal to "", so a
    ''' missing override also falls through to the language string keyed
    ''' "NoOfQuestionsAnswered_ToolTip".
    ''' </summary>
    Public ReadOnly Property NoOfQuestionsAnswered_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip(NameOf(NoOfQuestionsAnswered))
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString($"{NameOf(NoOfQuestionsAnswered)}_ToolTip", "Enter No Of Questions Answered")
            End If
            Return ToolTipDsc
        End Get
    End Property


 '** Foreign Keys

    <VSEditor("tblVisionObservationCategoryResponse", "VisionObservationCategory")>
    Public Property VisionObservationCategory As Guid
        Get
            ' Same source order as NoOfQuestionsAnswered. With no model and no LK view model,
            ' Return Nothing yields the default Guid.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.VisionObservationCategory
            ElseIf Me.LKVisionObservationCategoryResponseViewModel IsNot Nothing Then
                Return Me.LKVisionObservationCategoryResponseViewModel.GetValue(Of Guid)("VisionObservationCategory")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid)

            If Me.ItemModel IsNot Nothing Then
                Dim originalValue As Guid = Me.ItemModel.VisionObservationCategory
                If ChangePropertyValue(Me.ItemModel.VisionObservationCategory, value, NameOf(VisionObservationCategory)) Then
                    RaisePropertyChanged(NameOf(VisionObservationCategory))
                    ' Also notifies the selected-item property named
                    ' VisionObservationCategory_VisionObservationCategoryLK, so bindings to the
                    ' selection re-read it when the Guid changes.
                    RaisePropertyChanged(NameOf(VisionObservationCategory_VisionObservationCategoryLK))
                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(NameOf(VisionObservationCategory), originalValue)
            End If

        End Set
    End Property
    Public ReadOnly Property VisionObservationCategory_Label As String
        Get
            Dim LabelDsc = ""
            If UserGetLabelDsc(NameOf(VisionObservationCategory), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("VisionObservationCategory", "Vision Observation Category")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationCategory))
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
    Public ReadOnly Property VisionObservationCategory_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip(NameOf(VisionObservationCategory))
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString($"{NameOf(VisionObservationCategory)}_ToolTip", "Enter Vision Observation Category")
            End If
            Return ToolTipDsc
        End Get
    End Property


    ''' <summary>
    ''' This Guid is the record's own key: GetItemAsync() loads by it, and UpdateLKDataAsync sends
    ''' it with both the sync update and the sync delete.
    ''' </summary>
    <VSEditor("tblVisionObservationCategoryResponse", "VisionObservationCategoryResponse")>
    Public Property VisionObservationCategoryResponse As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.VisionObservationCategoryResponse
            ElseIf Me.LKVisionObservationCategoryResponseViewModel IsNot Nothing Then
                ' The LK view model holds this key under "ID", not under the property name that
                ' the other getters use.
                Return Me.LKVisionObservationCategoryResponseViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid)

            If Me.ItemModel IsNot Nothing Then
                Dim originalValue As Guid = Me.ItemModel.VisionObservationCategoryResponse
                If ChangePropertyValue(Me.ItemModel.VisionObservationCategoryResponse, value, NameOf(VisionObservationCategoryResponse)) Then
                    RaisePropertyChanged(NameOf(VisionObservationCategoryResponse))
                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(NameOf(VisionObservationCategoryResponse), originalValue)
            End If

        End Set
    End Property
    ''' <summary>
    ''' The language key here is the literal "VisionObservationCategoryResponse". The _Visible rule
    ''' below shows this key field in every ViewMode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property VisionObservationCategoryResponse_Label As String
        Get
            Dim LabelDsc = ""
            If UserGetLabelDsc(NameOf(VisionObservationCategoryResponse), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("VisionObservationCategoryResponse", "Vision Observation Category Response")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategoryResponse_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationCategoryResponse))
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
    Public ReadOnly Property VisionObservationCategoryResponse_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip(NameOf(VisionObservationCategoryResponse))
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString($"{NameOf(VisionObservationCategoryResponse)}_ToolTip", "Enter Vision Observation Category Response")
            End If
            Return ToolTipDsc
        End Get
    End Property


    ''' <summary>
    ''' Nullable link to a section response. Nothing means none is chosen, and that state drives
    ''' VisionObservationSectionResponse_IsChecked and the View-mode visibility below.
    ''' </summary>
    <VSEditor("tblVisionObservationCategoryResponse", "VisionObservationSectionResponse")>
    Public Property VisionObservationSectionResponse As Guid?
        Get
            If IsDesignMode Then
                ' Design mode returns a non-null Guid, so _IsChecked reads True there and the
                ' field is shown.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.VisionObservationSectionResponse IsNot Nothing Then
                    Return Me.ItemModel.VisionObservationSectionResponse
                Else
                    Return Nothing
                End If
            ElseIf Me.LKVisionObservationCategoryResponseViewModel IsNot Nothing Then
                ' Read as a nullable Guid, so the LK view model can report that no section
                ' response is linked.
                Return Me.LKVisionObservationCategoryResponseViewModel.GetValue(Of Guid?)("VisionObservationSectionResponse")
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)

            If Me.ItemModel IsNot Nothing Then
                ' The original value is nullable, so PropertyModified can report a change from or
                ' to Nothing.
                Dim originalValue As Guid? = Me.ItemModel.VisionObservationSectionResponse
                If ChangePropertyValue(Me.ItemModel.VisionObservationSectionResponse, value, NameOf(VisionObservationSectionResponse)) Then
                    RaisePropertyChanged(NameOf(VisionObservationSectionResponse))
                    ' In View mode, _Visible depends on whether this value is Nothing, so it is
                    ' refreshed together with the value.
                    RaisePropertyChanged($"{NameOf(VisionObservationSectionResponse)}_Visible")
                    RaisePropertyChanged(NameOf(VisionObservationSectionResponse_VisionObservationSectionResponseLK))
                End If

                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(NameOf(VisionObservationSectionResponse), originalValue)
            End If

        End Set
    End Property
    Public ReadOnly Property VisionObservationSectionResponse_Label As String
        Get
            Dim LabelDsc = ""
            If UserGetLabelDsc(NameOf(VisionObservationSectionResponse), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("VisionObservationSectionResponse", "Vision Observation Section Response")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view of the optional link: checked means VisionObservationSectionResponse is not
    ''' Nothing.
    ''' </summary>
    Public Property VisionObservationSectionResponse_IsChecked As Boolean
        Get

            Return Me.VisionObservationSectionResponse IsNot Nothing
        End Get
        Set(value As Boolean)
            ' Stored before any change and passed to PropertyModified as the original value of
            ' _IsChecked.
            Dim PreviousVisible As Boolean = Me.VisionObservationSectionResponse IsNot Nothing

            ' Unchecking clears the link through the VisionObservationSectionResponse setter,
            ' which does nothing when ItemModel is Nothing.
            If value = False Then
                VisionObservationSectionResponse = Nothing
            ElseIf Me.AvailableVisionObservationSectionResponseLK Is Nothing OrElse Me.AvailableVisionObservationSectionResponseLK.Count = 0 Then
                ' The message title is built from the resolved label, so an overridden label also
                ' appears in the message.
                DisplayMessage("Select " & VisionObservationSectionResponse_Label, $"No 'Vision Observation Section Responses' found. Please close this form and define at least one 'Vision Observation Section Response' in order to select this option")
            Else
                ' Otherwise checking selects the first available item, even if a link was already
                ' set. For example, with items A and B available and B linked, setting True moves
                ' the selection to A.
                Me.VisionObservationSectionResponse_VisionObservationSectionResponseLK = Me.AvailableVisionObservationSectionResponseLK(0)
                RaisePropertyChanged(NameOf(VisionObservationSectionResponse_VisionObservationSectionResponseLK))
            End If
            ' These notifications are raised on every path, so bindings re-read the state after
            ' each attempt, including a refused one.
            RaisePropertyChanged(NameOf(VisionObservationSectionResponse_IsChecked))
            RaisePropertyChanged($"{NameOf(VisionObservationSectionResponse)}_Visible")
            PropertyModified(NameOf(VisionObservationSectionResponse_IsChecked), PreviousVisible)
        End Set

    End Property
    ''' <summary>
    ''' In View mode the field is shown only when a section response is linked. In the other modes
    ''' it is shown unless user code hides it.
    ''' </summary>
    Public ReadOnly Property VisionObservationSectionResponse_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationSectionResponse))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return VisionObservationSectionResponse IsNot Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisionObservationSectionResponse_ToolTip As String
        Get
            Dim ToolTipDsc As String = UserDefinedToolTip(NameOf(VisionObservationSectionResponse))
            If ToolTipDsc = "" Then
                ToolTipDsc = XperiosLanguage.GetLanguageString($"{NameOf(VisionObservationSectionResponse)}_ToolTip", "Enter Vision Observation Section Response")
            End If
            Return ToolTipDsc
        End Get
    End Property


  '** LKViewModel Property
    Public ReadOnly Property LKVisionObservationCategoryResponseViewModel As LKVisionObservationCategoryResponseViewModel
        Get
            ' Typed view of the base LKViewModel, set by the constructor or replaced by
            ' InitLookupViewModel. The value getters use it as their second source after
            ' ItemModel.
            Return Me.LKViewModel
        End Get
    End Property


#Region "AddLK/Temp Properties"
    ''' <summary>
    ''' Delegates to the parent collection's root view model; a standalone item has none and returns
    ''' Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.RootViewModel
        End Get
    End Property
    ''' <summary>
    ''' Attach=True requires a non-null ParentCollection, because VmList is dereferenced without a
    ''' null check, while ParentViewModel tolerates Nothing through ?. . All fields are assigned
    ''' before InitialiseViewModel, so it runs with the parent, model and LK view model already in
    ''' place.
    ''' </summary>
    Public Sub New(ParentCollection As VisionObservationCategoryResponseViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel

        Me.Attached = Attach

        Me.ComplexViewModel = ComplexViewModel
        ' Attaching adds this item to the collection's VmList. A detached item is built but not
        ' listed there.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "VisionObservationCategoryResponses"

        InitialiseViewModel()

    End Sub
    ''' <summary>
    ''' Replaces LKViewModel with a new LK view model around an empty LK model, so the getters' LK
    ''' fallback has an object to read.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim VisionObservationCategoryResponseLK As New LKVisionObservationCategoryResponseViewModel
        VisionObservationCategoryResponseLK.LKVisionObservationCategoryResponseModel = New LKVisionObservationCategoryResponseModel
        Me.LKViewModel = VisionObservationCategoryResponseLK

    End Sub
#End Region

  '** Parent Properties


    Public Property VisionObservationCategoryLK As List(Of LKVisionObservationCategoryViewModel)
        Get
            ' When attached, the list comes from the parent collection, so all items in one
            ' collection share it. m_VisionObservationCategoryLK is read only for a standalone
            ' item.
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.VisionObservationCategoryLK
            End If
            Return m_VisionObservationCategoryLK
        End Get
        Set(value As List(Of LKVisionObservationCategoryViewModel))

            ' The setter writes only the private field, which the getter ignores while a parent
            ' collection exists. A change raises notification for VisionObservationCategory.
            If ChangePropertyValue(m_VisionObservationCategoryLK, value) Then
                RaisePropertyChanged(NameOf(VisionObservationCategory))
            End If

        End Set
    End Property
    ''' <summary>
    ''' Items offered for selection, in priority order. GetAvailableLK's result, copied into a new
    ''' list, comes first; otherwise the full list passed through FilterLookup; otherwise Nothing.
    ''' Callers must handle Nothing, as VisionObservationSectionResponse_IsChecked does.
    ''' </summary>
    Public ReadOnly Property AvailableVisionObservationCategoryLK As List(Of LKVisionObservationCategoryViewModel)
        Get
            Dim CastLookup = Me.GetAvailableLK(Of LKVisionObservationCategoryViewModel)()
            If CastLookup IsNot Nothing Then Return CastLookup.ToList()
            If Me.VisionObservationCategoryLK IsNot Nothing Then
                Return FilterLookup(NameOf(VisionObservationCategory), Me.VisionObservationCategoryLK)
            End If
            Return Nothing
        End Get
    End Property


    Public Property VisionObservationSectionResponseLK As List(Of LKVisionObservationSectionResponseViewModel)
        Get
            ' Same parent-first rule as VisionObservationCategoryLK, applied to section-response
            ' items.
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.VisionObservationSectionResponseLK
            End If
            Return m_VisionObservationSectionResponseLK
        End Get
        Set(value As List(Of LKVisionObservationSectionResponseViewModel))

            ' A changed list notifies VisionObservationSectionResponse so its bound selector
            ' refreshes.
            If ChangePropertyValue(m_VisionObservationSectionResponseLK, value) Then
                RaisePropertyChanged(NameOf(VisionObservationSectionResponse))
            End If

        End Set
    End Property
    ''' <summary>
    ''' Same priority order as AvailableVisionObservationCategoryLK.
    ''' VisionObservationSectionResponse_IsChecked takes index 0 of this list.
    ''' </summary>
    Public ReadOnly Property AvailableVisionObservationSectionResponseLK As List(Of LKVisionObservationSectionResponseViewModel)
        Get
            Dim CastLookup = Me.GetAvailableLK(Of LKVisionObservationSectionResponseViewModel)()
            If CastLookup IsNot Nothing Then Return CastLookup.ToList()
            If Me.VisionObservationSectionResponseLK IsNot Nothing Then
                Return FilterLookup(NameOf(VisionObservationSectionResponse), Me.VisionObservationSectionResponseLK)
            End If
            Return Nothing
        End Get
    End Property

  '** Lookup Properties

    Private m_VisionObservationCategoryLK As List(Of LKVisionObservationCategoryViewModel)


    ''' <summary>
    ''' Backing list for a standalone item, filled by LoadLookupsAsync through the
    ''' VisionObservationSectionResponseLK setter.
    ''' </summary>
    Private m_VisionObservationSectionResponseLK As List(Of LKVisionObservationSectionResponseViewModel)

    Private m_VisionObservationCategory_VisionObservationCategoryLK As LKVisionObservationCategoryViewModel

    Private m_VisionObservationSectionResponse_VisionObservationSectionResponseLK As LKVisionObservationSectionResponseViewModel


#Region "LK Properties"

    ''' <summary>
    ''' Read-only copy of the selected category item's description. The null-conditional returns
    ''' Nothing when no category item is selected, and design mode shows a placeholder.
    ''' </summary>
    <VSEditor("tblVisionObservationCategory", "VisionObservationCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property VisionObservationCategory_VisionObservationCategoryDsc As String
        Get
            If IsDesignMode Then
                Return "(VisionObservationCategoryDsc Value)"
            End If

            Return Me.VisionObservationCategory_VisionObservationCategoryLK?.VisionObservationCategoryDsc
        End Get

    End Property
    Public ReadOnly Property VisionObservationCategory_VisionObservationCategoryDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            ' User overrides are keyed by the full property name, but the language key is the bare
            ' column name, so one translation can serve several properties.
            ' "VisionObservationSection", for example, is used by both the category and the
            ' section-response variants below.
            If UserGetLabelDsc(NameOf(VisionObservationCategory_VisionObservationCategoryDsc), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("VisionObservationCategoryDsc", "Vision Observation Category")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_VisionObservationCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationCategory_VisionObservationCategoryDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the description is shown only when non-empty. A Nothing
                            ' result compares equal to "" in VB, so having no selected category
                            ' item also hides it.
                            Return VisionObservationCategory_VisionObservationCategoryDsc <> ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationCategory", "VisionObservationCategoryNo")>
    Public ReadOnly Property VisionObservationCategory_VisionObservationCategoryNo As Byte
        Get
            If IsDesignMode Then
                Return 1
            End If

            ' For a Byte member, the null-conditional yields a nullable Byte, which is converted
            ' back to Byte on return.
            Return Me.VisionObservationCategory_VisionObservationCategoryLK?.VisionObservationCategoryNo
        End Get

    End Property
    Public ReadOnly Property VisionObservationCategory_VisionObservationCategoryNo_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(VisionObservationCategory_VisionObservationCategoryNo), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("VisionObservationCategoryNo", "Vision Observation Category No")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_VisionObservationCategoryNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationCategory_VisionObservationCategoryNo))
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

    <VSEditor("tblVisionObservationCategory", "CategoryExplanation", MaxLength:=4000)>
    Public ReadOnly Property VisionObservationCategory_CategoryExplanation As String
        Get
            If IsDesignMode Then
                Return "(CategoryExplanation Value)"
            End If

            Return Me.VisionObservationCategory_VisionObservationCategoryLK?.CategoryExplanation
        End Get

    End Property
    Public ReadOnly Property VisionObservationCategory_CategoryExplanation_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(VisionObservationCategory_CategoryExplanation), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("CategoryExplanation", "Category Explanation")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_CategoryExplanation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationCategory_CategoryExplanation))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Same rule in View mode as the description: an empty or missing
                            ' explanation hides the field.
                            Return VisionObservationCategory_CategoryExplanation <> ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationCategory", "NoOfQuestions")>
    Public ReadOnly Property VisionObservationCategory_NoOfQuestions As Byte
        Get
            If IsDesignMode Then
                Return 1
            End If

            Return Me.VisionObservationCategory_VisionObservationCategoryLK?.NoOfQuestions
        End Get

    End Property
    Public ReadOnly Property VisionObservationCategory_NoOfQuestions_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(VisionObservationCategory_NoOfQuestions), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("NoOfQuestions", "No Of Questions")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_NoOfQuestions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationCategory_NoOfQuestions))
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
    ''' The section Guid of the selected category item, not of the linked section response;
    ''' VisionObservationSectionResponse_VisionObservationSection further down reads the latter.
    ''' </summary>
    <VSEditor("tblVisionObservationCategory", "VisionObservationSection")>
    Public ReadOnly Property VisionObservationCategory_VisionObservationSection As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Me.VisionObservationCategory_VisionObservationCategoryLK?.VisionObservationSection
        End Get

    End Property
    Public ReadOnly Property VisionObservationCategory_VisionObservationSection_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(VisionObservationCategory_VisionObservationSection), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("VisionObservationSection", "Vision Observation Section")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_VisionObservationSection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationCategory_VisionObservationSection))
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
    ''' Archive has only a label and a visibility here. User overrides are keyed by the literal
    ''' "VisionObservationCategory_Archive", and the language string by "Archive".
    ''' </summary>
    Public ReadOnly Property VisionObservationCategory_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("VisionObservationCategory_Archive", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionObservationCategory_Archive")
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
    ''' From here on, the read-only values come from the selected section-response item rather than
    ''' the category item.
    ''' </summary>
    <VSEditor("tblVisionObservationSectionResponse", "VisionAssignmentItem")>
    Public ReadOnly Property VisionObservationSectionResponse_VisionAssignmentItem As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Me.VisionObservationSectionResponse_VisionObservationSectionResponseLK?.VisionAssignmentItem
        End Get

    End Property
    Public ReadOnly Property VisionObservationSectionResponse_VisionAssignmentItem_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(VisionObservationSectionResponse_VisionAssignmentItem), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("VisionAssignmentItem", "Vision Assignment Item")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationSectionResponse_VisionAssignmentItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationSectionResponse_VisionAssignmentItem))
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

    <VSEditor("tblVisionObservationSectionResponse", "VisionObservationSection")>
    Public ReadOnly Property VisionObservationSectionResponse_VisionObservationSection As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Me.VisionObservationSectionResponse_VisionObservationSectionResponseLK?.VisionObservationSection
        End Get

    End Property
    Public ReadOnly Property VisionObservationSectionResponse_VisionObservationSection_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(VisionObservationSectionResponse_VisionObservationSection), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("VisionObservationSection", "Vision Observation Section")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationSectionResponse_VisionObservationSection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationSectionResponse_VisionObservationSection))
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

    <VSEditor("tblVisionObservationSectionResponse", "Target", MaxLength:=4000)>
    Public ReadOnly Property VisionObservationSectionResponse_Target As String
        Get
            If IsDesignMode Then
                Return "(Target Value)"
            End If

            Return Me.VisionObservationSectionResponse_VisionObservationSectionResponseLK?.Target
        End Get

    End Property
    Public ReadOnly Property VisionObservationSectionResponse_Target_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(VisionObservationSectionResponse_Target), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Target", "Target")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationSectionResponse_Target_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationSectionResponse_Target))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Target and CPD, the two long texts, are hidden in View mode when
                            ' empty, like the category description.
                            Return VisionObservationSectionResponse_Target <> ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVisionObservationSectionResponse", "CPD", MaxLength:=4000)>
    Public ReadOnly Property VisionObservationSectionResponse_CPD As String
        Get
            If IsDesignMode Then
                Return "(CPD Value)"
            End If

            Return Me.VisionObservationSectionResponse_VisionObservationSectionResponseLK?.CPD
        End Get

    End Property
    Public ReadOnly Property VisionObservationSectionResponse_CPD_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(VisionObservationSectionResponse_CPD), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("CPD", "CPD")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationSectionResponse_CPD_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VisionObservationSectionResponse_CPD))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return VisionObservationSectionResponse_CPD <> ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


#End Region

#Region "Base Functions"

    ''' <summary>
    ''' Fetches only when nothing is loaded yet; an already-loaded item gets a new default
    ''' ServerReplyContext without a server call. Without ItemModel, the ID used comes from the LK
    ''' view model's "ID" value.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        If Me.ItemModel IsNot Nothing Then Return New ServerReplyContext
        Return Await Me.GetItemAsync()

    End Function

    ''' <summary>
    ''' Reloads using the current key from VisionObservationCategoryResponse, which after a load
    ''' reads ItemModel's own key.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await Me.GetItemAsync(Me.VisionObservationCategoryResponse, IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stored first, before the early return below, so the requested mask is kept even when no
        ' reload happens.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, returns an empty reply and leaves ItemModel as it is.
        If Await Me.UpdateRequiredAsync = False Then Return New ServerReplyContext

        ' Only a standalone item loads its own LK lists; an attached item reads the parent
        ' collection's lists instead.
        If Me.ParentCollection Is Nothing Then
            Dim CastVm = Me
            CastVm.LookupsLoaded = Await Me.LoadLookupsAsync
        End If



        Me.BeforeGetItem()
        ' A failed call skips the block below and returns the proxy's reply, with ItemModel
        ' untouched.
        Dim model As ServerModelReplyContext(Of VisionObservationCategoryResponseModel) = Await New VisionObservationCategoryResponseProxy(UseMaster).GetVisionObservationCategoryResponseModelAsync(ID)
        If model.Success Then
            ' A successful call with no model, e.g. an unknown ID, is turned into a failure
            ' carrying a not-found ErrorContext that names the ID.
            If model.Model Is Nothing Then

                ' ResultInformation is cleared so that the caller sees only the not-found error.
                model.ResultInformation = ""
                model.Success = False
                model.ErrorContext = New ErrorContext($"VisionObservationCategoryResponse with ID {ID} not found")

                Return model.ToServerReplyContext
            End If
            ' The model is set first, then linked tables and AfterGetItemAsync run and can read
            ' it. Modified is cleared last, so the fresh item starts unmodified even if those
            ' steps set properties.
            Me.ItemModel = model.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            Me.Modified = False

        End If

        Return model.ToServerReplyContext
    End Function


    ''' <summary>
    ''' Both linked-table methods complete at once with a default reply; this type loads no linked
    ''' tables.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)

    End Function
    ''' <summary>
    ''' The steps run in a fixed order and stop at the first failed reply: user code before the
    ''' update, the proxy update of ItemModel, then user code after it. Modified stays True on any
    ''' failure, and UpdateLKDataAsync runs only after all three succeed.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim reply As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync()
        If reply.Success = False Then Return reply

        Dim Proxy As New VisionObservationCategoryResponseProxy(Me.UseMaster)
        reply = Await Proxy.UpdateVisionObservationCategoryResponseModelAsync(Me.ItemModel)
        If reply.Success = False Then Return reply
        reply = Await Me.AfterUpdateUserCodeAsync
        If reply.Success = False Then Return reply

        Me.Modified = False
        ' Reuses the same proxy for the sync step. Its outcome is not checked, and the reply
        ' returned is the one from AfterUpdateUserCodeAsync.
        Await Me.UpdateLKDataAsync(Proxy)
        Return reply

    End Function
    ''' <summary>
    ''' Requires ItemModel to be set, since its flags are read without a null check.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(VisionObservationCategoryResponseProxy As VisionObservationCategoryResponseProxy) As Task

        If Me.ItemModel.WasAddedOrModified Then

            ' A fresh model holding just the four stored fields is sent. The values are read
            ' through this view model's getters, which return ItemModel's values here.
            Dim ItemModel As VisionObservationCategoryResponseModel = New VisionObservationCategoryResponseModel() With {
                .VisionObservationCategoryResponse = Me.VisionObservationCategoryResponse,
                .VisionObservationCategory = Me.VisionObservationCategory,
                .VisionObservationSectionResponse = Me.VisionObservationSectionResponse,
                .NoOfQuestionsAnswered = Me.NoOfQuestionsAnswered
            }
            Await VisionObservationCategoryResponseProxy.UpdateVisionObservationCategoryResponseToSyncAsync(True, ItemModel)
        ElseIf Me.ItemModel.WasDeleted Then
            Await VisionObservationCategoryResponseProxy.DeleteVisionObservationCategoryResponseToSyncAsync(True, Me.VisionObservationCategoryResponse)
        End If

    End Function




    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)


        ' The guard flag is set before the first Await, so a second call made while the first is
        ' still loading skips the fetch instead of fetching twice.
        If Me.LookupsLoaded = False Then
            Me.LookupsLoaded = True



            ' ConfigureAwait(False) lets the code after this Await, including the list assignments
            ' and RaisePropertyChanged calls, continue on a thread-pool thread rather than in the
            ' caller's context.
            Dim VisionObservationCategoryLKs As ServerLKModelListReplyContext(Of LKVisionObservationCategoryModel) = Await New VisionObservationCategoryProxy(Me.UseMaster).VisionObservationCategoryLookupAsync("").ConfigureAwait(False)
            ' Built fresh on each load, so an earlier list is replaced rather than appended to.
            Dim VisionObservationCategoryLKList As List(Of LKVisionObservationCategoryViewModel) = New List(Of LKVisionObservationCategoryViewModel)
            ' A Nothing or failed reply still yields a list, just an empty one, so for a
            ' standalone item VisionObservationCategoryLK is non-Nothing afterwards.
            If VisionObservationCategoryLKs IsNot Nothing AndAlso VisionObservationCategoryLKs.Success = True Then
                ' Each model in the reply is wrapped in its own
                ' LKVisionObservationCategoryViewModel, keeping the reply's order.
                For Each LK As LKVisionObservationCategoryModel In VisionObservationCategoryLKs.ModelList
                    VisionObservationCategoryLKList.Add(New LKVisionObservationCategoryViewModel With {.LKVisionObservationCategoryModel = LK})
                Next
                ' Assigned through the property setter, which stores m_VisionObservationCategoryLK
                ' and notifies VisionObservationCategory.
                Me.VisionObservationCategoryLK = VisionObservationCategoryLKList
            Else
                Me.VisionObservationCategoryLK = New List(Of LKVisionObservationCategoryViewModel)
            End If

            ' Bindings to the filtered list and the display name are refreshed after the list
            ' changes; the display-name notification uses a literal property name.
            RaisePropertyChanged(NameOf(AvailableVisionObservationCategoryLK))
            RaisePropertyChanged("VisionObservationCategory_DisplayName")


            ' The section-response list is loaded the same way, only after the category list has
            ' finished.
            Dim VisionObservationSectionResponseLKs As ServerLKModelListReplyContext(Of LKVisionObservationSectionResponseModel) = Await New VisionObservationSectionResponseProxy(Me.UseMaster).VisionObservationSectionResponseLookupAsync("").ConfigureAwait(False)
            Dim VisionObservationSectionResponseLKList As List(Of LKVisionObservationSectionResponseViewModel) = New List(Of LKVisionObservationSectionResponseViewModel)
            If VisionObservationSectionResponseLKs IsNot Nothing AndAlso VisionObservationSectionResponseLKs.Success = True Then
                For Each LK As LKVisionObservationSectionResponseModel In VisionObservationSectionResponseLKs.ModelList
                    VisionObservationSectionResponseLKList.Add(New LKVisionObservationSectionResponseViewModel With {.LKVisionObservationSectionResponseModel = LK})
                Next
                Me.VisionObservationSectionResponseLK = VisionObservationSectionResponseLKList
            Else
                Me.VisionObservationSectionResponseLK = New List(Of LKVisionObservationSectionResponseViewModel)
            End If

            RaisePropertyChanged(NameOf(AvailableVisionObservationSectionResponseLK))
            RaisePropertyChanged("VisionObservationSectionResponse_DisplayName")
        End If

        ' Runs on every call, including when the lists were already loaded, and the method always
        ' returns True whatever the proxy replies were.
        Await Me.LoadLookupsCompletedAsync

        Return True

    End Function

#End Region

End Class
