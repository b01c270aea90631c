' Wraps one CardSchedule_SelectDuePaymentsModel row for display and editing in a list, exposing
' each model field as a bindable property with companion label, visibility and tooltip properties,
' and for some fields a checkbox or formatted-text property. Reads go through ItemModel, or return
' fixed placeholder values while Bootstrapper.isDesignMode is set. Writes go through
' ChangePropertyValue, then mark the model, this view model and, when attached, the owning
' collection as modified, and finally report the old value to PropertyModified. Labels, tooltips,
' visibility, formatting and form size each ask a User* hook first and fall back to built-in
' defaults. The constructor optionally registers the instance in its collection's vmList, and
' ItemModel must be assigned before any setter runs.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Threading

''' <summary>
''' One row of the due-payments selection list. Members used below but not declared here, such as
''' ItemModelBase, Attached, Modified and ViewMode, are reached through the ListItemBaseViewModel
''' base.
''' </summary>
Public Class CardSchedule_SelectDuePaymentsViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Owning collection. Setters flag it as modified only while Attached is True, and the two
    ''' Parent* properties near the end read through it. The constructor leaves it unset in design
    ''' mode, so design-time instances see Nothing here unless it is assigned later.
    ''' </summary>
    Public Property ParentCollection As CardSchedule_SelectDuePaymentsViewModelCollection

#Region "Properties"
#Region "ItemModel"

    ''' <summary>
    ''' Typed view over the base class's ItemModelBase storage. Shadows hides the base member, so
    ''' code holding this class sees the concrete model type. Every field property below reads and
    ''' writes through this getter, and setters dereference it with no Nothing check, so it has to
    ''' be assigned before any setter is called.
    ''' </summary>
    Public Shadows Property ItemModel As CardSchedule_SelectDuePaymentsModel
        Get
            Return ItemModelBase
        End Get
        Set(value As CardSchedule_SelectDuePaymentsModel)
            ItemModelBase = value
        End Set
    End Property

#End Region
#Region "Props"

#Region "CardSchedule"



#Region "CardSchedule"
''' <summary>
''' The editor attribute carries the "#Temp" group and the field name. The string fields further
''' down also pass a MaxLength here, while the Guid, number and date fields pass none.
''' </summary>
<VSEditor("#Temp", "CardSchedule")>
Public Property CardSchedule As Guid?
    Get
        ' At design time a constant Guid is returned, so bound controls show a value without any
        ' model being present.
        If Bootstrapper.isDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
        ' With no model assigned, the getter returns Nothing instead of failing, so bindings can
        ' read it before ItemModel is set. A model value of Nothing also comes back as Nothing.
        If (ItemModel IsNot Nothing) Then
            If (ItemModel.CardSchedule IsNot Nothing) Then
                Return ItemModel.CardSchedule
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Get
    Set(value As Guid?)
        ' The old value is taken before the write so that PropertyModified, called last, can
        ' report what the field held before this assignment.
        Dim previousValue = ItemModel.CardSchedule
        ' Change notification for CardSchedule is raised only when ChangePropertyValue returns
        ' True. The modification flags and the PropertyModified call below run on every call
        ' regardless, so assigning the current value again still marks the model, the row and an
        ' attached collection as modified.
        If ChangePropertyValue(ItemModel.CardSchedule, value, "CardSchedule") Then
            RaisePropertyChanged("CardSchedule")
        End If
        ' MarkAsModified flags the model object itself. This is separate from the view model's own
        ' Modified flag, which is set two steps later.
        ItemModel.MarkAsModified()
        ' Checking Attached first means a row built with Attach False leaves the collection's
        ' Modified flag alone. It also never touches ParentCollection, which may be Nothing in
        ' that case.
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        ' PropertyModified receives the field name, the value from before the write and True.
        ' Because it runs last, anything it triggers sees the model already updated and all
        ' modification flags already set.
        PropertyModified("CardSchedule", previousValue, True)
    End Set
End Property

''' <summary>
''' A label supplied through UserGetLabelDsc wins when the hook reports success. Otherwise the
''' language lookup uses the "CardSchedule" key, with "Card Schedule" as the fallback text. res
''' starts empty, so a declined hook leaves no partial text before the lookup replaces it.
''' </summary>
Public ReadOnly Property CardSchedule_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("CardSchedule", res) Then
            res = Language.GetLanguageString("CardSchedule", "Card Schedule")
        End If
        Return res
    End Get
End Property

''' <summary>
''' Checkbox view of whether a schedule reference is present: the getter is True exactly when
''' CardSchedule is not Nothing.
''' </summary>
Public Property CardSchedule_IsChecked() As Boolean
    Get
        Return CardSchedule IsNot Nothing
    End Get
    Set(value As Boolean)
        ' The previous checked state is computed before the assignment and passed to
        ' PropertyModified. The assignment itself goes through the CardSchedule setter, so that
        ' property's own notifications and modification flags also fire.
        Dim previousValue = CardSchedule IsNot Nothing
        If value = False Then
            CardSchedule = Nothing
        Else
            CardSchedule = Nothing
        End If
        ' Visibility is re-raised along with the checked state because CardSchedule_Visible, under
        ' VisibleWhenModified in View mode, depends on whether the value is Nothing.
        RaisePropertyChanged("CardSchedule_IsChecked")
        RaisePropertyChanged("CardSchedule_Visible")
        PropertyModified("CardSchedule_IsChecked", previousValue, True)
    End Set
End Property

''' <summary>
''' UserCodeCheckVisibility decides for each field. Hidden gives False and Visible gives True.
''' VisibleWhenModified shows the field in every mode except View, where it appears only when a
''' value is present. Any other enum value falls through to the final False.
''' </summary>
Public ReadOnly Property CardSchedule_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("CardSchedule")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    If CardSchedule Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' A tooltip from UserDefinedToolTip is used as it is. An empty result falls back to "Enter
''' CardSchedule"; in Visual Basic string comparison, Nothing also counts as empty.
''' </summary>
Public ReadOnly Property CardSchedule_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("CardSchedule")
        If res = "" Then
            res = "Enter CardSchedule"
        End If
        Return res
    End Get
End Property



