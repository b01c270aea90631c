' Exposes VAT rate and VAT value on an exam session applicant view model, with their display
' labels and tool tips, and wires a new instance to its parent collection. Each getter reads the
' bound item model first, falls back to the linked view model, and returns a fixed 1 in design
' mode. Each setter writes only when an item model is bound and raises change notifications for
' the value and its formatted twin. It then flags the model, this view model and, when attached,
' the parent collection as modified. Labels and tool tips prefer user-defined text over language
' strings.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModel

#Region "Fields"





#End Region





    Public Overrides Property VATRate As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.VATRate
            If LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Single)("VATRate")
            End If

            ' With neither model bound, Nothing converts to the Single default, so the rate reads
            ' as 0.
            Return Nothing
        End Get
        Set(value As Single)
            If ItemModel Is Nothing Then Exit Property

            Dim oldValue = ItemModel.VATRate
            ' Notifications fire only when ChangePropertyValue reports a change, but the modified
            ' flags below are set even when the new value equals the old one.
            If ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then
                RaisePropertyChanged("VATRate")
                RaisePropertyChanged("VATRate_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' oldValue is captured before the write so PropertyModified receives the previous
            ' value, e.g. 20 when the rate changes from 20 to 25.
            PropertyModified("VATRate", oldValue)
        End Set
    End Property

    Public Overrides ReadOnly Property VATRate_Label As String
        Get
            Dim userDefinedLabel As String = ""
            ' When UserGetLabelDsc returns True, the user-defined label wins over the language
            ' string.
            If UserGetLabelDsc("VATRate", userDefinedLabel) Then Return userDefinedLabel
            Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
        End Get
    End Property

    Public Overrides ReadOnly Property VATRate_ToolTip As String
        Get
            Dim userDefinedToolTip = Me.UserDefinedToolTip("VATRate")
            ' A blank or Nothing user tool tip falls back to the language string, with "Enter
            ' VATRate" as its default text.
            If userDefinedToolTip = "" Then Return XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")

            Return userDefinedToolTip
        End Get
    End Property


    Public Overrides Property VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.VATValue
            If LKExamSessionApplicantViewModel IsNot Nothing Then
                Return LKExamSessionApplicantViewModel.GetValue(Of Decimal)("VATValue")
            End If

            ' As with the rate, no bound model yields the Decimal default of 0.
            Return Nothing
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing Then Exit Property

            Dim oldValue = ItemModel.VATValue
            If ChangePropertyValue(ItemModel.VATValue, value, "VATValue") Then
                RaisePropertyChanged("VATValue")
                RaisePropertyChanged("VATValue_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("VATValue", oldValue)
        End Set
    End Property

    Public Overrides ReadOnly Property VATValue_Label As String
        Get
            Dim userDefinedLabel As String = ""
            If UserGetLabelDsc("VATValue", userDefinedLabel) Then Return userDefinedLabel
            Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
        End Get
    End Property

    Public Overrides ReadOnly Property VATValue_ToolTip As String
        Get
            Dim userDefinedToolTip = Me.UserDefinedToolTip("VATValue")
            If userDefinedToolTip = "" Then Return XperiosLanguage.GetLanguageString("VATValue_ToolTip", "Enter VATValue")

            Return userDefinedToolTip
        End Get
    End Property


#Region "Ctor - EnsureItemLoaded - GetItem"


    '#### CTOR PAGE
    Public Sub New(ParentCollection As IPupilActivityViewModelCollection,
                   Attach As Boolean,
                   ItemModel As IBaseModel,
                   Optional LKViewModel As ILKBaseViewModel = Nothing,
                   Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        ' The null-conditional leaves ParentViewModel as Nothing when no parent collection is
        ' passed.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        'Attach to collection
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "ExamSessionApplicants"

        ' Initialisation runs last, after every field above and the type description are assigned.
        InitialiseViewModel()
    End Sub











#End Region

#Region "Update/Save"





#End Region

#Region "Lookups"



#End Region

#Region "Linked Fields"
































#End Region

End Class
