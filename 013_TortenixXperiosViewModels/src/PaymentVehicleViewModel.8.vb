Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy.DataProxy
Imports VelneNor.SDKCore


Partial Public Class PaymentVehicleViewModel
    Inherits ListModifyItemBaseViewModel


    ''' <summary>
    ''' Gets the Enter Payment Schedule Line 6 overriden property ToolTip in the PaymentVehicleModel
    ''' </summary>
    Public Shadows ReadOnly Property PaymentScheduleLine6_ToolTip() As String
        Get
            ' A user-defined tooltip wins. An empty result, including Nothing under VB string
            ' comparison, falls back to the language string keyed by the property name plus
            ' "_ToolTip", with the English text as its default.
            Dim returnvalue = UserDefinedToolTip(NameOf(PaymentScheduleLine6))
            If (returnvalue = "") Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(PaymentScheduleLine6) & "_ToolTip", "Enter Payment Schedule Line 6")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the PaymentScheduleLine7 overriden property in the PaymentVehicleModel
    ''' </summary>
    ''' <value>The Core pay schedule line item 7</value>
    ''' <returns>The Core pay schedule line item 7.</returns>
    <VSEditor("tblPaymentVehicle", "PaymentScheduleLine7")>
    Public Shadows Property PaymentScheduleLine7() As System.Guid?
        Get
            ' In Bootstrapper design mode the getter returns a fixed value before touching
            ' ItemModel, so it works with no item model loaded. That value also has HasValue True,
            ' so the checkbox reads as checked.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' With no item model the getter yields Nothing, and the setter below ignores
            ' assignments entirely.
            If ItemModel Is Nothing Then Return Nothing
            If Not ItemModel.PaymentScheduleLine7.HasValue Then
                Return Nothing
            Else
                Return ItemModel.PaymentScheduleLine7
            End If
        End Get
        Set(value As System.Guid?)
            'Set the actual property
            If ItemModel Is Nothing Then Exit Property
            ' This is read before ChangePropertyValue runs, so PropertyModified receives the value
            ' from before this assignment, not the new one.
            Dim oldvalue As System.Guid? = ItemModel.PaymentScheduleLine7
            ' Notifications fire only when ChangePropertyValue returns True.
            ' PaymentScheduleLine7_Visible is raised along with the value because, in Design view,
            ' its result depends on whether this line has a value.
            If ChangePropertyValue(ItemModel.PaymentScheduleLine7, value, NameOf(PaymentScheduleLine7)) Then
                RaisePropertyChanged(NameOf(PaymentScheduleLine7))
                RaisePropertyChanged(NameOf(PaymentScheduleLine7_Visible))
            End If
            ' Every step from here runs even when ChangePropertyValue reports no change. Assigning
            ' the current value therefore still marks the model and this item as modified, flags
            ' the parent collection when attached, and calls PropertyModified.
            ItemModel.MarkAsModified()

            ' A detached item has no parent collection to flag, so only its own Modified is set.
            ' The order keeps the parent flagged before this item's own change record is made.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of System.Guid?)(NameOf(PaymentScheduleLine7), oldvalue, True)
        End Set

    End Property

    ''' <summary>
    ''' Gets the Payment Schedule Line 7 label in the PaymentVehicleModel
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine7_Label() As String
        Get
            Dim returnvalue = ""
            ' UserGetLabelDsc fills returnvalue and returns True when a user label exists.
            ' Otherwise the language string keyed by the bare property name is used, with the
            ' English text as its default.
            If Not UserGetLabelDsc(NameOf(PaymentScheduleLine7), returnvalue) Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(PaymentScheduleLine7), "Payment Schedule Line 7")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets a value indicated whether the field is set or not
    ''' </summary>
    ''' <value><c>true</c> if this instance has value; otherwise, <c>false</c>.</value>
    Public Shadows Property PaymentScheduleLine7_IsChecked() As Boolean
        Get
            ' The checkbox state is not stored anywhere. It is checked exactly when the line holds
            ' a value, and it follows any change to PaymentScheduleLine7.
            Return PaymentScheduleLine7.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state is captured before the assignment below, so PropertyModified
            ' records the state as it was.
            Dim oldvalue = PaymentScheduleLine7.HasValue
            If Not value Then
                PaymentScheduleLine7 = Nothing
            Else
                ' Ticking keeps the stored link; only an empty box stays empty.
                If Not PaymentScheduleLine7.HasValue Then PaymentScheduleLine7 = Nothing
            End If
            ' These notifications are raised on every checkbox assignment, unlike the value
            ' setter's, which fire only on a reported change.
            RaisePropertyChanged(NameOf(PaymentScheduleLine7_IsChecked))
            RaisePropertyChanged(NameOf(PaymentScheduleLine7_Visible))
            ' The checkbox change is logged under its own property name, in addition to any entry
            ' the PaymentScheduleLine7 setter records.
            PropertyModified(Of Boolean)(NameOf(PaymentScheduleLine7_IsChecked), oldvalue, True)
        End Set
    End Property

    ''' <summary>
    ''' Gets the PaymentScheduleLine7_Visible Property
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine7_Visible() As Boolean
        Get
            'hide/show logic can be determined here or from the IsVisible/IsHidden CodeEditor rules
            'if the hide/show is set in the codeeditor, it will disable the VSLogic
            Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine7))
                ' A Hide or Show result from the user visibility rules decides the outcome
                ' outright, and the view-mode logic below runs only for Notspecified.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode Design is distinct from Bootstrapper.IsDesignMode. In Design view
                    ' an empty line is hidden, and in every other view mode the field is shown.
                    If ViewMode = ViewModeEnum.Design Then
                        If PaymentScheduleLine7.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                ' Any enum result other than Hide, Show or Notspecified hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the PaymentScheduleLine7_ToolTip Property
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine7_ToolTip() As String
        Get
            Dim returnvalue = UserDefinedToolTip(NameOf(PaymentScheduleLine7))
            If (returnvalue = "") Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(PaymentScheduleLine7) & "_ToolTip", "Enter Payment Schedule Line 7")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the PaymentScheduleLine8 overriden property in the PaymentVehicleModel
    ''' </summary>
    ''' <value>The Core pay schedule line item 8</value>
    ''' <returns>The Core pay schedule line item 8.</returns>
    <VSEditor("tblPaymentVehicle", "PaymentScheduleLine8")>
    Public Shadows Property PaymentScheduleLine8() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then Return Nothing
            If Not ItemModel.PaymentScheduleLine8.HasValue Then
                Return Nothing
            Else
                Return ItemModel.PaymentScheduleLine8
            End If
        End Get
        Set(value As System.Guid?)
            'Set the actual property
            If ItemModel Is Nothing Then Exit Property
            Dim oldvalue As System.Guid? = ItemModel.PaymentScheduleLine8
            ' Same rules as PaymentScheduleLine7: the old value is read first, notifications fire
            ' only on a reported change, and the modified flags are set regardless.
            If ChangePropertyValue(ItemModel.PaymentScheduleLine8, value, NameOf(PaymentScheduleLine8)) Then
                RaisePropertyChanged(NameOf(PaymentScheduleLine8))
                RaisePropertyChanged(NameOf(PaymentScheduleLine8_Visible))
            End If
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of System.Guid?)(NameOf(PaymentScheduleLine8), oldvalue, True)
        End Set

    End Property

    ''' <summary>
    ''' Gets the Payment Schedule Line 8 label in the PaymentVehicleModel
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine8_Label() As String
        Get
            Dim returnvalue = ""
            If Not UserGetLabelDsc(NameOf(PaymentScheduleLine8), returnvalue) Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(PaymentScheduleLine8), "Payment Schedule Line 8")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets a value indicated whether the field is set or not
    ''' </summary>
    ''' <value><c>true</c> if this instance has value; otherwise, <c>false</c>.</value>
    Public Shadows Property PaymentScheduleLine8_IsChecked() As Boolean
        Get
            Return PaymentScheduleLine8.HasValue
        End Get
        Set(value As Boolean)
            Dim oldvalue = PaymentScheduleLine8.HasValue
            If Not value Then
                PaymentScheduleLine8 = Nothing
            Else
                ' Ticking keeps the stored link; only an empty box stays empty.
                If Not PaymentScheduleLine8.HasValue Then PaymentScheduleLine8 = Nothing
            End If
            RaisePropertyChanged(NameOf(PaymentScheduleLine8_IsChecked))
            RaisePropertyChanged(NameOf(PaymentScheduleLine8_Visible))
            PropertyModified(Of Boolean)(NameOf(PaymentScheduleLine8_IsChecked), oldvalue, True)
        End Set
    End Property

    ''' <summary>
    ''' Gets the PaymentScheduleLine8_Visible Property
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine8_Visible() As Boolean
        Get
            'hide/show logic can be determined here or from the IsVisible/IsHidden CodeEditor rules
            'if the hide/show is set in the codeeditor, it will disable the VSLogic
            Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine8))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Design Then
                        If PaymentScheduleLine8.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the PaymentScheduleLine8_ToolTip Property
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine8_ToolTip() As String
        Get
            Dim returnvalue = UserDefinedToolTip(NameOf(PaymentScheduleLine8))
            If (returnvalue = "") Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(PaymentScheduleLine8) & "_ToolTip", "Enter Payment Schedule Line 8")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the PaymentScheduleLine9 overriden property in the PaymentVehicleModel
    ''' </summary>
    ''' <value>The Core pay schedule line item 9</value>
    ''' <returns>The Core pay schedule line item 9.</returns>
    <VSEditor("tblPaymentVehicle", "PaymentScheduleLine9")>
    Public Shadows Property PaymentScheduleLine9() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then Return Nothing
            If Not ItemModel.PaymentScheduleLine9.HasValue Then
                Return Nothing
            Else
                Return ItemModel.PaymentScheduleLine9
            End If
        End Get
        Set(value As System.Guid?)
            'Set the actual property
            If ItemModel Is Nothing Then Exit Property
            Dim oldvalue As System.Guid? = ItemModel.PaymentScheduleLine9
            ' Same rules as PaymentScheduleLine7: PaymentScheduleLine9_Visible is raised with the
            ' value because Design view hides an empty line.
            If ChangePropertyValue(ItemModel.PaymentScheduleLine9, value, NameOf(PaymentScheduleLine9)) Then
                RaisePropertyChanged(NameOf(PaymentScheduleLine9))
                RaisePropertyChanged(NameOf(PaymentScheduleLine9_Visible))
            End If
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of System.Guid?)(NameOf(PaymentScheduleLine9), oldvalue, True)
        End Set

    End Property

    ''' <summary>
    ''' Gets the Payment Schedule Line 9 label in the PaymentVehicleModel
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine9_Label() As String
        Get
            Dim returnvalue = ""
            If Not UserGetLabelDsc(NameOf(PaymentScheduleLine9), returnvalue) Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(PaymentScheduleLine9), "Payment Schedule Line 9")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets a value indicated whether the field is set or not
    ''' </summary>
    ''' <value><c>true</c> if this instance has value; otherwise, <c>false</c>.</value>
    Public Shadows Property PaymentScheduleLine9_IsChecked() As Boolean
        Get
            Return PaymentScheduleLine9.HasValue
        End Get
        Set(value As Boolean)
            Dim oldvalue = PaymentScheduleLine9.HasValue
            If Not value Then
                PaymentScheduleLine9 = Nothing
            Else
                ' Ticking keeps the stored link; only an empty box stays empty.
                If Not PaymentScheduleLine9.HasValue Then PaymentScheduleLine9 = Nothing
            End If
            RaisePropertyChanged(NameOf(PaymentScheduleLine9_IsChecked))
            RaisePropertyChanged(NameOf(PaymentScheduleLine9_Visible))
            PropertyModified(Of Boolean)(NameOf(PaymentScheduleLine9_IsChecked), oldvalue, True)
        End Set
    End Property

    ''' <summary>
    ''' Gets the PaymentScheduleLine9_Visible Property
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine9_Visible() As Boolean
        Get
            'hide/show logic can be determined here or from the IsVisible/IsHidden CodeEditor rules
            'if the hide/show is set in the codeeditor, it will disable the VSLogic
            Select Case UserCodeCheckVisibility(NameOf(PaymentScheduleLine9))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Design Then
                        If PaymentScheduleLine9.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the PaymentScheduleLine9_ToolTip Property
    ''' </summary>
    Public ReadOnly Property PaymentScheduleLine9_ToolTip() As String
        Get
            Dim returnvalue = UserDefinedToolTip(NameOf(PaymentScheduleLine9))
            If (returnvalue = "") Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(PaymentScheduleLine9) & "_ToolTip", "Enter Payment Schedule Line 9")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the PaymentTransaction overriden property in the PaymentVehicleModel
    ''' </summary>
    ''' <value>The Core transaction number</value>
    ''' <returns>The Core transaction number.</returns>
    <VSEditor("tblPaymentVehicle", "PaymentTransaction")>
    Public Shadows Property PaymentTransaction() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel Is Nothing Then Return Nothing
            If Not ItemModel.PaymentTransaction.HasValue Then
                Return Nothing
            Else
                Return ItemModel.PaymentTransaction
            End If
        End Get
        Set(value As System.Guid?)
            'Set the actual property
            If ItemModel Is Nothing Then Exit Property
            Dim oldvalue As System.Guid? = ItemModel.PaymentTransaction
            ' PaymentTransaction_Visible depends on HasValue in Design view, so it is raised
            ' together with the value.
            If ChangePropertyValue(ItemModel.PaymentTransaction, value, NameOf(PaymentTransaction)) Then
                RaisePropertyChanged(NameOf(PaymentTransaction))
                RaisePropertyChanged(NameOf(PaymentTransaction_Visible))
            End If
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of System.Guid?)(NameOf(PaymentTransaction), oldvalue, True)
        End Set

    End Property

    ''' <summary>
    ''' Gets the PaymentTransaction label in the PaymentVehicleModel
    ''' </summary>
    Public ReadOnly Property PaymentTransaction_Label() As String
        Get
            Dim returnvalue = ""
            If Not UserGetLabelDsc(NameOf(PaymentTransaction), returnvalue) Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(PaymentTransaction), "Payment Transaction")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets a value indicated whether the field is set or not
    ''' </summary>
    ''' <value><c>true</c> if this instance has value; otherwise, <c>false</c>.</value>
    Public Shadows Property PaymentTransaction_IsChecked() As Boolean
        Get
            Return PaymentTransaction.HasValue
        End Get
        Set(value As Boolean)
            Dim oldvalue = PaymentTransaction.HasValue
            If Not value Then
                PaymentTransaction = Nothing
            Else
                ' Ticking keeps the stored link; only an empty box stays empty.
                If Not PaymentTransaction.HasValue Then PaymentTransaction = Nothing
            End If
            RaisePropertyChanged(NameOf(PaymentTransaction_IsChecked))
            RaisePropertyChanged(NameOf(PaymentTransaction_Visible))
            PropertyModified(Of Boolean)(NameOf(PaymentTransaction_IsChecked), oldvalue, True)
        End Set
    End Property

    ''' <summary>
    ''' Gets the PaymentTransaction_Visible Property
    ''' </summary>
    Public ReadOnly Property PaymentTransaction_Visible() As Boolean
        Get
            'hide/show logic can be determined here or from the IsVisible/IsHidden CodeEditor rules
            'if the hide/show is set in the codeeditor, it will disable the VSLogic
            Select Case UserCodeCheckVisibility(NameOf(PaymentTransaction))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Design Then
                        If PaymentTransaction.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the PaymentTransaction_ToolTip Property
    ''' </summary>
    Public ReadOnly Property PaymentTransaction_ToolTip() As String
        Get
            Dim returnvalue = UserDefinedToolTip(NameOf(PaymentTransaction))
            If (returnvalue = "") Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(PaymentTransaction) & "_ToolTip", "Enter Payment Transaction")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the PaymentTransactionRef overriden property in the PaymentVehicleModel
    ''' </summary>
    ''' <value>Payment Transaction Reference from the provider</value>
    ''' <returns>Payment Transaction Reference from the provider.</returns>
    <VSEditor("tblPaymentVehicle", "PaymentTransactionRef", MaxLength:=100)>
    Public Shadows Property PaymentTransactionRef() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(" & NameOf(PaymentTransactionRef) & " Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PaymentTransactionRef
        End Get
        Set(value As String)
            'Set the actual property
            If ItemModel Is Nothing OrElse value Is Nothing Then Exit Property
            ' Only a non-Nothing value gets this far. Assigning Nothing to PaymentTransactionRef
            ' is dropped silently, with no modified flag and no PropertyModified call, so clearing
            ' it takes an empty string. The 100-character MaxLength in the VSEditor attribute is
            ' not checked in this setter.
            Dim oldvalue As String = ItemModel.PaymentTransactionRef
            If ChangePropertyValue(ItemModel.PaymentTransactionRef, value, NameOf(PaymentTransactionRef)) Then RaisePropertyChanged(NameOf(PaymentTransactionRef))
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)(NameOf(PaymentTransactionRef), oldvalue, True)
        End Set

    End Property

    ''' <summary>
    ''' Gets the PaymentTransactionRef label in the PaymentVehicleModel
    ''' </summary>
    Public ReadOnly Property PaymentTransactionRef_Label() As String
        Get
            Dim returnvalue = ""
            If Not UserGetLabelDsc(NameOf(PaymentTransactionRef), returnvalue) Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(PaymentTransactionRef), "Payment Transaction Ref")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets the PaymentTransactionRef_Visible Property
    ''' </summary>
    Public ReadOnly Property PaymentTransactionRef_Visible() As Boolean
        Get
            'hide/show logic can be determined here or from the IsVisible/IsHidden CodeEditor rules
            'if the hide/show is set in the codeeditor, it will disable the VSLogic
            Select Case UserCodeCheckVisibility(NameOf(PaymentTransactionRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Design Then
                        ' VB's = operator on strings treats Nothing as equal to "", so both a
                        ' missing and an empty reference hide the field in Design view.
                        If PaymentTransactionRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the PaymentTransactionRef_ToolTip Property
    ''' </summary>
    Public ReadOnly Property PaymentTransactionRef_ToolTip() As String
        Get
            Dim returnvalue = UserDefinedToolTip(NameOf(PaymentTransactionRef))
            If (returnvalue = "") Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(PaymentTransactionRef) & "_ToolTip", "Enter Payment Transaction Ref")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the PaymentVehicle overriden property in the PaymentVehicleModel
    ''' </summary>
    ''' <value>Payment Vehicle</value>
    ''' <returns>Payment Vehicle.</returns>
    <VSEditor("tblPaymentVehicle", "PaymentVehicle")>
    Public Shadows Property PaymentVehicle() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' PaymentVehicle is a non-nullable Guid, so Return Nothing yields the Guid default
            ' value rather than a null. Callers cannot tell a missing item model from that value.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PaymentVehicle
        End Get
        Set(value As System.Guid)
            'Set the actual property
            If ItemModel Is Nothing Then Exit Property
            Dim oldvalue As System.Guid = ItemModel.PaymentVehicle
            ' A non-nullable Guid cannot be cleared through this setter, and PaymentVehicle has no
            ' checkbox property.
            If ChangePropertyValue(ItemModel.PaymentVehicle, value, NameOf(PaymentVehicle)) Then RaisePropertyChanged(NameOf(PaymentVehicle))
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of System.Guid)(NameOf(PaymentVehicle), oldvalue, True)
        End Set

    End Property

    ''' <summary>
    ''' Gets the PaymentVehicle label in the PaymentVehicleModel
    ''' </summary>
    Public ReadOnly Property PaymentVehicle_Label() As String
        Get
            Dim returnvalue = ""
            If Not UserGetLabelDsc(NameOf(PaymentVehicle), returnvalue) Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(PaymentVehicle), "Payment Vehicle")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets the PaymentVehicle_Visible Property
    ''' </summary>
    Public ReadOnly Property PaymentVehicle_Visible() As Boolean
        Get
            'hide/show logic can be determined here or from the IsVisible/IsHidden CodeEditor rules
            'if the hide/show is set in the codeeditor, it will disable the VSLogic
            Select Case UserCodeCheckVisibility(NameOf(PaymentVehicle))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both view-mode branches show the field, so with no user rule PaymentVehicle
                    ' is always visible. Only a Hide result or an unexpected enum value hides it.
                    If ViewMode = ViewModeEnum.Design Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the PaymentVehicle_ToolTip Property
    ''' </summary>
    Public ReadOnly Property PaymentVehicle_ToolTip() As String
        Get
            Dim returnvalue = UserDefinedToolTip(NameOf(PaymentVehicle))
            If (returnvalue = "") Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(PaymentVehicle) & "_ToolTip", "Enter Payment Vehicle")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the PaymentVehicleType overriden property in the PaymentVehicleModel
    ''' </summary>
    ''' <value>Payment type Aspect ID</value>
    ''' <returns>Payment type Aspect ID.</returns>
    <VSEditor("tblPaymentVehicle", "PaymentVehicleType")>
    Public Shadows Property PaymentVehicleType() As Int32
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' Nothing converts to 0 for an Int32, so a missing item model reads as type 0.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.PaymentVehicleType
        End Get
        Set(value As Int32)
            'Set the actual property
            If ItemModel Is Nothing Then Exit Property
            Dim oldvalue As Int32 = ItemModel.PaymentVehicleType
            ' Only the PaymentVehicleType notification is raised here. PaymentVehicleType_Visible
            ' is recomputed only when something else asks for it.
            If ChangePropertyValue(ItemModel.PaymentVehicleType, value, NameOf(PaymentVehicleType)) Then RaisePropertyChanged(NameOf(PaymentVehicleType))
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Int32)(NameOf(PaymentVehicleType), oldvalue, True)
        End Set

    End Property

    ''' <summary>
    ''' Gets the PaymentVehicleType label in the PaymentVehicleModel
    ''' </summary>
    Public ReadOnly Property PaymentVehicleType_Label() As String
        Get
            Dim returnvalue = ""
            If Not UserGetLabelDsc(NameOf(PaymentVehicleType), returnvalue) Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(PaymentVehicleType), "Payment Vehicle Type")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets the PaymentVehicleType_Visible Property
    ''' </summary>
    Public ReadOnly Property PaymentVehicleType_Visible() As Boolean
        Get
            'hide/show logic can be determined here or from the IsVisible/IsHidden CodeEditor rules
            'if the hide/show is set in the codeeditor, it will disable the VSLogic
            Select Case UserCodeCheckVisibility(NameOf(PaymentVehicleType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Design Then
                        ' Comparing an Int32 with Nothing tests for 0, so type 0 hides the field
                        ' in Design view.
                        If PaymentVehicleType = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the PaymentVehicleType_ToolTip Property
    ''' </summary>
    Public ReadOnly Property PaymentVehicleType_ToolTip() As String
        Get
            Dim returnvalue = UserDefinedToolTip(NameOf(PaymentVehicleType))
            If (returnvalue = "") Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(PaymentVehicleType) & "_ToolTip", "Enter Payment Vehicle Type")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets the ProcessedDate_Formatted Property
    ''' </summary>
    ''' <returns>The ProcessedDate formatted.</returns>
    Public ReadOnly Property ProcessedDate_Formatted() As String
        Get
            Dim returnvalue = ""
            ' When UserGetFormattedValue returns True, the text it placed in returnvalue is used
            ' and the built-in format is skipped.
            If Not UserGetFormattedValue(NameOf(ProcessedDate), returnvalue) Then
                ' The date is formatted as dd-MMM-yy in the current UI culture, so the month
                ' abbreviation follows the UI language. In an English culture, the design-mode
                ' date 01-Jan-2000 shows as "01-Jan-00". When there is no date, the result stays
                ' an empty string.
                If ProcessedDate.HasValue Then returnvalue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProcessedDate)
            End If
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets and sets the ProcessedDate overriden property in the PaymentVehicleModel
    ''' </summary>
    ''' <value>The date the transaction was procesed by the provider</value>
    ''' <returns>The date the transaction was procesed by the provider.</returns>
    ''' <value>The date the transaction was procesed by the provider</value>
    ''' <returns>The date the transaction was procesed by the provider.</returns>
    <VSEditor("tblPaymentVehicle", "ProcessedDate")>
    Public Shadows Property ProcessedDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this text according to the current culture settings.
                Return CDate("01-Jan-2000")
            End If

            If ItemModel Is Nothing Then Return Nothing
            If Not ItemModel.ProcessedDate.HasValue Then
                Return Nothing
            Else
                Return ItemModel.ProcessedDate
            End If
        End Get
        Set(value As Date?)
            'Set the actual property
            If ItemModel Is Nothing Then Exit Property
            Dim oldvalue As Date? = ItemModel.ProcessedDate
            ' ProcessedDate_Formatted and ProcessedDate_Visible are both derived from
            ' ProcessedDate, so they are raised with it whenever the date changes.
            If ChangePropertyValue(ItemModel.ProcessedDate, value, NameOf(ProcessedDate)) Then
                RaisePropertyChanged(NameOf(ProcessedDate))
                RaisePropertyChanged(NameOf(ProcessedDate_Formatted))
                RaisePropertyChanged(NameOf(ProcessedDate_Visible))
            End If
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Date?)(NameOf(ProcessedDate), oldvalue, True)
        End Set

    End Property

    ''' <summary>
    ''' Gets the ProcessedDate label in the PaymentVehicleModel
    ''' </summary>
    Public ReadOnly Property ProcessedDate_Label() As String
        Get
            Dim returnvalue = ""
            If Not UserGetLabelDsc(NameOf(ProcessedDate), returnvalue) Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(ProcessedDate), "Processed Date")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets a value indicated whether the field is set or not
    ''' </summary>
    ''' <value><c>true</c> if this instance has value; otherwise, <c>false</c>.</value>
    Public Shadows Property ProcessedDate_IsChecked() As Boolean
        Get
            ' The checkbox is checked exactly when a processed date exists. In Bootstrapper design
            ' mode this is always true, because the getter returns a fixed date.
            Return ProcessedDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldvalue = ProcessedDate.HasValue
            If value Then
                ' Checking the box sets today's local date with the time part cleared, and
                ' unchecking clears the date. Both paths go through the ProcessedDate setter, so
                ' the model and item are marked modified either way.
                ProcessedDate = Date.Now.Date
            Else
                ProcessedDate = Nothing
            End If
            ' The ProcessedDate setter already raises ProcessedDate_Visible when the date changes.
            ' These two notifications fire on every checkbox assignment, whether or not the date
            ' changed.
            RaisePropertyChanged(NameOf(ProcessedDate_IsChecked))
            RaisePropertyChanged(NameOf(ProcessedDate_Visible))
            ' The checkbox change is recorded under its own name with the prior checked state,
            ' separately from the ProcessedDate entry the value setter records.
            PropertyModified(Of Boolean)(NameOf(ProcessedDate_IsChecked), oldvalue, True)
        End Set
    End Property

    ''' <summary>
    ''' Gets the ProcessedDate_Visible Property
    ''' </summary>
    Public ReadOnly Property ProcessedDate_Visible() As Boolean
        Get
            'hide/show logic can be determined here or from the IsVisible/IsHidden CodeEditor rules
            'if the hide/show is set in the codeeditor, it will disable the VSLogic
            Select Case UserCodeCheckVisibility(NameOf(ProcessedDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Design Then
                        ' In Design view a missing processed date hides the field, and in other
                        ' view modes it is always shown.
                        If ProcessedDate.HasValue Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the ProcessedDate_ToolTip Property
    ''' </summary>
    Public ReadOnly Property ProcessedDate_ToolTip() As String
        Get
            Dim returnvalue = UserDefinedToolTip(NameOf(ProcessedDate))
            If (returnvalue = "") Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(ProcessedDate) & "_ToolTip", "Enter Processed Date")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Provider overriden property in the PaymentVehicleModel
    ''' </summary>
    ''' <value>The provider that processed the payment</value>
    ''' <returns>The provider that processed the payment.</returns>
    <VSEditor("tblPaymentVehicle", "Provider", MaxLength:=50)>
    Public Shadows Property Provider() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(" & NameOf(Provider) & " Value)"
            End If

            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Provider
        End Get
        Set(value As String)
            'Set the actual property
            If ItemModel Is Nothing OrElse value Is Nothing Then Exit Property
            ' As with PaymentTransactionRef, an assignment of Nothing never reaches this line and
            ' marks nothing modified. The 50-character MaxLength in the VSEditor attribute is not
            ' checked here.
            Dim oldvalue As String = ItemModel.Provider
            If ChangePropertyValue(ItemModel.Provider, value, NameOf(Provider)) Then RaisePropertyChanged(NameOf(Provider))
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of String)(NameOf(Provider), oldvalue, True)
        End Set

    End Property

    ''' <summary>
    ''' Gets the Provider label in the PaymentVehicleModel
    ''' </summary>
    Public ReadOnly Property Provider_Label() As String
        Get
            Dim returnvalue = ""
            If Not UserGetLabelDsc(NameOf(Provider), returnvalue) Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(Provider), "Provider")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets the Provider_Visible Property
    ''' </summary>
    Public ReadOnly Property Provider_Visible() As Boolean
        Get
            'hide/show logic can be determined here or from the IsVisible/IsHidden CodeEditor rules
            'if the hide/show is set in the codeeditor, it will disable the VSLogic
            Select Case UserCodeCheckVisibility(NameOf(Provider))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Design Then
                        ' Nothing and "" both count as empty here, so either hides Provider in
                        ' Design view.
                        If Provider = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gets the Provider_ToolTip Property
    ''' </summary>
    Public ReadOnly Property Provider_ToolTip() As String
        Get
            Dim returnvalue = UserDefinedToolTip(NameOf(Provider))
            If (returnvalue = "") Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(Provider) & "_ToolTip", "Enter Provider")
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets the RemissionAmt_Formatted Property
    ''' </summary>
    ''' <returns>The RemissionAmt formatted.</returns>
    Public ReadOnly Property RemissionAmt_Formatted() As String
        Get
            Dim returnvalue = ""
            If Not UserGetFormattedValue(NameOf(RemissionAmt), returnvalue) Then
                ' "{0:c}" with no format provider uses the current culture, not the current UI
                ' culture that ProcessedDate_Formatted uses, so symbol, separators and decimals
                ' follow regional settings. Under en-US, 1234.5 shows as "$1,234.50". Unlike the
                ' date, a zero amount is still formatted rather than left empty.
                returnvalue = String.Format("{0:c}", RemissionAmt)
            End If
            Return returnvalue
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the RemissionAmt overriden property in the PaymentVehicleModel
    ''' </summary>
    ''' <value>The amount the bill is reduced by</value>
    ''' <returns>The amount the bill is reduced by.</returns>
    ''' <value>The amount the bill is reduced by</value>
    ''' <returns>The amount the bill is reduced by.</returns>
    <VSEditor("tblPaymentVehicle", "RemissionAmt")>
    Public Shadows Property RemissionAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If

            ' Nothing converts to the Decimal default, so a missing item model reads as an amount
            ' of 0.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.RemissionAmt
        End Get
        Set(value As Decimal)
            'Set the actual property
            If ItemModel Is Nothing Then Exit Property
            Dim oldvalue As Decimal = ItemModel.RemissionAmt
            ' RemissionAmt_Formatted is derived from the amount and is raised with it. No
            ' visibility notification is raised here.
            If ChangePropertyValue(ItemModel.RemissionAmt, value, NameOf(RemissionAmt)) Then
                RaisePropertyChanged(NameOf(RemissionAmt))
                RaisePropertyChanged(NameOf(RemissionAmt_Formatted))
            End If
            ItemModel.MarkAsModified()

            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Decimal)(NameOf(RemissionAmt), oldvalue, True)
        End Set

    End Property

    ''' <summary>
    ''' Gets the RemissionAmt label in the PaymentVehicleModel
    ''' </summary>
    Public ReadOnly Property RemissionAmt_Label() As String
        Get
            Dim returnvalue = ""
            If Not UserGetLabelDsc(NameOf(RemissionAmt), returnvalue) Then returnvalue = XperiosLanguage.GetLanguageString(NameOf(RemissionAmt), "Remission Amt")
            Return returnvalue
        End Get
    End Property


End Class 'PaymentVehicleViewModel
