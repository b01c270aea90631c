Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore

Public Class AuditionApplicant_SelectForOfferViewModel
    Inherits ListItemBaseViewModel

    Public Sub New(ByVal ParentCollection As AuditionApplicant_SelectForOfferViewModelCollection, ByVal Attach As Boolean)
        MyBase.New()
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach = True Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ItemTypeDsc = "AuditionApplicant_SelectForOffers"
        Me.InitialiseViewModel()
    End Sub

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property ParentCollection() As AuditionApplicant_SelectForOfferViewModelCollection
        Get
            Return DirectCast(Me.ParentListCollection, AuditionApplicant_SelectForOfferViewModelCollection)
        End Get
    End Property

    Public Overloads Property ItemModel As AuditionApplicant_SelectForOfferModel
        Get
            Return CType(Me.ItemModelBase, AuditionApplicant_SelectForOfferModel)
        End Get
        Set(value As AuditionApplicant_SelectForOfferModel)
            Me.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblAudition", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AuditionDsc Value)" 'string sample
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.ActivityDsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing AndAlso ItemModel Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.ActivityDsc
                If Me.ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") Then
                    Me.RaisePropertyChanged("ActivityDsc")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("ActivityDsc", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ActivityDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If Me.ActivityDsc = "" Then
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
    Public ReadOnly Property ActivityDsc_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("AuditionDsc")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("ActivityDsc_ToolTip", "Enter Activity")
            End If
            Return TTDsc
        End Get
    End Property

    <VSEditor("", "ApplicantsRequireApproval")>
    Public Property ApplicantsRequireApproval() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.ApplicantsRequireApproval
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel Is Nothing = False Then
                Dim PreviousValue As Boolean = ItemModel.ApplicantsRequireApproval
                If Me.ChangePropertyValue(ItemModel.ApplicantsRequireApproval, value, "ApplicantsRequireApproval") Then
                    Me.RaisePropertyChanged("ApplicantsRequireApproval")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("ApplicantsRequireApproval", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ApplicantsRequireApproval_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ApplicantsRequireApproval", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ApplicantsRequireApproval_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicantsRequireApproval")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ApplicantsRequireApproval_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("ApplicantsRequireApproval")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval_ToolTip", "Enter Applicants Require Approval")
            End If
            Return TTDsc
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "ApplicationRef", MaxLength:=20)>
    Public Property ApplicationRef() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationRef Value)" 'string sample
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.ApplicationRef
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing AndAlso ItemModel Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.ApplicationRef
                If Me.ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then
                    Me.RaisePropertyChanged("ApplicationRef")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("ApplicationRef", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ApplicationRef_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ApplicationRef", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If Me.ApplicationRef = "" Then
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
    Public ReadOnly Property ApplicationRef_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("ApplicationRef")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("ApplicationRef_ToolTip", "Enter Application Ref")
            End If
            Return TTDsc
        End Get
    End Property

    <VSEditor("", "Bursary1Dsc", MaxLength:=50)>
    Public Property Bursary1Dsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Bursary1Dsc Value)" 'string sample
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.Bursary1Dsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing AndAlso ItemModel Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.Bursary1Dsc
                If Me.ChangePropertyValue(ItemModel.Bursary1Dsc, value, "Bursary1Dsc") Then
                    Me.RaisePropertyChanged("Bursary1Dsc")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Bursary1Dsc", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Bursary1Dsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Bursary1Dsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Bursary1Dsc", "Bursary 1")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Bursary1Dsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1Dsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If Me.Bursary1Dsc = "" Then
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
    Public ReadOnly Property Bursary1Dsc_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("Bursary1Dsc")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("Bursary1Dsc_ToolTip", "Enter Bursary 1")
            End If
            Return TTDsc
        End Get
    End Property

    <VSEditor("", "Bursary2Dsc", MaxLength:=50)>
    Public Property Bursary2Dsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Bursary2Dsc Value)" 'string sample
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.Bursary2Dsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing AndAlso ItemModel Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.Bursary2Dsc
                If Me.ChangePropertyValue(ItemModel.Bursary2Dsc, value, "Bursary2Dsc") Then
                    Me.RaisePropertyChanged("Bursary2Dsc")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Bursary2Dsc", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Bursary2Dsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Bursary2Dsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Bursary2Dsc", "Bursary 2")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Bursary2Dsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2Dsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If Me.Bursary2Dsc = "" Then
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
    Public ReadOnly Property Bursary2Dsc_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("Bursary2Dsc")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("Bursary2Dsc_ToolTip", "Enter Bursary 2")
            End If
            Return TTDsc
        End Get
    End Property

    <VSEditor("", "Capacity")>
    Public Property Capacity() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.Capacity
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel Is Nothing = False Then
                Dim PreviousValue As Integer = ItemModel.Capacity
                If Me.ChangePropertyValue(ItemModel.Capacity, value, "Capacity") Then
                    Me.RaisePropertyChanged("Capacity")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Capacity", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Capacity_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Capacity", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Capacity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Capacity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If Me.Capacity = 0 Then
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
    Public ReadOnly Property Capacity_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("Capacity")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("Capacity_ToolTip", "Enter Capacity")
            End If
            Return TTDsc
        End Get
    End Property

    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("Cost", FormattedValue) Then
                FormattedValue = String.Format("{0:c}", Cost)
            End If
            Return FormattedValue
        End Get
    End Property
    <VSEditor("tblAudition", "Cost")>
    Public Property Cost() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.Cost
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Decimal)
            If ItemModel Is Nothing = False Then
                Dim PreviousValue As Decimal = ItemModel.Cost
                If Me.ChangePropertyValue(ItemModel.Cost, value, "Cost") Then
                    Me.RaisePropertyChanged("Cost")
                    Me.RaisePropertyChanged("Cost_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Cost", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Cost_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Cost", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If Me.Cost = 0 Then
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
    Public ReadOnly Property Cost_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("Cost")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("Cost_ToolTip", "Enter Cost")
            End If
            Return TTDsc
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "Debtor")>
    Public Property Debtor() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel Is Nothing = False Then
                If ItemModel.Debtor.HasValue Then
                    Return ItemModel.Debtor.Value
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel Is Nothing = False Then
                Dim PreviousValue As Guid? = ItemModel.Debtor
                If Me.ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                    Me.RaisePropertyChanged("Debtor")
                    Me.RaisePropertyChanged("Debtor_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Debtor", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Debtor_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Debtor", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return LabelDsc
        End Get
    End Property
    Public Property Debtor_IsChecked As Boolean
        Get
            Return Me.Debtor.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim PreviousValue = Me.Debtor.HasValue
            If value = False Then
                Me.Debtor = Nothing
            End If
            Me.RaisePropertyChanged("Debtor_IsChecked")
            Me.RaisePropertyChanged("Debtor_Visible")
            Me.PropertyModified("Debtor_IsChecked", PreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If Me.Debtor.HasValue = False Then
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
    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("Debtor")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            End If
            Return TTDsc
        End Get
    End Property

    <VSEditor("", "Deposit")>
    Public Property Deposit() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.Deposit
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel Is Nothing = False Then
                Dim PreviousValue As Integer = ItemModel.Deposit
                If Me.ChangePropertyValue(ItemModel.Deposit, value, "Deposit") Then
                    Me.RaisePropertyChanged("Deposit")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Deposit", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Deposit_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Deposit", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Deposit", "Deposit")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Deposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Deposit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If Me.Deposit = 0 Then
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
    Public ReadOnly Property Deposit_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("Deposit")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("Deposit_ToolTip", "Enter Deposit")
            End If
            Return TTDsc
        End Get
    End Property

    <VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)>
    Public Property DiscountCode() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountCode Value)" 'string sample
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.DiscountCode
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing AndAlso ItemModel Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.DiscountCode
                If Me.ChangePropertyValue(ItemModel.DiscountCode, value, "DiscountCode") Then
                    Me.RaisePropertyChanged("DiscountCode")
                    Me.RaisePropertyChanged("DiscountCode_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("DiscountCode", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DiscountCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("DiscountCode", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DiscountCode", "Discount Code")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property DiscountCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If Me.DiscountCode = "" Then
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
    Public ReadOnly Property DiscountCode_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("DiscountCode")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("DiscountCode_ToolTip", "Enter Discount Code")
            End If
            Return TTDsc
        End Get
    End Property

    <VSEditor("", "DiscountCodeDsc", MaxLength:=255)>
    Public Property DiscountCodeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountCodeDsc Value)" 'string sample
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.DiscountCodeDsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing AndAlso ItemModel Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.DiscountCodeDsc
                If Me.ChangePropertyValue(ItemModel.DiscountCodeDsc, value, "DiscountCodeDsc") Then
                    Me.RaisePropertyChanged("DiscountCodeDsc")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("DiscountCodeDsc", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DiscountCodeDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("DiscountCodeDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property DiscountCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If Me.DiscountCodeDsc = "" Then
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
    Public ReadOnly Property DiscountCodeDsc_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("DiscountCodeDsc")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("DiscountCodeDsc_ToolTip", "Enter Discount Code")
            End If
            Return TTDsc
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "DiscountCodeID")>
    Public Property DiscountCodeID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel Is Nothing = False Then
                If ItemModel.DiscountCodeID.HasValue Then
                    Return ItemModel.DiscountCodeID.Value
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel Is Nothing = False Then
                Dim PreviousValue As Guid? = ItemModel.DiscountCodeID
                If Me.ChangePropertyValue(ItemModel.DiscountCodeID, value, "DiscountCodeID") Then
                    Me.RaisePropertyChanged("DiscountCodeID")
                    Me.RaisePropertyChanged("DiscountCodeID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("DiscountCodeID", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("DiscountCodeID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return LabelDsc
        End Get
    End Property
    Public Property DiscountCodeID_IsChecked As Boolean
        Get
            Return Me.DiscountCodeID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim PreviousValue = Me.DiscountCodeID.HasValue
            If value = False Then
                Me.DiscountCodeID = Nothing
            End If
            Me.RaisePropertyChanged("DiscountCodeID_IsChecked")
            Me.RaisePropertyChanged("DiscountCodeID_Visible")
            Me.PropertyModified("DiscountCodeID_IsChecked", PreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If Me.DiscountCodeID.HasValue = False Then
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
    Public ReadOnly Property DiscountCodeID_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("DiscountCodeID")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("DiscountCodeID_ToolTip", "Enter Discount Code ID")
            End If
            Return TTDsc
        End Get
    End Property

    <VSEditor("", "DiscountCodeType", MaxLength:=1)>
    Public Property DiscountCodeType() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountCodeType Value)" 'string sample
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.DiscountCodeType
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing AndAlso ItemModel Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.DiscountCodeType
                If Me.ChangePropertyValue(ItemModel.DiscountCodeType, value, "DiscountCodeType") Then
                    Me.RaisePropertyChanged("DiscountCodeType")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("DiscountCodeType", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DiscountCodeType_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("DiscountCodeType", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DiscountCodeType", "Discount Code Type")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property DiscountCodeType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If Me.DiscountCodeType = "" Then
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
    Public ReadOnly Property DiscountCodeType_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("DiscountCodeType")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("DiscountCodeType_ToolTip", "Enter Discount Code Type")
            End If
            Return TTDsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeValue_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("DiscountCodeValue", FormattedValue) Then
                FormattedValue = String.Format("{0}", DiscountCodeValue)
            End If
            Return FormattedValue
        End Get
    End Property
    <VSEditor("tblDiscountCode", "DiscountCodeValue")>
    Public Property DiscountCodeValue() As Single?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel Is Nothing = False Then
                If ItemModel.DiscountCodeValue.HasValue Then
                    Return ItemModel.DiscountCodeValue.Value
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Single?)
            If ItemModel Is Nothing = False Then
                Dim PreviousValue As Single? = ItemModel.DiscountCodeValue
                If Me.ChangePropertyValue(ItemModel.DiscountCodeValue, value, "DiscountCodeValue") Then
                    Me.RaisePropertyChanged("DiscountCodeValue")
                    Me.RaisePropertyChanged("DiscountCodeValue_Formatted")
                    Me.RaisePropertyChanged("DiscountCodeValue_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("DiscountCodeValue", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DiscountCodeValue_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("DiscountCodeValue", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("DiscountCodeValue", "Discount Code Value")
            End If
            Return LabelDsc
        End Get
    End Property
    Public Property DiscountCodeValue_IsChecked As Boolean
        Get
            Return Me.DiscountCodeValue.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim PreviousValue As Boolean = Me.DiscountCodeValue.HasValue
            If value = False Then
                Me.DiscountCodeValue = Nothing
            End If
            Me.RaisePropertyChanged("DiscountCodeValue_IsChecked")
            Me.RaisePropertyChanged("DiscountCodeValue_Visible")
            Me.PropertyModified("DiscountCodeValue_IsChecked", PreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property DiscountCodeValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If Me.DiscountCodeValue = 0 Then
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
    Public ReadOnly Property DiscountCodeValue_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("DiscountCodeValue")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("DiscountCodeValue_ToolTip", "Enter Discount Code Value")
            End If
            Return TTDsc
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "EntityID")>
    Public Property EntityID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.EntityID
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel Is Nothing = False Then
                Dim PreviousValue As Guid = ItemModel.EntityID
                If Me.ChangePropertyValue(ItemModel.EntityID, value, "EntityID") Then
                    Me.RaisePropertyChanged("EntityID")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("EntityID", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property EntityID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("EntityID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("EntityID", "Entity ID")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property EntityID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EntityID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property EntityID_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("AuditionApplicant")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("EntityID_ToolTip", "Enter Entity ID")
            End If
            Return TTDsc
        End Get
    End Property

    <VSEditor("tblServiceType", "OfferDiscounts")>
    Public Property OfferDiscounts() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.OfferDiscounts
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel Is Nothing = False Then
                Dim PreviousValue As Boolean = ItemModel.OfferDiscounts
                If Me.ChangePropertyValue(ItemModel.OfferDiscounts, value, "OfferDiscounts") Then
                    Me.RaisePropertyChanged("OfferDiscounts")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("OfferDiscounts", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property OfferDiscounts_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("OfferDiscounts", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("OfferDiscounts", "Offer Discounts")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property OfferDiscounts_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferDiscounts")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property OfferDiscounts_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("OfferDiscountCodes")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("OfferDiscounts_ToolTip", "Enter Offer Discounts")
            End If
            Return TTDsc
        End Get
    End Property

    <VSEditor("", "OfferInstallments")>
    Public Property OfferInstallments() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.OfferInstallments
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel Is Nothing = False Then
                Dim PreviousValue As Boolean = ItemModel.OfferInstallments
                If Me.ChangePropertyValue(ItemModel.OfferInstallments, value, "OfferInstallments") Then
                    Me.RaisePropertyChanged("OfferInstallments")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("OfferInstallments", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property OfferInstallments_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("OfferInstallments", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property OfferInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property OfferInstallments_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("OfferInstallments")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("OfferInstallments_ToolTip", "Enter Offer Installments")
            End If
            Return TTDsc
        End Get
    End Property

    <VSEditor("tblAudition", "ParentID")>
    Public Property ParentID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.ParentID
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel Is Nothing = False Then
                Dim PreviousValue As Guid = ItemModel.ParentID
                If Me.ChangePropertyValue(ItemModel.ParentID, value, "ParentID") Then
                    Me.RaisePropertyChanged("ParentID")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("ParentID", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ParentID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ParentID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ParentID", "Parent ID")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ParentID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ParentID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ParentID_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("Audition")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("ParentID_ToolTip", "Enter Parent ID")
            End If
            Return TTDsc
        End Get
    End Property

    Public ReadOnly Property PaymentDueBy_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("PaymentDueBy", FormattedValue) Then
                If PaymentDueBy.HasValue Then FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture,
                                                                             "{0:dd-MMM-yy}", PaymentDueBy)
            End If
            Return FormattedValue
        End Get
    End Property
    <VSEditor("", "PaymentDueBy")>
    Public Property PaymentDueBy() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CType("01-Jan-2000", Date)
            ElseIf ItemModel Is Nothing = False Then
                If ItemModel.PaymentDueBy.HasValue Then
                    Return ItemModel.PaymentDueBy.Value
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Date?)
            If ItemModel Is Nothing = False Then
                Dim PreviousValue As Date? = ItemModel.PaymentDueBy
                If Me.ChangePropertyValue(ItemModel.PaymentDueBy, value, "PaymentDueBy") Then
                    Me.RaisePropertyChanged("PaymentDueBy")
                    Me.RaisePropertyChanged("PaymentDueBy_Formatted")
                    Me.RaisePropertyChanged("PaymentDueBy_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("PaymentDueBy", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PaymentDueBy_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PaymentDueBy", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
            End If
            Return LabelDsc
        End Get
    End Property
    Public Property PaymentDueBy_IsChecked As Boolean
        Get
            Return Me.PaymentDueBy.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim PreviousValue = Me.PaymentDueBy.HasValue
            If value = False Then
                Me.PaymentDueBy = Nothing
            Else
                Me.PaymentDueBy = Date.Now.Date
            End If
            Me.RaisePropertyChanged("PaymentDueBy_IsChecked")
            Me.RaisePropertyChanged("PaymentDueBy_Visible")
            Me.PropertyModified("PaymentDueBy_IsChecked", PreviousValue, True)
        End Set
    End Property
    Public ReadOnly Property PaymentDueBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentDueBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If Me.PaymentDueBy.HasValue = False Then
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
    Public ReadOnly Property PaymentDueBy_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("PaymentDueBy")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("PaymentDueBy_ToolTip", "Enter Payment Due By")
            End If
            Return TTDsc
        End Get
    End Property

    <VSEditor("", "PupilName", MaxLength:=61)>
    Public Property PupilName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilName Value)" 'string sample
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.PupilName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing AndAlso ItemModel Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.PupilName
                If Me.ChangePropertyValue(ItemModel.PupilName, value, "PupilName") Then
                    Me.RaisePropertyChanged("PupilName")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("PupilName", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PupilName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PupilName", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilName", "Pupil Name")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property PupilName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If Me.PupilName = "" Then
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
    Public ReadOnly Property PupilName_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("PupilName")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("PupilName_ToolTip", "Enter Pupil Name")
            End If
            Return TTDsc
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "Status", MaxLength:=1)>
    Public Property Status() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Status Value)" 'string sample
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.Status
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing AndAlso ItemModel Is Nothing = False Then
                Dim PreviousValue As String = ItemModel.Status
                If Me.ChangePropertyValue(ItemModel.Status, value, "Status") Then
                    Me.RaisePropertyChanged("Status")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Status", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Status_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Status", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If Me.Status = "" Then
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
    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("Status")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("Status_ToolTip", "Enter Status")
            End If
            Return TTDsc
        End Get
    End Property

    <VSEditor("tblAudition", "VATCode")>
    Public Property VATCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.VATCode
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel Is Nothing = False Then
                Dim PreviousValue As Guid = ItemModel.VATCode
                If Me.ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then
                    Me.RaisePropertyChanged("VATCode")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("VATCode", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VATCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("VATCode", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VATCode_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("VATCode")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")
            End If
            Return TTDsc
        End Get
    End Property

    Public ReadOnly Property VATRate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetFormattedValue("VATRate", FormattedValue) Then
                FormattedValue = String.Format("{0}", VATRate)
            End If
            Return FormattedValue
        End Get
    End Property
    <VSEditor("tblVATCode", "VATRate")>
    Public Property VATRate() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.VATRate
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Single)
            If ItemModel Is Nothing = False Then
                Dim PreviousValue As Single = ItemModel.VATRate
                If Me.ChangePropertyValue(ItemModel.VATRate, value, "VATRate") Then
                    Me.RaisePropertyChanged("VATRate")
                    Me.RaisePropertyChanged("VATRate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("VATRate", PreviousValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VATRate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("VATRate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Read Then
                        If Me.VATRate = 0 Then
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
    Public ReadOnly Property VATRate_ToolTip As String
        Get
            Dim TTDsc As String = UserDefinedToolTip("VATRate")
            If TTDsc = "" Then
                TTDsc = XperiosLanguage.GetLanguageString("VATRate_ToolTip", "Enter VATRate")
            End If
            Return TTDsc
        End Get
    End Property

End Class
