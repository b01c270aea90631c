#Region "Imports Statements"

Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

#End Region

''' <summary>
''' ApplicationLineEventExtra view model class
''' </summary>
Public Class ApplicationLineEventExtraViewModel : Inherits ListModifyItemBaseViewModel

#Region " Constructors "

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="ParentCollection"></param>
    ''' <param name="Attach"></param>
    ''' <param name="ItemModel"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal ParentCollection As ApplicationLineEventExtraViewModelCollection, _
                   ByVal Attach As Boolean, _
                   ByVal ItemModel As IBaseModel, _
                   Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, _
                   Optional ComplexViewModel As Boolean = True)

        MyBase.New

        ' Assigned first because the Attach step reads it through ParentCollection.
        Me.ParentListCollection = ParentCollection

        Me.ItemModelBase = ItemModel

        Me.LKViewModel = LKViewModel

        Me.Attached = Attach

        Me.ComplexViewModel = ComplexViewModel

        If Attach Then
            ' With Attach True the parent collection must not be Nothing. ParentCollection is the
            ' cast of the value assigned above, so a Nothing collection fails here.
            Me.ParentCollection.VmList.Add(Me)
        End If

        Me.ItemTypeDsc = "ApplicationLineEventExtras"

        ' Called last, after the parent, model, lookup view model, flags and ItemTypeDsc are all
        ' in place.
        Me.InitialiseViewModel()

    End Sub

#End Region

#Region "Generated Property Handlers"

    ''' <summary>
    ''' Return a strongly typed reference to the ParentCollection collection object.
    ''' </summary>
    ''' <value>The parent collection. </value>
    ''' <returns>The parent ApplicationLineEventExtraViewModelCollection object.</returns>
    ''' <remarks></remarks>
    Public Shadows ReadOnly Property ParentCollection() As ApplicationLineEventExtraViewModelCollection
        Get
            ' CType throws InvalidCastException if ParentListCollection holds another collection
            ' type; Nothing passes through as Nothing.
            Return CType(Me.ParentListCollection, ApplicationLineEventExtraViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Return the strongly typed object reference to the item model control by the view model.
    ''' </summary>
    ''' <value>ApplicationLineEventExtraModel</value>
    ''' <returns>ApplicationLineEventExtraModel object.</returns>
    ''' <remarks></remarks>
    Public Shadows Property ItemModel() As ApplicationLineEventExtraModel
        Get
            ' CType throws InvalidCastException if ItemModelBase holds another model type; Nothing
            ' passes through as Nothing.
            Return CType(Me.ItemModelBase, ApplicationLineEventExtraModel)
        End Get
        Set(value As ApplicationLineEventExtraModel)
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Return or set the ApplicationLine value.
    ''' </summary>
    ''' <value>Guid</value>
    ''' <returns>Guid value is the ItemModel object is set, empty otherwise.</returns>
    ''' <remarks></remarks>
    <VSEditor("tblApplicationLineEventExtra", "ApplicationLine")>
    Public Property ApplicationLine() As Guid
        Get
            ' Design surfaces get a fixed placeholder without touching the model.
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no model, Nothing converts to the Guid default.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.ApplicationLine)
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            ' Read before ChangePropertyValue so PropertyModified receives the value from before
            ' the edit.
            Dim OriginalValue = ItemModel.ApplicationLine
            ' Notices are raised only when the value actually changed.
            ' ApplicationLine_ApplicationLineLK is raised with it so a binding on that derived
            ' name is refreshed too.
            If ChangePropertyValue(ItemModel.ApplicationLine, value, "ApplicationLine") Then
                RaisePropertyChanged("ApplicationLine")
                RaisePropertyChanged("ApplicationLine_ApplicationLineLK")
            End If
            ' This block runs even when ChangePropertyValue reports no change. Assigning the
            ' current value therefore still marks the model, this item and an attached parent
            ' collection as modified.
            ItemModel.MarkAsModified()
            ' Only an attached item, one added to the parent's VmList in the constructor, flags
            ' the collection.
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ApplicationLine", OriginalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Returns the user defined label for the ApplicationLine view model property.
    ''' </summary>
    ''' <value>The label is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ApplicationLine_Label() As String
        Get
            Dim Result As String = ""
            ' A user-defined label wins. Otherwise the language table string keyed
            ' "ApplicationLine" is used, with "Application Line" as its default.
            If Not UserGetLabelDsc("ApplicationLine", Result) Then
                Result = XperiosLanguage.GetLanguageString("ApplicationLine", "Application Line")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility status for the ApplicationLine view model property.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>True is visible, false otherwise.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ApplicationLine_Visible() As Boolean
        Get
            ' The code from UserCodeCheckVisibility decides visibility. 0 hides the field and 1
            ' shows it. 2 shows it outside View mode and in View mode only when a value is
            ' present. Any other code hides it. For this Guid field both branches of 2 show it.
            Select Case UserCodeCheckVisibility("ApplicationLine")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
    ''' Returns the user defined tooltip for the ApplicationLine view model property.
    ''' </summary>
    ''' <value>The tooltip is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ApplicationLine_ToolTip() As String
        Get
            ' Whatever UserDefinedToolTip gives is returned as is.
            Dim Result As String = UserDefinedToolTip("ApplicationLine")
            If Result = "" Then Result = ""
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Return or set the ApplicationLineEventExtra value.
    ''' </summary>
    ''' <value>Guid</value>
    ''' <returns>Guid value is the ItemModel object is set, empty otherwise.</returns>
    ''' <remarks></remarks>
    <VSEditor("tblApplicationLineEventExtra", "ApplicationLineEventExtra")>
    Public Property ApplicationLineEventExtra() As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(ItemModel Is Nothing, Nothing, ItemModel.ApplicationLineEventExtra)
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim OriginalValue = ItemModel.ApplicationLineEventExtra
            If ChangePropertyValue(ItemModel.ApplicationLineEventExtra, value, "ApplicationLineEventExtra") Then
                RaisePropertyChanged("ApplicationLineEventExtra")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("ApplicationLineEventExtra", OriginalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Returns the user defined label for the ApplicationLineEventExtra view model property.
    ''' </summary>
    ''' <value>The label is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ApplicationLineEventExtra_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ApplicationLineEventExtra", Result) Then
                Result = XperiosLanguage.GetLanguageString("ApplicationLineEventExtra", "Application Line Event Extra")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility status for the ApplicationLineEventExtra view model property.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>True is visible, false otherwise.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ApplicationLineEventExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationLineEventExtra")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
    ''' Returns the user defined tooltip for the ApplicationLineEventExtra view model property.
    ''' </summary>
    ''' <value>The tooltip is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ApplicationLineEventExtra_ToolTip() As String
        Get
            Dim Result As String = UserDefinedToolTip("ApplicationLineEventExtra")
            If Result = "" Then Result = ""
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Return or set the EventExtra value.
    ''' </summary>
    ''' <value>Guid</value>
    ''' <returns>Guid value is the ItemModel object is set, empty otherwise.</returns>
    ''' <remarks></remarks>
    <VSEditor("tblApplicationLineEventExtra", "EventExtra")>
    Public Property EventExtra() As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(ItemModel Is Nothing, Nothing, ItemModel.EventExtra)
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property
            Dim OriginalValue = ItemModel.EventExtra
            If ChangePropertyValue(ItemModel.EventExtra, value, "EventExtra") Then
                RaisePropertyChanged("EventExtra")
                ' Raising EventExtra_EventExtraLK makes bindings re-read that getter. The getter
                ' sees that the new ID differs from the cached lookup and starts loading the new
                ' add-on.
                RaisePropertyChanged("EventExtra_EventExtraLK")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("EventExtra", OriginalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Returns the user defined label for the EventExtra view model property.
    ''' </summary>
    ''' <value>The label is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("EventExtra", Result) Then
                Result = XperiosLanguage.GetLanguageString("EventExtra", "Event Extra")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility status for the EventExtra view model property.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>True is visible, false otherwise.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtra")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
    ''' Returns the user defined tooltip for the EventExtra view model property.
    ''' </summary>
    ''' <value>The tooltip is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_ToolTip() As String
        Get
            Dim Result As String = UserDefinedToolTip("EventExtra")
            If Result = "" Then Result = ""
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the formatted GoodsValue value.
    ''' </summary>
    ''' <value>String.</value>
    ''' <returns>String.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GoodsValue_Formatted() As String
        Get
            Dim Result As String = ""
            ' User formatting wins. Otherwise "{0:c}" formats the amount as currency in the
            ' current culture; for example, 1234.5 becomes "£1,234.50" under en-GB.
            If Not UserGetFormattedValue("GoodsValue", Result) Then
                Result = String.Format("{0:c}", GoodsValue)
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Return or set the GoodsValue value.
    ''' </summary>
    ''' <value>Decimal.</value>
    ''' <returns>Decimal value if the ItemModel is set, nothing otherwise.</returns>
    ''' <remarks></remarks>
    <VSEditor("tblApplicationLineEventExtra", "GoodsValue")>
    Public Property GoodsValue() As Decimal
        Get
            If IsDesignMode Then Return 1
            ' With no model, Nothing converts to 0D. GoodsValue_Formatted and the View-mode
            ' visibility therefore treat a missing model as zero.
            Return If(ItemModel Is Nothing, Nothing, ItemModel.GoodsValue)
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing Then Exit Property
            Dim OriginalValue = ItemModel.GoodsValue
            If ChangePropertyValue(ItemModel.GoodsValue, value, "GoodsValue") Then
                RaisePropertyChanged("GoodsValue")
                ' The formatted text is derived from this value, so its notice is raised
                ' alongside.
                RaisePropertyChanged("GoodsValue_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("GoodsValue", OriginalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Returns the user defined label for the GoodsValue view model property.
    ''' </summary>
    ''' <value>The label is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GoodsValue_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("GoodsValue", Result) Then
                Result = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility status for the GoodsValue view model property.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>True is visible, false otherwise.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GoodsValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GoodsValue")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a zero amount is hidden. For example, 0.00 hides the field
                        ' and 0.01 shows it.
                        Return GoodsValue <> 0D
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the user defined tooltip for the GoodsValue view model property.
    ''' </summary>
    ''' <value>The tooltip is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GoodsValue_ToolTip() As String
        Get
            Dim Result As String = UserDefinedToolTip("GoodsValue")
            If Result = "" Then Result = ""
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the formatted VATValue value.
    ''' </summary>
    ''' <value>String.</value>
    ''' <returns>String.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property VATValue_Formatted() As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("VATValue", Result) Then
                Result = String.Format("{0:c}", VATValue)
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Return or set the VATValue value.
    ''' </summary>
    ''' <value>Decimal.</value>
    ''' <returns>Decimal value if the ItemModel is set, nothing otherwise.</returns>
    ''' <remarks></remarks>
    <VSEditor("tblApplicationLineEventExtra", "VATValue")>
    Public Property VATValue() As Decimal
        Get
            If IsDesignMode Then Return 1
            Return If(ItemModel Is Nothing, Nothing, ItemModel.VATValue)
        End Get
        Set(value As Decimal)
            If ItemModel Is Nothing Then Exit Property
            Dim OriginalValue = ItemModel.VATValue
            If ChangePropertyValue(ItemModel.VATValue, value, "VATValue") Then
                RaisePropertyChanged("VATValue")
                ' VATValue_Formatted is derived from this value, so it is refreshed with it.
                RaisePropertyChanged("VATValue_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("VATValue", OriginalValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Returns the user defined label for the VATValue view model property.
    ''' </summary>
    ''' <value>The label is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property VATValue_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("VATValue", Result) Then
                Result = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility status for the VATValue view model property.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>True is visible, false otherwise.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property VATValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a zero VAT amount hides the field, including when no model
                        ' is loaded.
                        Return VATValue <> 0D
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the user defined tooltip for the VATValue view model property.
    ''' </summary>
    ''' <value>The tooltip is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property VATValue_ToolTip() As String
        Get
            Dim Result As String = UserDefinedToolTip("VATValue")
            If Result = "" Then Result = ""
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Return a weak reference to the parent updatable parent view model object.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Nothing when the item has no parent collection.
            Return If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentUpdateableViewModel)
        End Get
    End Property


    ''' <summary>
    ''' Return a weak reference to the parent updatable parent view model object.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Nothing when the item has no parent collection.
            Return If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentContainerViewModel)
        End Get
    End Property