#End Region
#End Region

#Region "CardScheduleLine"



#Region "CardScheduleLine"
''' <summary>
''' Same read/write flow as CardSchedule. The key "CardScheduleLine" appears as a literal in every
''' hook call and notification, so renaming this property means updating each of those strings by
''' hand.
''' </summary>
<VSEditor("#Temp", "CardScheduleLine")>
Public Property CardScheduleLine As Guid?
    Get
        If Bootstrapper.isDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
        ' The nullable Guid is passed straight through from the model. The inner test only
        ' separates a stored Nothing, which yields the same Nothing.
        If (ItemModel IsNot Nothing) Then
            If (ItemModel.CardScheduleLine IsNot Nothing) Then
                Return ItemModel.CardScheduleLine
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Get
    Set(value As Guid?)
        Dim previousValue = ItemModel.CardScheduleLine
        ' When ChangePropertyValue reports no change, no notification is raised, but the row is
        ' still flagged as modified below.
        If ChangePropertyValue(ItemModel.CardScheduleLine, value, "CardScheduleLine") Then
            RaisePropertyChanged("CardScheduleLine")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("CardScheduleLine", previousValue, True)
    End Set
End Property

''' <summary>
''' With no user label, the "CardScheduleLine" key resolves through the language table, falling back
''' to "Card Schedule Line".
''' </summary>
Public ReadOnly Property CardScheduleLine_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("CardScheduleLine", res) Then
            res = Language.GetLanguageString("CardScheduleLine", "Card Schedule Line")
        End If
        Return res
    End Get
End Property

Public Property CardScheduleLine_IsChecked() As Boolean
    Get
        Return CardScheduleLine IsNot Nothing
    End Get
    Set(value As Boolean)
        ' The checked state before the change is what gets reported. For example, a row holding a
        ' line Guid reports True as the previous value.
        Dim previousValue = CardScheduleLine IsNot Nothing
        If value = False Then
            CardScheduleLine = Nothing
        Else
            CardScheduleLine = Nothing
        End If
        RaisePropertyChanged("CardScheduleLine_IsChecked")
        RaisePropertyChanged("CardScheduleLine_Visible")
        PropertyModified("CardScheduleLine_IsChecked", previousValue, True)
    End Set
End Property

''' <summary>
''' Example: in View mode under VisibleWhenModified, a row whose CardScheduleLine is Nothing hides
''' this field, while the same row in any other view mode shows it.
''' </summary>
Public ReadOnly Property CardScheduleLine_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("CardScheduleLine")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    If CardScheduleLine Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter CardScheduleLine"; any non-empty hook text replaces it
''' completely.
''' </summary>
Public ReadOnly Property CardScheduleLine_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("CardScheduleLine")
        If res = "" Then
            res = "Enter CardScheduleLine"
        End If
        Return res
    End Get
End Property



#End Region
#End Region

#Region "Amount"


''' <summary>
''' UserGetFormattedValue can supply the text. Otherwise the "c" format uses the current culture;
''' for example, 1234.5 becomes "£1,234.50" under en-GB. A Nothing amount yields an empty string,
''' because String.Format renders a null argument as empty.
''' </summary>
Public ReadOnly Property Amount_Formatted As String
    Get
        Dim res As String = ""
        If Not UserGetFormattedValue("Amount", res) Then res = String.Format("{0:c}",Amount)
        Return res
    End Get
End Property

