' Exposes the VAT rate and VAT value of an event delegate as bindable properties, together with
' their display labels and tooltips, plus the constructor that wires the view model to its owning
' collection. Each getter reads in a fixed order: a design-time placeholder first, then the loaded
' item model, then the linked lookup view model, and zero otherwise. Each setter writes only into
' the item model. After writing, it raises change notifications, flags the item, the view model
' and, when attached, the parent collection as modified, and reports the old value.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks
Imports Tortenix.Xperios.DataProxy

Partial Public Class EventDelegateViewModel

#Region "Properties"

#Region "PupilActivity"

#Region "VAT Details"

#Region "VATRate"

    Public Overrides Property VATRate As Single
        Get
            ' Design mode is checked first, so the designer sees 1 even when a model is loaded.
            If Bootstrapper.IsDesignMode = True Then
                Return CType(1, Single)
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.VATRate
            ElseIf Not LKEventDelegateViewModel Is Nothing Then
                ' With no item model, the value comes from the lookup view model by property name,
                ' so the string must match the property exactly.
                Return LKEventDelegateViewModel.GetValue(Of Single)("VATRate")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Single)
            ' With no item model, the assignment is silently dropped, even if a lookup view model
            ' supplies the value the getter shows.
            If Not ItemModel Is Nothing Then

                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the previous rate rather than the new one.
                Dim oldvalue = ItemModel.VATRate
                Dim bValueChanged As Boolean
                bValueChanged = ChangePropertyValue(ItemModel.VATRate, value, "VATRate")

                ' Notifications go out only when the value actually changed, and they include the
                ' formatted companion property so bound text refreshes too.
                If bValueChanged Then
                    RaisePropertyChanged("VATRate")
                    RaisePropertyChanged("VATRate_Formatted")
                End If

                ' The modified flags below are set even when the value was unchanged, so assigning
                ' the same rate still marks the item as dirty.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified(Of Single)("VATRate", oldvalue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property VATRate_Label As String
        Get
            Dim ls As String = ""
            ' UserGetLabelDsc fills ls through its second argument; when it returns False, the
            ' language string keyed by the property name is used instead.
            If UserGetLabelDsc("VATRate", ls) = False Then
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return ls
        End Get
    End Property

    Public Overrides ReadOnly Property VATRate_ToolTip As String
        Get
            Dim ls As String = UserDefinedToolTip("VATRate")
            ' In Visual Basic, a Nothing tooltip also equals "", so a missing user tooltip falls
            ' back to the localized "Enter VATRate" text.
            If ls = "" Then
                Return XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
            Else
                Return ls
            End If
        End Get
    End Property

#End Region

#Region "VATValue"

    ''' <summary>
    ''' This mirrors VATRate but uses Decimal, so the design-time value is 1D and the lookup read
    ''' asks for a Decimal.
    ''' </summary>
    Public Overrides Property VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CType(1, Decimal)
            ElseIf Not ItemModel Is Nothing Then
                Return ItemModel.VATValue
            ElseIf Not LKEventDelegateViewModel Is Nothing Then
                Return LKEventDelegateViewModel.GetValue(Of Decimal)("VATValue")
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Decimal)
            If Not ItemModel Is Nothing Then

                Dim oldvalue = ItemModel.VATValue
                Dim bValueChanged As Boolean
                ' As with VATRate, oldvalue is read before the change so the history call gets the
                ' prior amount.
                bValueChanged = ChangePropertyValue(ItemModel.VATValue, value, "VATValue")

                If bValueChanged Then
                    RaisePropertyChanged("VATValue")
                    RaisePropertyChanged("VATValue_Formatted")
                End If

                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified(Of Decimal)("VATValue", oldvalue, True)

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property VATValue_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("VATValue", ls) = False Then
                Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return ls
        End Get
    End Property

    Public Overrides ReadOnly Property VATValue_ToolTip As String
        Get
            Dim ls As String = UserDefinedToolTip("VATValue")
            If ls = "" Then
                Return XperiosLanguage.GetLanguageString("VATValue_ToolTip", "Enter VATValue")
            Else
                Return ls
            End If
        End Get
    End Property

#End Region

#End Region

#End Region

#Region "LKEventDelegateViewModel"


#End Region

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Parent links, the model, the lookup model and the flags are all assigned before
    ''' InitialiseViewModel runs, and ItemTypeDsc is set just before it. Keep that order if
    ''' initialisation depends on any of them.
    ''' </summary>
    Public Sub New(ParentCollection As EventDelegateViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)

        Me.ParentListCollection = ParentCollection
        ' With no parent collection, the parent view model stays Nothing instead of being read
        ' from a null collection.
        Me.ParentViewModel = If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentViewModel)

        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        ' Only an attached view model registers itself in the collection's VmList; detached ones
        ' stay out of the list.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If

        'Set the item type
        Me.ItemTypeDsc = "EventDelegates"

        'Prepare viewmodel
        InitialiseViewModel()

    End Sub

#End Region

#Region "Base Functions"

#Region "EnsureItemLoadedAsync"


#End Region

#Region "GetObjectAsync"



#End Region

#Region "GetLinkedTablesAsync"



#End Region

#Region "LoadLinkedTablesAsync"


#End Region

#Region "SaveDataAsync"


#End Region

#Region "UpdateLKDataAsync"


#End Region

#Region "InitLookupViewModel"


#End Region

#Region "LoadLookupsAsync"


#End Region

#End Region

#Region "Custom Code"

#Region "Bursary1"

#Region "Bursary1_BursaryDsc"




#End Region

#Region "Bursary1_Archive"



#End Region

#End Region

#Region "Bursary2"

#Region "Bursary2_BursaryDsc"




#End Region

#Region "Bursary2_Archive"



#End Region

#End Region

#Region "Booker"


#Region "Booker_ContactName"




#End Region

#Region "Booker_Individual"





#End Region

#Region "Booker_Title"




#End Region

#Region "Booker_FirstName"




#End Region

#Region "Booker_MiddleName"




#End Region

#Region "Booker_LastName"




#End Region

#Region "Booker_KnownAs"




#End Region

#Region "Booker_Email"




#End Region

#Region "Booker_WorkEmail"




#End Region

#Region "Booker_WebSiteURL"




#End Region

#Region "Booker_LandLine1"




#End Region

#Region "Booker_LandLine2"


#End Region

#End Region

#End Region

End Class