#End Region

#Region "Load Lookup Tables"

    Private m_EventExtra_EventExtraLK As LKEventExtraViewModel

    ''' <summary>
    ''' Returns the lookup view model object for the EventExtra property.
    ''' </summary>
    ''' <value>LKEventExtraViewModel</value>
    ''' <returns>LKEventExtraViewModel object.</returns>
    ''' <remarks></remarks>
    Public Property EventExtra_EventExtraLK() As LKEventExtraViewModel
        Get
            If EventExtra <> Nothing Then
                ' A load starts only when the cache is empty or holds a different add-on from
                ' EventExtra. Once the matching lookup is cached, reads return it without calling
                ' the service.
                If m_EventExtra_EventExtraLK Is Nothing OrElse m_EventExtra_EventExtraLK.ID <> EventExtra Then
                    ' Reading this property never waits for the lookup. It returns whatever is
                    ' cached now, which may be Nothing or the previous add-on, and starts a
                    ' background load. When that load finishes it raises change notices so
                    ' bindings read the property again.
                    Task.Run(Function() EnsureEventExtra_EventExtraLKLoadedAsync())
                End If
            Else
                ' With no add-on chosen the cached lookup is dropped, so every EventExtra_ value
                ' below falls back to its empty default.
                m_EventExtra_EventExtraLK = Nothing
            End If
            Return m_EventExtra_EventExtraLK
        End Get
        Set(value As LKEventExtraViewModel)
            m_EventExtra_EventExtraLK = value
            If m_EventExtra_EventExtraLK IsNot Nothing Then
                ' EventExtra is written only when the chosen lookup names a different add-on. That
                ' setter marks the model and this item modified and raises the EventExtra notices.
                ' Setting Nothing stores Nothing in the cache and leaves EventExtra as it was.
                If EventExtra <> m_EventExtra_EventExtraLK.ID Then
                    EventExtra = m_EventExtra_EventExtraLK.ID
                    ' Attached items also flag the parent collection here. The EventExtra setter
                    ' above has already set Modified on this item either way.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the lookup model object display name.
    ''' </summary>
    ''' <value>Lookup model object display name</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_DisplayName() As String
        Get
            ' Reads go through the EventExtra_EventExtraLK getter, so reading this can start a
            ' background load and return Nothing until it completes.
            Return If(IsDesignMode, "(DisplayName)", EventExtra_EventExtraLK?.DisplayName)
        End Get
    End Property

    ''' <summary>
    ''' Return the EventExtraDsc property LK model object value.
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>EventExtraDsc value.</returns>
    ''' <remarks></remarks>
    <VSEditor("tblEventExtra", "EventExtraDsc", MaxLength:=50)>
    Public ReadOnly Property EventExtra_EventExtraDsc() As String
        Get
            ' The ?. operator yields Nothing while the lookup is not loaded.
            Return If(IsDesignMode, "(EventExtraDsc Value)", EventExtra_EventExtraLK?.EventExtraDsc)
        End Get
    End Property

    ''' <summary>
    ''' Returns the user defined label for the EventExtra_EventExtraDsc view model property.
    ''' </summary>
    ''' <value>The label is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_EventExtraDsc_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("EventExtra_EventExtraDsc", Result) Then
                ' The user label is looked up under the prefixed name, but the language table is
                ' keyed by the bare field name.
                Result = XperiosLanguage.GetLanguageString("EventExtraDsc", "Event Extra")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility status for the EventExtra_EventExtraDsc view model property.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>True is visible, false otherwise.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_EventExtraDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtra_EventExtraDsc")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string comparison treats Nothing as equal to "". A missing or
                        ' not-yet-loaded description therefore hides the field in View mode.
                        Return EventExtra_EventExtraDsc <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Return the EventExtraInfo property LK model object value.
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>EventExtraInfo value.</returns>
    ''' <remarks></remarks>
    <VSEditor("tblEventExtra", "EventExtraInfo", MaxLength:=1000)>
    Public ReadOnly Property EventExtra_EventExtraInfo() As String
        Get
            Return If(IsDesignMode, "(EventExtraInfo Value)", EventExtra_EventExtraLK?.EventExtraInfo)
        End Get
    End Property

    ''' <summary>
    ''' Returns the user defined label for the EventExtra_EventExtraInfo view model property.
    ''' </summary>
    ''' <value>The label is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_EventExtraInfo_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("EventExtra_EventExtraInfo", Result) Then
                Result = XperiosLanguage.GetLanguageString("EventExtraInfo", "Event Extra Info")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility status for the EventExtra_EventExtraInfo view model property.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>True is visible, false otherwise.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_EventExtraInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtra_EventExtraInfo")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As above, Nothing counts as "", so the field hides in View mode until
                        ' the lookup has loaded text.
                        Return EventExtra_EventExtraInfo <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Return the EventID property LK model object value.
    ''' </summary>
    ''' <value>Guid</value>
    ''' <returns>EventID value.</returns>
    ''' <remarks></remarks>
    <VSEditor("tblEventExtra", "EventID")>
    Public ReadOnly Property EventExtra_EventID() As Guid
        Get
            ' Falls back to Guid.Empty while the lookup is not loaded.
            Return If(IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(EventExtra_EventExtraLK?.EventID, Guid.Empty))
        End Get
    End Property

    ''' <summary>
    ''' Returns the user defined label for the EventExtra_EventID view model property.
    ''' </summary>
    ''' <value>The label is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_EventID_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("EventExtra_EventID", Result) Then
                Result = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility status for the EventExtra_EventID view model property.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>True is visible, false otherwise.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_EventID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtra_EventID")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
    ''' Return the EventExtraTags property LK model object value.
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>EventExtraTags value.</returns>
    ''' <remarks></remarks>
    <VSEditor("tblEventExtra", "EventExtraTags", MaxLength:=256)>
    Public ReadOnly Property EventExtra_EventExtraTags() As String
        Get
            Return If(IsDesignMode, "(EventExtraTags Value)", EventExtra_EventExtraLK?.EventExtraTags)
        End Get
    End Property

    ''' <summary>
    ''' Returns the user defined label for the EventExtra_EventExtraTags view model property.
    ''' </summary>
    ''' <value>The label is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_EventExtraTags_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("EventExtra_EventExtraTags", Result) Then
                Result = XperiosLanguage.GetLanguageString("EventExtraTags", "Event Extra Tags")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility status for the EventExtra_EventExtraTags view model property.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>True is visible, false otherwise.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_EventExtraTags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtra_EventExtraTags")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return EventExtra_EventExtraTags <> ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Return the EventExtraFee property LK model object value.
    ''' </summary>
    ''' <value>Decimal</value>
    ''' <returns>EventExtraFee value.</returns>
    ''' <remarks></remarks>
    <VSEditor("tblEventExtra", "EventExtraFee")>
    Public ReadOnly Property EventExtra_EventExtraFee() As Decimal
        Get
            ' Falls back to 0D while the lookup is not loaded.
            Return If(IsDesignMode, 1D, If(EventExtra_EventExtraLK?.EventExtraFee, 0D))
        End Get
    End Property

    ''' <summary>
    ''' Returns the formatted EventExtra_EventExtraFee value.
    ''' </summary>
    ''' <value>String.</value>
    ''' <returns>String.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_EventExtraFee_Formatted() As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("EventExtra_EventExtraFee", Result) Then
                ' Uses the fee's 0D fallback while the lookup is not loaded, which shows as
                ' "£0.00" under en-GB.
                Result = String.Format("{0:c}", EventExtra_EventExtraFee)
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the user defined label for the EventExtra_EventExtraFee view model property.
    ''' </summary>
    ''' <value>The label is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_EventExtraFee_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("EventExtra_EventExtraFee", Result) Then
                Result = XperiosLanguage.GetLanguageString("EventExtraFee", "Event Extra Fee")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility status for the EventExtra_EventExtraFee view model property.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>True is visible, false otherwise.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_EventExtraFee_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtra_EventExtraFee")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return EventExtra_EventExtraFee <> 0D
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Return the LedgerCode property LK model object value.
    ''' </summary>
    ''' <value>Guid</value>
    ''' <returns>LedgerCode value.</returns>
    ''' <remarks></remarks>
    <VSEditor("tblEventExtra", "LedgerCode")>
    Public ReadOnly Property EventExtra_LedgerCode() As Guid
        Get
            Return If(IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), If(EventExtra_EventExtraLK?.LedgerCode, Guid.Empty))
        End Get
    End Property

    ''' <summary>
    ''' Returns the user defined label for the EventExtra_LedgerCode view model property.
    ''' </summary>
    ''' <value>The label is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_LedgerCode_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("EventExtra_LedgerCode", Result) Then
                Result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility status for the EventExtra_LedgerCode view model property.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>True is visible, false otherwise.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_LedgerCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtra_LedgerCode")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
    ''' Return the VATCode property LK model object value.
    ''' </summary>
    ''' <value>Nullable Guid</value>
    ''' <returns>VATCode value.</returns>
    ''' <remarks></remarks>
    <VSEditor("tblEventExtra", "VATCode")>
    Public ReadOnly Property EventExtra_VATCode() As Guid?
        Get
            ' Kept nullable: unlike the other lookup fields no default is substituted, so Nothing
            ' is returned while the lookup is not loaded.
            Return If(IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), EventExtra_EventExtraLK?.VATCode)
        End Get
    End Property

    ''' <summary>
    ''' Returns the user defined label for the EventExtra_VATCode view model property.
    ''' </summary>
    ''' <value>The label is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_VATCode_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("EventExtra_VATCode", Result) Then
                Result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility status for the EventExtra_VATCode view model property.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>True is visible, false otherwise.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtra_VATCode")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing here means either that the lookup is not loaded or that the
                        ' add-on has no VAT code. Either way the field hides in View mode.
                        Return EventExtra_VATCode IsNot Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Return the SelectionGroup property LK model object value.
    ''' </summary>
    ''' <value>Integer</value>
    ''' <returns>SelectionGroup value.</returns>
    ''' <remarks></remarks>
    <VSEditor("tblEventExtra", "SelectionGroup")>
    Public ReadOnly Property EventExtra_SelectionGroup() As Integer
        Get
            ' Falls back to 0 while the lookup is not loaded.
            Return If(IsDesignMode, 1, If(EventExtra_EventExtraLK?.SelectionGroup, 0))
        End Get
    End Property

    ''' <summary>
    ''' Returns the user defined label for the EventExtra_SelectionGroup view model property.
    ''' </summary>
    ''' <value>The label is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_SelectionGroup_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("EventExtra_SelectionGroup", Result) Then
                Result = XperiosLanguage.GetLanguageString("SelectionGroup", "Selection Group")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility status for the EventExtra_SelectionGroup view model property.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>True is visible, false otherwise.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_SelectionGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtra_SelectionGroup")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing for Integer is 0, so this test reads as "non-zero". An unloaded
                        ' lookup also gives 0 and hides the field.
                        Return EventExtra_SelectionGroup <> Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Return the Capacity property LK model object value.
    ''' </summary>
    ''' <value>Integer</value>
    ''' <returns>Capacity value.</returns>
    ''' <remarks></remarks>
    <VSEditor("tblEventExtra", "Capacity")>
    Public ReadOnly Property EventExtra_Capacity() As Integer
        Get
            Return If(IsDesignMode, 1, If(EventExtra_EventExtraLK?.Capacity, 0))
        End Get
    End Property

    ''' <summary>
    ''' Returns the user defined label for the EventExtra_Capacity view model property.
    ''' </summary>
    ''' <value>The label is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_Capacity_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("EventExtra_Capacity", Result) Then
                Result = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility status for the EventExtra_Capacity view model property.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>True is visible, false otherwise.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_Capacity_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtra_Capacity")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing for Integer is 0, so a zero or unloaded capacity hides the field
                        ' in View mode.
                        Return EventExtra_Capacity <> Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Return the Position property LK model object value.
    ''' </summary>
    ''' <value>Integer</value>
    ''' <returns>Position value.</returns>
    ''' <remarks></remarks>
    <VSEditor("tblEventExtra", "Position")>
    Public ReadOnly Property EventExtra_Position() As Integer
        Get
            Return If(IsDesignMode, 1, If(EventExtra_EventExtraLK?.Position, 0))
        End Get
    End Property

    ''' <summary>
    ''' Returns the user defined label for the EventExtra_Position view model property.
    ''' </summary>
    ''' <value>The label is specified in the language table [en2-GB].</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_Position_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("EventExtra_Position", Result) Then
                Result = XperiosLanguage.GetLanguageString("Position", "Position")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility status for the EventExtra_Position view model property.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>True is visible, false otherwise.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EventExtra_Position_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventExtra_Position")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return EventExtra_Position <> Nothing
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Ensure the EventExtra_EventExtraLK property is loaded.
    ''' </summary>
    ''' <remarks></remarks>
    Public Async Function EnsureEventExtra_EventExtraLKLoadedAsync() As Task
        ' Returns at once when the cached lookup already matches EventExtra, so repeated reads of
        ' EventExtra_EventExtraLK after a successful load do not call the service again.
        If m_EventExtra_EventExtraLK IsNot Nothing AndAlso m_EventExtra_EventExtraLK.ID = EventExtra Then Exit Function

        Dim retObj = Await New EventExtraProxy(UseMaster, False).EventExtraLookupItemAsync(EventExtra)
        ' On failure the error is shown and the cached lookup is left as it was. A later read of
        ' EventExtra_EventExtraLK will start another load if the cache still does not match.
        If Not retObj.Success Then
            DisplayErrorMessage("Lookup EventExtra", retObj.ErrorContext, Nothing)
        Else
            ' The cache is replaced only after a successful reply. The notices follow it so bound
            ' controls re-read both the lookup and its display name.
            m_EventExtra_EventExtraLK = New LKEventExtraViewModel With {.LKEventExtraModel = retObj.Model}
            RaisePropertyChanged(NameOf(EventExtra_EventExtraLK))
            RaisePropertyChanged(NameOf(EventExtra_DisplayName))
            ' LookupPopulated is told which lookup finished, after the change notices have gone
            ' out.
            LookupPopulated(NameOf(EventExtra_EventExtraLK))
        End If
    End Function