#Region "Amount"
<VSEditor("#Temp", "Amount")>
Public Property Amount As Decimal?
    Get
        If Bootstrapper.isDesignMode Then
            ' At design time the value 1 is shown, so the currency-formatted companion also has
            ' sample text.
            Return 1
        End If
        ' Decimal? is returned unchanged from the model, and Nothing means no amount has been
        ' recorded.
        If (ItemModel IsNot Nothing) Then
            If (ItemModel.Amount IsNot Nothing) Then
                Return ItemModel.Amount
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Get
    Set(value As Decimal?)
        Dim previousValue = ItemModel.Amount
        ' Amount_Formatted is raised together with Amount because its text is derived from this
        ' value. Without it, a bound formatted column would keep showing the old figure.
        If ChangePropertyValue(ItemModel.Amount, value, "Amount") Then
            RaisePropertyChanged("Amount")
            RaisePropertyChanged("Amount_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        ' The previous Decimal? value is reported, which can be Nothing when the amount was unset
        ' before this write.
        PropertyModified("Amount", previousValue, True)
    End Set
End Property

''' <summary>
''' Fallback label text is "Amount", the same as its key.
''' </summary>
Public ReadOnly Property Amount_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("Amount", res) Then
            res = Language.GetLanguageString("Amount", "Amount")
        End If
        Return res
    End Get
End Property

''' <summary>
''' The getter is True whenever an amount is present, including zero.
''' </summary>
Public Property Amount_IsChecked() As Boolean
    Get
        Return Amount IsNot Nothing
    End Get
    Set(value As Boolean)
        Dim previousValue = Amount IsNot Nothing
        ' Unchecking clears the amount through the Amount setter, which raises Amount and
        ' Amount_Formatted notifications and marks the row modified. Checking changes no value
        ' here.
        If value = False Then
            Amount = Nothing
        Else
        End If
        RaisePropertyChanged("Amount_IsChecked")
        RaisePropertyChanged("Amount_Visible")
        PropertyModified("Amount_IsChecked", previousValue, True)
    End Set
End Property

Public ReadOnly Property Amount_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("Amount")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' Under VisibleWhenModified in View mode, a zero amount hides the field.
                    If Amount = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter Amount".
''' </summary>
Public ReadOnly Property Amount_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("Amount")
        If res = "" Then
            res = "Enter Amount"
        End If
        Return res
    End Get
End Property

#End Region
#End Region

#Region "CardTransRef"




#Region "CardTransRef"
''' <summary>
''' The editor attribute limits input to 100 characters. The setter itself accepts whatever length
''' it is given.
''' </summary>
<VSEditor("#Temp", "CardTransRef", MaxLength:=100)>
Public Property CardTransRef As String
    Get
        If Bootstrapper.isDesignMode Then
            ' At design time a literal placeholder containing the field name is shown, so string
            ' columns are not blank in the designer.
            Return "(CardTransRef Value)"
        End If
        ' String getters return the model's value without converting Nothing to an empty string,
        ' so callers can receive Nothing.
        If (ItemModel IsNot Nothing) Then
            Return ItemModel.CardTransRef
        Else
            Return Nothing
        End If
    End Get
    Set(value As String)
        ' Assigning Nothing is ignored entirely: no notification, no modification flags and no
        ' PropertyModified call. To clear the text, assign an empty string. String fields also
        ' have no _IsChecked companion.
        If value Is Nothing Then Exit Property
        Dim previousValue = ItemModel.CardTransRef
        If ChangePropertyValue(ItemModel.CardTransRef, value, "CardTransRef") Then
            RaisePropertyChanged("CardTransRef")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        ' For strings, the previous value can be Nothing when the model field was never set.
        PropertyModified("CardTransRef", previousValue, True)
    End Set
End Property

''' <summary>
''' The language fallback for this key is "Card Trans Ref".
''' </summary>
Public ReadOnly Property CardTransRef_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("CardTransRef", res) Then
            res = Language.GetLanguageString("CardTransRef", "Card Trans Ref")
        End If
        Return res
    End Get
End Property

''' <summary>
''' Emptiness is tested with = "", which in Visual Basic is also True for Nothing. In View mode
''' under VisibleWhenModified, an unset or blank reference therefore hides the field.
''' </summary>
Public ReadOnly Property CardTransRef_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("CardTransRef")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    If CardTransRef = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter CardTransRef".
''' </summary>
Public ReadOnly Property CardTransRef_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("CardTransRef")
        If res = "" Then
            res = "Enter CardTransRef"
        End If
        Return res
    End Get
End Property

#End Region

#End Region

#Region "CustomerRef"




#Region "CustomerRef"
''' <summary>
''' MaxLength 50 on the editor attribute. Otherwise the flow matches CardTransRef, including
''' design-mode placeholder text.
''' </summary>
<VSEditor("#Temp", "CustomerRef", MaxLength:=50)>
Public Property CustomerRef As String
    Get
        If Bootstrapper.isDesignMode Then
            Return "(CustomerRef Value)"
        End If
        If (ItemModel IsNot Nothing) Then
            Return ItemModel.CustomerRef
        Else
            Return Nothing
        End If
    End Get
    Set(value As String)
        ' A Nothing value exits before anything happens, so the model keeps its existing customer
        ' reference.
        If value Is Nothing Then Exit Property
        Dim previousValue = ItemModel.CustomerRef
        If ChangePropertyValue(ItemModel.CustomerRef, value, "CustomerRef") Then
            RaisePropertyChanged("CustomerRef")
        End If
        ItemModel.MarkAsModified()
        ' The collection flag is raised only while attached, matching every other setter in this
        ' class.
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("CustomerRef", previousValue, True)
    End Set
End Property

''' <summary>
''' The language fallback for this key is "Customer Ref".
''' </summary>
Public ReadOnly Property CustomerRef_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("CustomerRef", res) Then
            res = Language.GetLanguageString("CustomerRef", "Customer Ref")
        End If
        Return res
    End Get
End Property

Public ReadOnly Property CustomerRef_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("CustomerRef")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' Both Nothing and "" hide the field here in View mode under
                    ' VisibleWhenModified.
                    If CustomerRef = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter CustomerRef".
''' </summary>
Public ReadOnly Property CustomerRef_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("CustomerRef")
        If res = "" Then
            res = "Enter CustomerRef"
        End If
        Return res
    End Get
End Property

#End Region

#End Region

#Region "Debtor"



#Region "Debtor"
''' <summary>
''' Debtor is held as a nullable Guid reference and follows the same read/write flow as the other
''' Guid fields.
''' </summary>
<VSEditor("#Temp", "Debtor")>
Public Property Debtor As Guid?
    Get
        If Bootstrapper.isDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
        ' Before a model is attached, reads yield Nothing, so Debtor_IsChecked and Debtor_Visible
        ' can be evaluated safely at that point.
        If (ItemModel IsNot Nothing) Then
            If (ItemModel.Debtor IsNot Nothing) Then
                Return ItemModel.Debtor
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Get
    Set(value As Guid?)
        Dim previousValue = ItemModel.Debtor
        ' Debtor is the only notification raised by this setter; no other property in this class
        ' derives text from it.
        If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
            RaisePropertyChanged("Debtor")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("Debtor", previousValue, True)
    End Set
End Property

''' <summary>
''' The language fallback for this key is "Debtor".
''' </summary>
Public ReadOnly Property Debtor_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("Debtor", res) Then
            res = Language.GetLanguageString("Debtor", "Debtor")
        End If
        Return res
    End Get
End Property

''' <summary>
''' The getter is True exactly when a Debtor Guid is present.
''' </summary>
Public Property Debtor_IsChecked() As Boolean
    Get
        Return Debtor IsNot Nothing
    End Get
    Set(value As Boolean)
        Dim previousValue = Debtor IsNot Nothing
        If value = False Then
            Debtor = Nothing
        Else
            Debtor = Nothing
        End If
        ' The checked and visibility notifications follow the assignment, so bound controls
        ' re-read both after the value has changed.
        RaisePropertyChanged("Debtor_IsChecked")
        RaisePropertyChanged("Debtor_Visible")
        PropertyModified("Debtor_IsChecked", previousValue, True)
    End Set
End Property

''' <summary>
''' Under VisibleWhenModified in View mode, Debtor is shown only when a Guid is present.
''' </summary>
Public ReadOnly Property Debtor_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("Debtor")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    If Debtor Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter Debtor".
''' </summary>
Public ReadOnly Property Debtor_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("Debtor")
        If res = "" Then
            res = "Enter Debtor"
        End If
        Return res
    End Get
End Property



#End Region
#End Region

#Region "Narrative"



#Region "Narrative"
''' <summary>
''' The editor attribute allows up to 150 characters, the longest text field on this row.
''' </summary>
<VSEditor("#Temp", "Narrative", MaxLength:=150)>
Public Property Narrative As String
    Get
        If Bootstrapper.isDesignMode Then
            Return "(Narrative Value)"
        End If
        If (ItemModel IsNot Nothing) Then
            Return ItemModel.Narrative
        Else
            Return Nothing
        End If
    End Get
    Set(value As String)
        ' A Nothing value is dropped before the previous value is read, so no change is recorded.
        If value Is Nothing Then Exit Property
        Dim previousValue = ItemModel.Narrative
        If ChangePropertyValue(ItemModel.Narrative, value, "Narrative") Then
            RaisePropertyChanged("Narrative")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("Narrative", previousValue, True)
    End Set
End Property

''' <summary>
''' The language fallback for this key is "Narrative".
''' </summary>
Public ReadOnly Property Narrative_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("Narrative", res) Then
            res = Language.GetLanguageString("Narrative", "Narrative")
        End If
        Return res
    End Get
End Property

Public ReadOnly Property Narrative_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("Narrative")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' A blank or unset narrative hides the field in View mode under
                    ' VisibleWhenModified.
                    If Narrative = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter Narrative".
''' </summary>
Public ReadOnly Property Narrative_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("Narrative")
        If res = "" Then
            res = "Enter Narrative"
        End If
        Return res
    End Get
End Property



#End Region
#End Region

#Region "ServiceType"



#Region "ServiceType"
''' <summary>
''' ServiceType is a nullable Guid reference.
''' </summary>
<VSEditor("#Temp", "ServiceType")>
Public Property ServiceType As Guid?
    Get
        If Bootstrapper.isDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
        If (ItemModel IsNot Nothing) Then
            If (ItemModel.ServiceType IsNot Nothing) Then
                Return ItemModel.ServiceType
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Get
    Set(value As Guid?)
        Dim previousValue = ItemModel.ServiceType
        ' As with the other fields, notification depends on ChangePropertyValue, but the
        ' modification flags below do not.
        If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then
            RaisePropertyChanged("ServiceType")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("ServiceType", previousValue, True)
    End Set
End Property

''' <summary>
''' The language fallback for this key is "Service Type".
''' </summary>
Public ReadOnly Property ServiceType_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("ServiceType", res) Then
            res = Language.GetLanguageString("ServiceType", "Service Type")
        End If
        Return res
    End Get
End Property

''' <summary>
''' The checkbox mirrors whether a ServiceType Guid is present.
''' </summary>
Public Property ServiceType_IsChecked() As Boolean
    Get
        Return ServiceType IsNot Nothing
    End Get
    Set(value As Boolean)
        Dim previousValue = ServiceType IsNot Nothing
        If value = False Then
            ServiceType = Nothing
        Else
            ServiceType = Nothing
        End If
        RaisePropertyChanged("ServiceType_IsChecked")
        RaisePropertyChanged("ServiceType_Visible")
        PropertyModified("ServiceType_IsChecked", previousValue, True)
    End Set
End Property

''' <summary>
''' Under VisibleWhenModified in View mode, ServiceType is shown only when a Guid is present.
''' </summary>
Public ReadOnly Property ServiceType_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ServiceType")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    If ServiceType Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter ServiceType".
''' </summary>
Public ReadOnly Property ServiceType_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("ServiceType")
        If res = "" Then
            res = "Enter ServiceType"
        End If
        Return res
    End Get
End Property



#End Region

#End Region

#Region "SourceType"


#Region "SourceType"
''' <summary>
''' A nullable integer that the model passes through unchanged.
''' </summary>
<VSEditor("#Temp", "SourceType")>
Public Property SourceType As Integer?
    Get
        If Bootstrapper.isDesignMode Then
            ' At design time the value 1 is shown.
            Return 1
        End If
        If (ItemModel IsNot Nothing) Then
            If (ItemModel.SourceType IsNot Nothing) Then
                Return ItemModel.SourceType
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Get
    Set(value As Integer?)
        Dim previousValue = ItemModel.SourceType
        If ChangePropertyValue(ItemModel.SourceType, value, "SourceType") Then
            RaisePropertyChanged("SourceType")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        ' The previous Integer? is reported, which can be Nothing.
        PropertyModified("SourceType", previousValue, True)
    End Set
End Property

''' <summary>
''' The language fallback for this key is "Source Type".
''' </summary>
Public ReadOnly Property SourceType_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("SourceType", res) Then
            res = Language.GetLanguageString("SourceType", "Source Type")
        End If
        Return res
    End Get
End Property

''' <summary>
''' The getter is True for any stored integer, including zero.
''' </summary>
Public Property SourceType_IsChecked() As Boolean
    Get
        Return SourceType IsNot Nothing
    End Get
    Set(value As Boolean)
        Dim previousValue = SourceType IsNot Nothing
        If value = False Then
            ' Unchecking clears the value through the SourceType setter. Checking assigns nothing.
            SourceType = Nothing
        Else

        End If
        RaisePropertyChanged("SourceType_IsChecked")
        RaisePropertyChanged("SourceType_Visible")
        PropertyModified("SourceType_IsChecked", previousValue, True)
    End Set
End Property

Public ReadOnly Property SourceType_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("SourceType")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' A zero SourceType hides the field in View mode under VisibleWhenModified.
                    If SourceType = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter SourceType".
''' </summary>
Public ReadOnly Property SourceType_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("SourceType")
        If res = "" Then
            res = "Enter SourceType"
        End If
        Return res
    End Get
End Property

#End Region

#End Region

#Region "DueDate"


''' <summary>
''' If the hook declines, the date is formatted with the UI culture rather than the formatting
''' culture, as a two-digit day, that culture's abbreviated month name and a two-digit year joined
''' by hyphens. The nested single-line If applies only when the hook declines, so a Nothing date
''' then leaves an empty string. A hook that succeeds keeps its own text.
''' </summary>
Public ReadOnly Property DueDate_Formatted As String
    Get
        Dim res As String = ""
        If Not UserGetFormattedValue("DueDate", res) Then If DueDate IsNot Nothing Then res = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}",DueDate)
        Return res
    End Get
End Property

#Region "DueDate"
<VSEditor("#Temp", "DueDate")>
Public Property DueDate As Date?
    Get
        If Bootstrapper.isDesignMode Then
            ' At design time a fixed date is returned through CDate, so the formatted companion
            ' has sample text.
            Return CDate("01-Jan-2000")
        End If
        If (ItemModel IsNot Nothing) Then
            If (ItemModel.DueDate IsNot Nothing) Then
                Return ItemModel.DueDate
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Get
    Set(value As Date?)
        Dim previousValue = ItemModel.DueDate
        ' DueDate_Formatted is raised with DueDate because its text is derived from this value.
        If ChangePropertyValue(ItemModel.DueDate, value, "DueDate") Then
            RaisePropertyChanged("DueDate")
            RaisePropertyChanged("DueDate_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("DueDate", previousValue, True)
    End Set
End Property

''' <summary>
''' The language fallback for this key is "Due Date".
''' </summary>
Public ReadOnly Property DueDate_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("DueDate", res) Then
            res = Language.GetLanguageString("DueDate", "Due Date")
        End If
        Return res
    End Get
End Property

''' <summary>
''' The getter is True exactly when a due date is present.
''' </summary>
Public Property DueDate_IsChecked() As Boolean
    Get
        Return DueDate IsNot Nothing
    End Get
    Set(value As Boolean)
        Dim previousValue = DueDate IsNot Nothing
        If value = False Then
            ' Unchecking clears the date. Checking fills in today's date from the local clock,
            ' with the time part removed by DateTime.Now.Date, and both branches go through the
            ' DueDate setter.
            DueDate = Nothing
        Else
            DueDate = DateTime.Now.Date
        End If
        RaisePropertyChanged("DueDate_IsChecked")
        RaisePropertyChanged("DueDate_Visible")
        PropertyModified("DueDate_IsChecked", previousValue, True)
    End Set
End Property

Public ReadOnly Property DueDate_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("DueDate")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' Under VisibleWhenModified in View mode, DueDate is shown only when a date is
                    ' present.
                    If DueDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter DueDate".
''' </summary>
Public ReadOnly Property DueDate_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("DueDate")
        If res = "" Then
            res = "Enter DueDate"
        End If
        Return res
    End Get
End Property

#End Region

#End Region

#Region "Attempts"


#Region "Attempts"
''' <summary>
''' Attempts is a nullable integer count that the model passes through unchanged.
''' </summary>
<VSEditor("#Temp", "Attempts")>
Public Property Attempts As Integer?
    Get
        If Bootstrapper.isDesignMode Then
            ' At design time the value 1 is shown.
            Return 1
        End If
        If (ItemModel IsNot Nothing) Then
            If (ItemModel.Attempts IsNot Nothing) Then
                Return ItemModel.Attempts
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Get
    Set(value As Integer?)
        Dim previousValue = ItemModel.Attempts
        If ChangePropertyValue(ItemModel.Attempts, value, "Attempts") Then
            RaisePropertyChanged("Attempts")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        ' PropertyModified receives the count from before this write, which may be Nothing.
        PropertyModified("Attempts", previousValue, True)
    End Set
End Property

''' <summary>
''' The language fallback for this key is "Attempts".
''' </summary>
Public ReadOnly Property Attempts_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("Attempts", res) Then
            res = Language.GetLanguageString("Attempts", "Attempts")
        End If
        Return res
    End Get
End Property

''' <summary>
''' The getter is True for any stored count, including zero.
''' </summary>
Public Property Attempts_IsChecked() As Boolean
    Get
        Return Attempts IsNot Nothing
    End Get
    Set(value As Boolean)
        Dim previousValue = Attempts IsNot Nothing
        If value = False Then
            ' Unchecking clears the count through the Attempts setter. Checking leaves any
            ' existing count as it is.
            Attempts = Nothing
        Else

        End If
        RaisePropertyChanged("Attempts_IsChecked")
        RaisePropertyChanged("Attempts_Visible")
        PropertyModified("Attempts_IsChecked", previousValue, True)
    End Set
End Property

Public ReadOnly Property Attempts_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("Attempts")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' A count of zero hides the field in View mode under VisibleWhenModified.
                    If Attempts = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter Attempts".
''' </summary>
Public ReadOnly Property Attempts_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("Attempts")
        If res = "" Then
            res = "Enter Attempts"
        End If
        Return res
    End Get
End Property

#End Region

#End Region

#Region "Last4Digits"




#Region "Last4Digits"
''' <summary>
''' MaxLength 4 applies only through the editor attribute. The setter stores longer text unchanged.
''' </summary>
<VSEditor("#Temp", "Last4Digits", MaxLength:=4)>
Public Property Last4Digits As String
    Get
        If Bootstrapper.isDesignMode Then
            Return "(Last4Digits Value)"
        End If
        If (ItemModel IsNot Nothing) Then
            Return ItemModel.Last4Digits
        Else
            Return Nothing
        End If
    End Get
    Set(value As String)
        ' As with every string field here, Nothing is ignored, so clearing requires an empty
        ' string.
        If value Is Nothing Then Exit Property
        Dim previousValue = ItemModel.Last4Digits
        If ChangePropertyValue(ItemModel.Last4Digits, value, "Last4Digits") Then
            RaisePropertyChanged("Last4Digits")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("Last4Digits", previousValue, True)
    End Set
End Property

''' <summary>
''' The language fallback text for this key is "Last 4Digits", exactly as written.
''' </summary>
Public ReadOnly Property Last4Digits_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("Last4Digits", res) Then
            res = Language.GetLanguageString("Last4Digits", "Last 4Digits")
        End If
        Return res
    End Get
End Property

Public ReadOnly Property Last4Digits_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("Last4Digits")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' Both blank and unset values hide the field in View mode under
                    ' VisibleWhenModified.
                    If Last4Digits = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter Last4Digits".
''' </summary>
Public ReadOnly Property Last4Digits_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("Last4Digits")
        If res = "" Then
            res = "Enter Last4Digits"
        End If
        Return res
    End Get
End Property

#End Region

#End Region

#Region "InvoiceTransID"



#Region "InvoiceTransID"
''' <summary>
''' InvoiceTransID is a nullable Guid reference with the same flow as the other Guid fields.
''' </summary>
<VSEditor("#Temp", "InvoiceTransID")>
Public Property InvoiceTransID As Guid?
    Get
        If Bootstrapper.isDesignMode Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        End If
        If (ItemModel IsNot Nothing) Then
            If (ItemModel.InvoiceTransID IsNot Nothing) Then
                Return ItemModel.InvoiceTransID
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Get
    Set(value As Guid?)
        Dim previousValue = ItemModel.InvoiceTransID
        ' Notification follows ChangePropertyValue's result. The modified flags are set either
        ' way.
        If ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
            RaisePropertyChanged("InvoiceTransID")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("InvoiceTransID", previousValue, True)
    End Set
End Property

''' <summary>
''' The language fallback for this key is "Invoice Trans ID".
''' </summary>
Public ReadOnly Property InvoiceTransID_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("InvoiceTransID", res) Then
            res = Language.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
        End If
        Return res
    End Get
End Property

''' <summary>
''' The checkbox reflects whether an InvoiceTransID Guid is present.
''' </summary>
Public Property InvoiceTransID_IsChecked() As Boolean
    Get
        Return InvoiceTransID IsNot Nothing
    End Get
    Set(value As Boolean)
        Dim previousValue = InvoiceTransID IsNot Nothing
        If value = False Then
            InvoiceTransID = Nothing
        Else
            InvoiceTransID = Nothing
        End If
        RaisePropertyChanged("InvoiceTransID_IsChecked")
        RaisePropertyChanged("InvoiceTransID_Visible")
        PropertyModified("InvoiceTransID_IsChecked", previousValue, True)
    End Set
End Property

''' <summary>
''' Under VisibleWhenModified in View mode, InvoiceTransID is shown only when a Guid is present.
''' </summary>
Public ReadOnly Property InvoiceTransID_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("InvoiceTransID")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    If InvoiceTransID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter InvoiceTransID".
''' </summary>
Public ReadOnly Property InvoiceTransID_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("InvoiceTransID")
        If res = "" Then
            res = "Enter InvoiceTransID"
        End If
        Return res
    End Get
End Property

#End Region

#End Region

#Region "DateStamp"


''' <summary>
''' Uses the same date pattern and UI culture as DueDate_Formatted, and an unset DateStamp gives an
''' empty string when the hook declines.
''' </summary>
Public ReadOnly Property DateStamp_Formatted As String
    Get
        Dim res As String = ""
        If Not UserGetFormattedValue("DateStamp", res) Then If DateStamp IsNot Nothing Then res = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}",DateStamp)
        Return res
    End Get
