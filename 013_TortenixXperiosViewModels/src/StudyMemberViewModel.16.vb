' Exposes a study member's VAT rate to the view. It reads the rate from the item model when there
' is one, and otherwise from a lookup view model. Changes are written back to the item model, and
' the item, its parent collection and change tracking are then marked as modified. Label and
' tooltip text come from user definitions first and fall back to language strings. The constructor
' sets up the parent, the models and attachment before it calls InitialiseViewModel.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Represents a view model for study members.
''' This view can be used with a Study or a Lookup for Audition
''' </summary>
Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

#Region "Properties"

#Region "Model Properties"












    '''<summary>
    ''' Current VAT Rate ( From Data when code applied and next medificstion of Code )
    '''</summary>
    '''<value>Float Value</value>
    Public Overrides Property VATRate As Single
        Get
            ' In design mode a fixed rate of 1 is returned, so the designer can show a value
            ' without any models.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.VATRate
            End If
            ' With no item model, the value is read by name from the lookup view model instead.
            If LKStudyMemberViewModel IsNot Nothing Then
                Return LKStudyMemberViewModel.GetValue(Of Single)("VATRate")
            End If
            ' Nothing converts to 0 for a Single, so with neither source the rate reads as zero.
            Return Nothing
        End Get
        Set(value As Single)
            ' Without an item model there is nothing to write to, so the new value is discarded.
            If ItemModel Is Nothing Then
                Exit Property
            End If
            ' The old value is captured before ChangePropertyValue overwrites it, so
            ' PropertyModified receives the previous value.
            Dim PrevVal As Single = ItemModel.VATRate
            ' Both change notifications, including the formatted text, are raised only when the
            ' value actually changed, but the modified flags below are set in every case.
            If ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then
                RaisePropertyChanged("VATRate")
                RaisePropertyChanged("VATRate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                Me.ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("VATRate", PrevVal, True)
        End Set
    End Property


    '''<summary>
    ''' The field label and description
    '''</summary>
    '''<value>Field Label(Description)</value>
    Public Overrides ReadOnly Property VATRate_Label As String
        Get
            Dim LabelDsc As String = ""
            ' A user-defined label takes precedence; otherwise the language string keyed "VATRate"
            ' is used.
            If Not UserGetLabelDsc("VATRate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return LabelDsc
        End Get
    End Property

    '''<summary>
    ''' The field tooltip
    '''</summary>
    '''<value>field ToolTip or default if not defined</value>
    Public Overrides ReadOnly Property VATRate_ToolTip As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("VATRate")
            ' An empty user tooltip falls back to the language string, whose default text is
            ' "Enter VATRate".
            If ToolTipStr = "" Then
                ToolTipStr = XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
            End If
            Return ToolTipStr
        End Get
    End Property

#End Region

#Region "Lookups"


#End Region

#End Region

#Region "Constructor"

    Public Sub New(ParentCollection As StudyMemberViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        m_UseAs = UseAsEnum.StudyMemberEntry
        ParentListCollection = ParentCollection
        ' The null-conditional leaves ParentViewModel as Nothing when no collection is passed.
        ParentViewModel = ParentCollection?.ParentViewModel
        ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Only attached items join the collection's VmList, which matches the Attached check in
        ' the VATRate setter.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "StudyMembers"
        ' Initialisation runs last, after the parent, the models and the type description are all
        ' set.
        InitialiseViewModel()
    End Sub

#End Region

#Region "Functions"

#Region "Overrides"


#End Region

#End Region

#Region "Audition Applicant Lookup Properties"
























#End Region

End Class