#End Region

#Region "Async Methods"

    ''' <summary>
    ''' Ensure the required data item is loaded.
    ''' </summary>
    ''' <returns>ServerReplyContext.</returns>
    ''' <remarks></remarks>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            ' Loads only when no model is held. The 0 here is the dependants mask; the key comes
            ' from ApplicationLineEventExtra.
            Return Await GetItemAsync(0)
        End If
        ' With a model already present nothing is fetched.
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Get a new instance of the ApplicationLineEventExtraModel object from the data store using the default ID value.
    ''' </summary>
    ''' <param name="IncludeDependantsMask"></param>
    ''' <returns>ServerReplyContext.</returns>
    ''' <remarks></remarks>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Uses the key currently exposed by ApplicationLineEventExtra.
        Return Await GetItemAsync(ApplicationLineEventExtra, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Get a new instance of a ApplicationLineEventExtraModel object from the data store using the specified ID value.
    ''' </summary>
    ''' <param name="ID">Instance object ID. </param>
    ''' <param name="IncludeDependantsMask"></param>
    ''' <returns>ServerReplyContext. </returns>
    ''' <remarks></remarks>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, _
                                                 Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stored before the update check, so the mask is kept even when no fetch happens.
        Me.IncludeDependantsMask = IncludeDependantsMask

        'Before retrieving the item from the data storee, see if the view model is being updated
        If Await UpdateRequiredAsync() Then

            ' Only a stand-alone item loads lookups; items held in a collection skip this step.
            If ParentCollection Is Nothing Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            'Retrieve the record from the data store.
            BeforeGetItem()

            Dim retObj = Await New ApplicationLineEventExtraProxy(UseMaster, False).GetApplicationLineEventExtraModelAsync(ID)
            If retObj.Success Then
                ' The service can succeed yet return no record. That case is turned into a failure
                ' with a not-found message. It returns before ItemModel is touched, so the current
                ' model is kept.
                If retObj.Model Is Nothing Then
                    retObj.ResultInformation = ""
                    retObj.Success = False
                    retObj.ErrorContext = New ErrorContext($"ApplicationLineEventExtra with ID {ID} not found", "", "")
                    Return retObj.ToServerReplyContext
                End If

                ' On success the steps below run in this order: model, linked tables, after-get
                ' hook, and Modified cleared last. This way property writes made by the hooks do
                ' not leave the item flagged as modified.
                ItemModel = retObj.Model

                Await LoadLinkedTablesAsync()

                Await AfterGetItemAsync()

                Modified = False
            End If

            ' On service failure ItemModel is left unchanged and the failed reply is returned.
            Return retObj.ToServerReplyContext

        End If

        ' When no update is required the item is not reloaded and a new reply is returned.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Override this method to load view model available properties.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Returns a new default reply; no linked tables are fetched here.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Override this method to load view model available properties.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Returns a new default reply; this item loads no linked tables after GetItemAsync.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Save this model.
    ''' </summary>
    ''' <returns>ServerReplyContext.</returns>
    ''' <remarks></remarks>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Always overwritten by the before-update hook's reply.
        Dim Result As ServerReplyContext = Nothing

        ' Run any code before we update
        Result = Await BeforeUpdateUserCodeAsync()
        ' Each stage runs only if the one before succeeded. The first failing reply is the one
        ' returned, and nothing after it runs.
        If Result.Success Then

            'Update the record in the data store.
            Result = Await New ApplicationLineEventExtraProxy(UseMaster, False) _
                                .UpdateApplicationLineEventExtraModelAsync(ItemModel)

            If Result.Success Then

                ' Run any code after we update
                Result = Await AfterUpdateUserCodeAsync()
                If Result.Success Then
                    ' Modified is cleared only when the before-update hook, the service update and
                    ' the after-update hook all succeed. Any failure leaves the item flagged for
                    ' another save.
                    Modified = False
                End If

            End If

        End If

        Return Result
    End Function

#End Region

#Region "Populate Lookup Methods"

    ''' <summary>
    ''' Populate order context lookup model objects.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' This model has no lookups of its own, so it reports them loaded at once.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