End Property

#Region "DateStamp"
<VSEditor("#Temp", "DateStamp")>
Public Property DateStamp As Date?
    Get
        If Bootstrapper.isDesignMode Then
            Return CDate("01-Jan-2000")
        End If
        If (ItemModel IsNot Nothing) Then
            If (ItemModel.DateStamp IsNot Nothing) Then
                Return ItemModel.DateStamp
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Get
    Set(value As Date?)
        Dim previousValue = ItemModel.DateStamp
        ' DateStamp_Formatted is raised with DateStamp so the formatted text stays in step with
        ' the date.
        If ChangePropertyValue(ItemModel.DateStamp, value, "DateStamp") Then
            RaisePropertyChanged("DateStamp")
            RaisePropertyChanged("DateStamp_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("DateStamp", previousValue, True)
    End Set
End Property

''' <summary>
''' The language fallback for this key is "Date Stamp".
''' </summary>
Public ReadOnly Property DateStamp_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("DateStamp", res) Then
            res = Language.GetLanguageString("DateStamp", "Date Stamp")
        End If
        Return res
    End Get
End Property

Public Property DateStamp_IsChecked() As Boolean
    Get
        Return DateStamp IsNot Nothing
    End Get
    Set(value As Boolean)
        Dim previousValue = DateStamp IsNot Nothing
        If value = False Then
            ' Unchecking clears the stamp. Checking sets today's local date with no time part,
            ' routed through the DateStamp setter so its formatted text is refreshed too.
            DateStamp = Nothing
        Else
            DateStamp = DateTime.Now.Date
        End If
        RaisePropertyChanged("DateStamp_IsChecked")
        RaisePropertyChanged("DateStamp_Visible")
        PropertyModified("DateStamp_IsChecked", previousValue, True)
    End Set
End Property

Public ReadOnly Property DateStamp_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("DateStamp")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' Under VisibleWhenModified in View mode, DateStamp is shown only when a date
                    ' is present.
                    If DateStamp Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter DateStamp".
''' </summary>
Public ReadOnly Property DateStamp_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("DateStamp")
        If res = "" Then
            res = "Enter DateStamp"
        End If
        Return res
    End Get
End Property

#End Region

#End Region

#Region "DebtorTitle"




#Region "DebtorTitle"
''' <summary>
''' MaxLength 10 on the editor attribute. This is the shortest limit among the name fields.
''' </summary>
<VSEditor("#Temp", "DebtorTitle", MaxLength:=10)>
Public Property DebtorTitle As String
    Get
        If Bootstrapper.isDesignMode Then
            Return "(DebtorTitle Value)"
        End If
        If (ItemModel IsNot Nothing) Then
            Return ItemModel.DebtorTitle
        Else
            Return Nothing
        End If
    End Get
    Set(value As String)
        ' A Nothing title is ignored and leaves the model untouched.
        If value Is Nothing Then Exit Property
        Dim previousValue = ItemModel.DebtorTitle
        If ChangePropertyValue(ItemModel.DebtorTitle, value, "DebtorTitle") Then
            RaisePropertyChanged("DebtorTitle")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("DebtorTitle", previousValue, True)
    End Set
End Property

''' <summary>
''' The language fallback for this key is "Debtor Title".
''' </summary>
Public ReadOnly Property DebtorTitle_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("DebtorTitle", res) Then
            res = Language.GetLanguageString("DebtorTitle", "Debtor Title")
        End If
        Return res
    End Get
End Property

Public ReadOnly Property DebtorTitle_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("DebtorTitle")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' A blank or unset title hides the field in View mode under
                    ' VisibleWhenModified.
                    If DebtorTitle = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter DebtorTitle".
''' </summary>
Public ReadOnly Property DebtorTitle_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("DebtorTitle")
        If res = "" Then
            res = "Enter DebtorTitle"
        End If
        Return res
    End Get
End Property

#End Region

#End Region

#Region "DebtorFirstName"




#Region "DebtorFirstName"
''' <summary>
''' MaxLength 30 on the editor attribute, the same limit as DebtorLastName.
''' </summary>
<VSEditor("#Temp", "DebtorFirstName", MaxLength:=30)>
Public Property DebtorFirstName As String
    Get
        If Bootstrapper.isDesignMode Then
            Return "(DebtorFirstName Value)"
        End If
        If (ItemModel IsNot Nothing) Then
            Return ItemModel.DebtorFirstName
        Else
            Return Nothing
        End If
    End Get
    Set(value As String)
        ' A Nothing first name is ignored.
        If value Is Nothing Then Exit Property
        Dim previousValue = ItemModel.DebtorFirstName
        If ChangePropertyValue(ItemModel.DebtorFirstName, value, "DebtorFirstName") Then
            RaisePropertyChanged("DebtorFirstName")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("DebtorFirstName", previousValue, True)
    End Set
End Property

''' <summary>
''' The language fallback for this key is "Debtor First Name".
''' </summary>
Public ReadOnly Property DebtorFirstName_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("DebtorFirstName", res) Then
            res = Language.GetLanguageString("DebtorFirstName", "Debtor First Name")
        End If
        Return res
    End Get
End Property

Public ReadOnly Property DebtorFirstName_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("DebtorFirstName")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' A blank or unset first name hides the field in View mode under
                    ' VisibleWhenModified.
                    If DebtorFirstName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter DebtorFirstName".
''' </summary>
Public ReadOnly Property DebtorFirstName_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("DebtorFirstName")
        If res = "" Then
            res = "Enter DebtorFirstName"
        End If
        Return res
    End Get
End Property

#End Region

#End Region

#Region "DebtorLastName"




#Region "DebtorLastName"
''' <summary>
''' MaxLength 30 on the editor attribute.
''' </summary>
<VSEditor("#Temp", "DebtorLastName", MaxLength:=30)>
Public Property DebtorLastName As String
    Get
        If Bootstrapper.isDesignMode Then
            Return "(DebtorLastName Value)"
        End If
        If (ItemModel IsNot Nothing) Then
            Return ItemModel.DebtorLastName
        Else
            Return Nothing
        End If
    End Get
    Set(value As String)
        ' A Nothing last name is ignored.
        If value Is Nothing Then Exit Property
        Dim previousValue = ItemModel.DebtorLastName
        If ChangePropertyValue(ItemModel.DebtorLastName, value, "DebtorLastName") Then
            RaisePropertyChanged("DebtorLastName")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("DebtorLastName", previousValue, True)
    End Set
End Property

''' <summary>
''' The language fallback for this key is "Debtor Last Name".
''' </summary>
Public ReadOnly Property DebtorLastName_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("DebtorLastName", res) Then
            res = Language.GetLanguageString("DebtorLastName", "Debtor Last Name")
        End If
        Return res
    End Get
End Property

Public ReadOnly Property DebtorLastName_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("DebtorLastName")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' A blank or unset last name hides the field in View mode under
                    ' VisibleWhenModified.
                    If DebtorLastName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter DebtorLastName".
''' </summary>
Public ReadOnly Property DebtorLastName_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("DebtorLastName")
        If res = "" Then
            res = "Enter DebtorLastName"
        End If
        Return res
    End Get
End Property

#End Region

#End Region

#Region "DebtorEmail"




#Region "DebtorEmail"
''' <summary>
''' MaxLength 100 on the editor attribute. The setter applies no check on the text's format.
''' </summary>
<VSEditor("#Temp", "DebtorEmail", MaxLength:=100)>
Public Property DebtorEmail As String
    Get
        If Bootstrapper.isDesignMode Then
            Return "(DebtorEmail Value)"
        End If
        If (ItemModel IsNot Nothing) Then
            Return ItemModel.DebtorEmail
        Else
            Return Nothing
        End If
    End Get
    Set(value As String)
        ' A Nothing address is ignored.
        If value Is Nothing Then Exit Property
        Dim previousValue = ItemModel.DebtorEmail
        If ChangePropertyValue(ItemModel.DebtorEmail, value, "DebtorEmail") Then
            RaisePropertyChanged("DebtorEmail")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("DebtorEmail", previousValue, True)
    End Set
End Property

''' <summary>
''' The language fallback for this key is "Debtor Email".
''' </summary>
Public ReadOnly Property DebtorEmail_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("DebtorEmail", res) Then
            res = Language.GetLanguageString("DebtorEmail", "Debtor Email")
        End If
        Return res
    End Get
End Property

Public ReadOnly Property DebtorEmail_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("DebtorEmail")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' A blank or unset address hides the field in View mode under
                    ' VisibleWhenModified.
                    If DebtorEmail = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter DebtorEmail".
''' </summary>
Public ReadOnly Property DebtorEmail_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("DebtorEmail")
        If res = "" Then
            res = "Enter DebtorEmail"
        End If
        Return res
    End Get
End Property

#End Region

#End Region

#Region "ReplyEmail"




#Region "ReplyEmail"
''' <summary>
''' MaxLength 100 on the editor attribute, the same as DebtorEmail.
''' </summary>
<VSEditor("#Temp", "ReplyEmail", MaxLength:=100)>
Public Property ReplyEmail As String
    Get
        If Bootstrapper.isDesignMode Then
            Return "(ReplyEmail Value)"
        End If
        If (ItemModel IsNot Nothing) Then
            Return ItemModel.ReplyEmail
        Else
            Return Nothing
        End If
    End Get
    Set(value As String)
        ' A Nothing reply address is ignored.
        If value Is Nothing Then Exit Property
        Dim previousValue = ItemModel.ReplyEmail
        If ChangePropertyValue(ItemModel.ReplyEmail, value, "ReplyEmail") Then
            RaisePropertyChanged("ReplyEmail")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("ReplyEmail", previousValue, True)
    End Set
End Property

''' <summary>
''' The language fallback for this key is "Reply Email".
''' </summary>
Public ReadOnly Property ReplyEmail_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("ReplyEmail", res) Then
            res = Language.GetLanguageString("ReplyEmail", "Reply Email")
        End If
        Return res
    End Get
End Property

Public ReadOnly Property ReplyEmail_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("ReplyEmail")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' A blank or unset reply address hides the field in View mode under
                    ' VisibleWhenModified.
                    If ReplyEmail = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter ReplyEmail".
''' </summary>
Public ReadOnly Property ReplyEmail_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("ReplyEmail")
        If res = "" Then
            res = "Enter ReplyEmail"
        End If
        Return res
    End Get
End Property

#End Region

#End Region

#Region "EnquiryTelNo"




#Region "EnquiryTelNo"
''' <summary>
''' MaxLength 20 on the editor attribute. The value is held as text, so any characters are accepted.
''' </summary>
<VSEditor("#Temp", "EnquiryTelNo", MaxLength:=20)>
Public Property EnquiryTelNo As String
    Get
        If Bootstrapper.isDesignMode Then
            Return "(EnquiryTelNo Value)"
        End If
        If (ItemModel IsNot Nothing) Then
            Return ItemModel.EnquiryTelNo
        Else
            Return Nothing
        End If
    End Get
    Set(value As String)
        ' A Nothing number is ignored.
        If value Is Nothing Then Exit Property
        Dim previousValue = ItemModel.EnquiryTelNo
        If ChangePropertyValue(ItemModel.EnquiryTelNo, value, "EnquiryTelNo") Then
            RaisePropertyChanged("EnquiryTelNo")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
            ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("EnquiryTelNo", previousValue, True)
    End Set
End Property

''' <summary>
''' The language fallback for this key is "Enquiry Tel No".
''' </summary>
Public ReadOnly Property EnquiryTelNo_Label As String
    Get
        Dim res As String = ""
        If Not UserGetLabelDsc("EnquiryTelNo", res) Then
            res = Language.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
        End If
        Return res
    End Get
End Property

Public ReadOnly Property EnquiryTelNo_Visible As Boolean
    Get
        Select Case UserCodeCheckVisibility("EnquiryTelNo")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.VisibleWhenModified
                If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    ' A blank or unset number hides the field in View mode under
                    ' VisibleWhenModified.
                    If EnquiryTelNo = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
        End Select
        Return False
    End Get
End Property

''' <summary>
''' An empty hook result gives "Enter EnquiryTelNo".
''' </summary>
Public ReadOnly Property EnquiryTelNo_ToolTip As String
    Get
        Dim res As String = UserDefinedToolTip("EnquiryTelNo")
        If res = "" Then
            res = "Enter EnquiryTelNo"
        End If
        Return res
    End Get
End Property

#End Region

#End Region

#End Region

#Region "FormWidth"
''' <summary>
''' A positive width from UserGetFormWidth wins. Zero or a negative value falls back to 800; for
''' example, a hook result of 0 gives 800 and 1024 gives 1024. The hook is called twice, and the
''' returned width comes from the second call.
''' </summary>
Public ReadOnly Property FormWidth As Integer
    Get
        If UserGetFormWidth() > 0 Then
            Return UserGetFormWidth()
        Else
            Return 800
        End If
    End Get
End Property
#End Region
#Region "FormHeight"
''' <summary>
''' Same rule as FormWidth with a default of 300. A hook result of 450 is used as is, while 0 or
''' less gives 300.
''' </summary>
Public ReadOnly Property FormHeight As Integer
    Get
        If UserGetFormHeight() > 0 Then
            Return UserGetFormHeight()
        Else
            Return 300
        End If
    End Get
End Property

#End Region


#Region "ParentContainerViewModel, ParentRecordCardViewModel"

''' <summary>
''' Delegates to the owning collection. It returns Nothing when no collection is set, which is the
''' case for every design-mode instance because the constructor does not store the collection there.
''' </summary>
Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get
        If ParentCollection Is Nothing Then
            Return Nothing
        Else
            Return ParentCollection.ParentRecordCardViewModel
        End If
    End Get
End Property

''' <summary>
''' Resolved through the collection in the same way, so it is also Nothing for design-mode
''' instances.
''' </summary>
Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
        If ParentCollection Is Nothing Then
            Return Nothing
        Else
            Return ParentCollection.ParentContainerViewModel
        End If
    End Get
End Property

#End Region


#End Region



#Region "CONSTRUCTOR"

    ''' <summary>
    ''' Outside design mode, the collection and attach flag are stored, and with Attach True the
    ''' instance appends itself to ParentCollection.vmList before initialisation runs. In that case
    ''' the collection must not be Nothing, since vmList is read from it. In design mode both
    ''' arguments are ignored.
    ''' </summary>
    Public Sub New(ParentCollection As CardSchedule_SelectDuePaymentsViewModelCollection, Attach As Boolean)
        If Not Bootstrapper.isDesignMode Then
            Me.ParentCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then Me.ParentCollection.vmList.Add(Me)
        End If
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' Initialisation starts on the first tab, sets the item type description, and builds the menu
    ''' toolbar only at run time, never in the designer.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0
        ItemTypeDsc = "CardSchedule_SelectDuePaymentss"
        If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()
    End Sub

#End Region

    ''' <summary>
    ''' Builds a sample instance for designers. A new collection and Attach True are passed, but
    ''' under design mode the constructor ignores both. A fresh empty model is then assigned so that
    ''' ItemModel is not Nothing. Outside design mode, the same call would register the instance in
    ''' the new collection's vmList.
    ''' </summary>
    Public Shared ReadOnly Property CardSchedule_SelectDuePaymentsViewModel_DesignMode As CardSchedule_SelectDuePaymentsViewModel
        Get
            Dim vm = New CardSchedule_SelectDuePaymentsViewModel(New CardSchedule_SelectDuePaymentsViewModelCollection(), True)
            Dim model As CardSchedule_SelectDuePaymentsModel = New Models.CardSchedule_SelectDuePaymentsModel()
            vm.ItemModel = model
            Return vm
        End Get
    End Property
End Class
