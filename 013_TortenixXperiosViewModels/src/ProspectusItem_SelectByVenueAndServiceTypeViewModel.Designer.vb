Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class ProspectusItem_SelectByVenueAndServiceTypeViewModel
    Inherits ListItemBaseViewModel

#Region "Model Access"

    Public ReadOnly Property ParentCollection() As ProspectusItem_SelectByVenueAndServiceTypeViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

    Public Property ItemModel() As ProspectusItem_SelectByVenueAndServiceTypeModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As ProspectusItem_SelectByVenueAndServiceTypeModel)
            Me.ItemModelBase = value
        End Set
    End Property

#End Region

#Region "PropertyGroup Activity"


    <VSEditor("tblProspectusItem", "Activity")>
    Public Property Activity() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Activity
        End Get
        Set(value As System.Guid)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.Guid = ItemModel.Activity
            If Me.ChangePropertyValue(Of System.Guid)(ItemModel.Activity, value, "Activity") Then
                RaisePropertyChanged("Activity")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.Guid)("Activity", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property Activity_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("Activity", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("Activity", "Activity")
        End Get
    End Property


    Public ReadOnly Property Activity_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Activity_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("Activity")
            If StrTooltip = "" Then
                StrTooltip = "Enter Activity"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup ActivityRate1"


    <VSEditor("tblProspectusItem", "ActivityRate1")>
    Public Property ActivityRate1() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.ActivityRate1 Is Nothing Then Return Nothing
            Return ItemModel.ActivityRate1
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.Guid? = ItemModel.ActivityRate1
            If Me.ChangePropertyValue(Of System.Guid?)(ItemModel.ActivityRate1, value, "ActivityRate1") Then
                RaisePropertyChanged("ActivityRate1")
                RaisePropertyChanged("ActivityRate1_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.Guid?)("ActivityRate1", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property ActivityRate1_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("ActivityRate1", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("ActivityRate1", "Activity Rate 1")
        End Get
    End Property


    Public Property ActivityRate1_IsChecked() As Boolean
        Get
            Return ActivityRate1.HasValue
        End Get
        Set(value As Boolean)
            Dim PreviousValue As Boolean = Me.ActivityRate1.HasValue
            If value = False Then
                ActivityRate1 = Nothing
            Else
                ActivityRate1 = Nothing
            End If
            RaisePropertyChanged("ActivityRate1_IsChecked")
            RaisePropertyChanged("ActivityRate1_Visible")
            PropertyModified(Of Boolean)("ActivityRate1_IsChecked", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property ActivityRate1_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If Me.ActivityRate1.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ActivityRate1_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("ActivityRate1")
            If StrTooltip = "" Then
                StrTooltip = "Enter ActivityRate1"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup ActivityRate1Dsc"


    <VSEditor("", "ActivityRate1Dsc", MaxLength:=500)>
    Public Property ActivityRate1Dsc() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityRate1Dsc Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ActivityRate1Dsc
        End Get
        Set(value As System.String)
            If value Is Nothing Then
                Exit Property
            End If
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.String = ItemModel.ActivityRate1Dsc
            If Me.ChangePropertyValue(Of System.String)(ItemModel.ActivityRate1Dsc, value, "ActivityRate1Dsc") Then
                RaisePropertyChanged("ActivityRate1Dsc")
                RaisePropertyChanged("ActivityRate1Dsc_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.String)("ActivityRate1Dsc", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property ActivityRate1Dsc_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("ActivityRate1Dsc", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("ActivityRate1Dsc", "Activity Rate ")
        End Get
    End Property


    Public ReadOnly Property ActivityRate1Dsc_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate1Dsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If ActivityRate1Dsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ActivityRate1Dsc_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("ActivityRate1Dsc")
            If StrTooltip = "" Then
                StrTooltip = "Enter ActivityRate1Dsc"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup ActivityRate2"


    <VSEditor("tblProspectusItem", "ActivityRate2")>
    Public Property ActivityRate2() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.ActivityRate2 Is Nothing Then Return Nothing
            Return ItemModel.ActivityRate2
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.Guid? = ItemModel.ActivityRate2
            If Me.ChangePropertyValue(Of System.Guid?)(ItemModel.ActivityRate2, value, "ActivityRate2") Then
                RaisePropertyChanged("ActivityRate2")
                RaisePropertyChanged("ActivityRate2_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.Guid?)("ActivityRate2", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property ActivityRate2_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("ActivityRate2", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("ActivityRate2", "Activity Rate 2")
        End Get
    End Property


    Public Property ActivityRate2_IsChecked() As Boolean
        Get
            Return ActivityRate2.HasValue
        End Get
        Set(value As Boolean)
            Dim PreviousValue As Boolean = Me.ActivityRate2.HasValue
            If value = False Then
                ActivityRate2 = Nothing
            Else
                ActivityRate2 = Nothing
            End If
            RaisePropertyChanged("ActivityRate2_IsChecked")
            RaisePropertyChanged("ActivityRate2_Visible")
            PropertyModified(Of Boolean)("ActivityRate2_IsChecked", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property ActivityRate2_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If Me.ActivityRate2.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ActivityRate2_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("ActivityRate2")
            If StrTooltip = "" Then
                StrTooltip = "Enter ActivityRate2"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup ActivityRate2Dsc"


    <VSEditor("", "ActivityRate2Dsc", MaxLength:=500)>
    Public Property ActivityRate2Dsc() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityRate2Dsc Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ActivityRate2Dsc
        End Get
        Set(value As System.String)
            If value Is Nothing Then
                Exit Property
            End If
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.String = ItemModel.ActivityRate2Dsc
            If Me.ChangePropertyValue(Of System.String)(ItemModel.ActivityRate2Dsc, value, "ActivityRate2Dsc") Then
                RaisePropertyChanged("ActivityRate2Dsc")
                RaisePropertyChanged("ActivityRate2Dsc_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.String)("ActivityRate2Dsc", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property ActivityRate2Dsc_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("ActivityRate2Dsc", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("ActivityRate2Dsc", "Activity Rate ")
        End Get
    End Property


    Public ReadOnly Property ActivityRate2Dsc_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate2Dsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If ActivityRate2Dsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ActivityRate2Dsc_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("ActivityRate2Dsc")
            If StrTooltip = "" Then
                StrTooltip = "Enter ActivityRate2Dsc"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup ActivityRate3"


    <VSEditor("tblProspectusItem", "ActivityRate3")>
    Public Property ActivityRate3() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.ActivityRate3 Is Nothing Then Return Nothing
            Return ItemModel.ActivityRate3
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.Guid? = ItemModel.ActivityRate3
            If Me.ChangePropertyValue(Of System.Guid?)(ItemModel.ActivityRate3, value, "ActivityRate3") Then
                RaisePropertyChanged("ActivityRate3")
                RaisePropertyChanged("ActivityRate3_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.Guid?)("ActivityRate3", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property ActivityRate3_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("ActivityRate3", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("ActivityRate3", "Activity Rate 3")
        End Get
    End Property


    Public Property ActivityRate3_IsChecked() As Boolean
        Get
            Return ActivityRate3.HasValue
        End Get
        Set(value As Boolean)
            Dim PreviousValue As Boolean = Me.ActivityRate3.HasValue
            If value = False Then
                ActivityRate3 = Nothing
            Else
                ActivityRate3 = Nothing
            End If
            RaisePropertyChanged("ActivityRate3_IsChecked")
            RaisePropertyChanged("ActivityRate3_Visible")
            PropertyModified(Of Boolean)("ActivityRate3_IsChecked", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property ActivityRate3_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If Me.ActivityRate3.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ActivityRate3_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("ActivityRate3")
            If StrTooltip = "" Then
                StrTooltip = "Enter ActivityRate3"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup ActivityRate3Dsc"


    <VSEditor("", "ActivityRate3Dsc", MaxLength:=500)>
    Public Property ActivityRate3Dsc() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityRate3Dsc Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ActivityRate3Dsc
        End Get
        Set(value As System.String)
            If value Is Nothing Then
                Exit Property
            End If
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.String = ItemModel.ActivityRate3Dsc
            If Me.ChangePropertyValue(Of System.String)(ItemModel.ActivityRate3Dsc, value, "ActivityRate3Dsc") Then
                RaisePropertyChanged("ActivityRate3Dsc")
                RaisePropertyChanged("ActivityRate3Dsc_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.String)("ActivityRate3Dsc", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property ActivityRate3Dsc_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("ActivityRate3Dsc", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("ActivityRate3Dsc", "Activity Rate ")
        End Get
    End Property


    Public ReadOnly Property ActivityRate3Dsc_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate3Dsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If ActivityRate3Dsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ActivityRate3Dsc_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("ActivityRate3Dsc")
            If StrTooltip = "" Then
                StrTooltip = "Enter ActivityRate3Dsc"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup ActivityRate4"


    <VSEditor("tblProspectusItem", "ActivityRate4")>
    Public Property ActivityRate4() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.ActivityRate4 Is Nothing Then Return Nothing
            Return ItemModel.ActivityRate4
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.Guid? = ItemModel.ActivityRate4
            If Me.ChangePropertyValue(Of System.Guid?)(ItemModel.ActivityRate4, value, "ActivityRate4") Then
                RaisePropertyChanged("ActivityRate4")
                RaisePropertyChanged("ActivityRate4_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.Guid?)("ActivityRate4", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property ActivityRate4_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("ActivityRate4", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("ActivityRate4", "Activity Rate 4")
        End Get
    End Property


    Public Property ActivityRate4_IsChecked() As Boolean
        Get
            Return ActivityRate4.HasValue
        End Get
        Set(value As Boolean)
            Dim PreviousValue As Boolean = Me.ActivityRate4.HasValue
            If value = False Then
                ActivityRate4 = Nothing
            Else
                ActivityRate4 = Nothing
            End If
            RaisePropertyChanged("ActivityRate4_IsChecked")
            RaisePropertyChanged("ActivityRate4_Visible")
            PropertyModified(Of Boolean)("ActivityRate4_IsChecked", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property ActivityRate4_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If Me.ActivityRate4.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ActivityRate4_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("ActivityRate4")
            If StrTooltip = "" Then
                StrTooltip = "Enter ActivityRate4"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup ActivityRate4Dsc"


    <VSEditor("", "ActivityRate4Dsc", MaxLength:=500)>
    Public Property ActivityRate4Dsc() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityRate4Dsc Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ActivityRate4Dsc
        End Get
        Set(value As System.String)
            If value Is Nothing Then
                Exit Property
            End If
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.String = ItemModel.ActivityRate4Dsc
            If Me.ChangePropertyValue(Of System.String)(ItemModel.ActivityRate4Dsc, value, "ActivityRate4Dsc") Then
                RaisePropertyChanged("ActivityRate4Dsc")
                RaisePropertyChanged("ActivityRate4Dsc_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.String)("ActivityRate4Dsc", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property ActivityRate4Dsc_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("ActivityRate4Dsc", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("ActivityRate4Dsc", "Activity Rate ")
        End Get
    End Property


    Public ReadOnly Property ActivityRate4Dsc_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate4Dsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If ActivityRate4Dsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ActivityRate4Dsc_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("ActivityRate4Dsc")
            If StrTooltip = "" Then
                StrTooltip = "Enter ActivityRate4Dsc"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup AdditionalInformationForm"


    <VSEditor("tblProspectusItem", "AdditionalInformationForm")>
    Public Property AdditionalInformationForm() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.AdditionalInformationForm Is Nothing Then Return Nothing
            Return ItemModel.AdditionalInformationForm
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.Guid? = ItemModel.AdditionalInformationForm
            If Me.ChangePropertyValue(Of System.Guid?)(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then
                RaisePropertyChanged("AdditionalInformationForm")
                RaisePropertyChanged("AdditionalInformationForm_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.Guid?)("AdditionalInformationForm", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property AdditionalInformationForm_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("AdditionalInformationForm", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
        End Get
    End Property


    Public Property AdditionalInformationForm_IsChecked() As Boolean
        Get
            Return AdditionalInformationForm.HasValue
        End Get
        Set(value As Boolean)
            Dim PreviousValue As Boolean = Me.AdditionalInformationForm.HasValue
            If value = False Then
                AdditionalInformationForm = Nothing
            Else
                AdditionalInformationForm = Nothing
            End If
            RaisePropertyChanged("AdditionalInformationForm_IsChecked")
            RaisePropertyChanged("AdditionalInformationForm_Visible")
            PropertyModified(Of Boolean)("AdditionalInformationForm_IsChecked", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property AdditionalInformationForm_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If Me.AdditionalInformationForm.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property AdditionalInformationForm_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("AdditionalInformationForm")
            If StrTooltip = "" Then
                StrTooltip = "Enter AdditionalInformationForm"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup AgeFrom"


    <VSEditor("tblProspectusItem", "AgeFrom")>
    Public Property AgeFrom() As System.Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.AgeFrom
        End Get
        Set(value As System.Byte)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.Byte = ItemModel.AgeFrom
            If Me.ChangePropertyValue(Of System.Byte)(ItemModel.AgeFrom, value, "AgeFrom") Then
                RaisePropertyChanged("AgeFrom")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.Byte)("AgeFrom", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property AgeFrom_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("AgeFrom", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
        End Get
    End Property


    Public ReadOnly Property AgeFrom_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property AgeFrom_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("AgeFrom")
            If StrTooltip = "" Then
                StrTooltip = "Enter AgeFrom"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup AgeTo"


    <VSEditor("tblProspectusItem", "AgeTo")>
    Public Property AgeTo() As System.Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.AgeTo
        End Get
        Set(value As System.Byte)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.Byte = ItemModel.AgeTo
            If Me.ChangePropertyValue(Of System.Byte)(ItemModel.AgeTo, value, "AgeTo") Then
                RaisePropertyChanged("AgeTo")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.Byte)("AgeTo", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property AgeTo_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("AgeTo", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("AgeTo", "Age To")
        End Get
    End Property


    Public ReadOnly Property AgeTo_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property AgeTo_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("AgeTo")
            If StrTooltip = "" Then
                StrTooltip = "Enter AgeTo"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup ContactName"


    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ContactName
        End Get
        Set(value As System.String)
            If value Is Nothing Then
                Exit Property
            End If
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.String = ItemModel.ContactName
            If Me.ChangePropertyValue(Of System.String)(ItemModel.ContactName, value, "ContactName") Then
                RaisePropertyChanged("ContactName")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.String)("ContactName", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property ContactName_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("ContactName", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
        End Get
    End Property


    Public ReadOnly Property ContactName_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If ContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ContactName_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("ContactName")
            If StrTooltip = "" Then
                StrTooltip = "Enter ContactName"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup DescriptionDetail"


    <VSEditor("tblProspectusItemLanguage", "DescriptionDetail", MaxLength:=4000)>
    Public Property DescriptionDetail() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DescriptionDetail Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.DescriptionDetail
        End Get
        Set(value As System.String)
            If value Is Nothing Then
                Exit Property
            End If
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.String = ItemModel.DescriptionDetail
            If Me.ChangePropertyValue(Of System.String)(ItemModel.DescriptionDetail, value, "DescriptionDetail") Then
                RaisePropertyChanged("DescriptionDetail")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.String)("DescriptionDetail", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property DescriptionDetail_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("DescriptionDetail", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("DescriptionDetail", "Description Detail")
        End Get
    End Property


    Public ReadOnly Property DescriptionDetail_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("DescriptionDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If DescriptionDetail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property DescriptionDetail_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("DescriptionDetail")
            If StrTooltip = "" Then
                StrTooltip = "Enter DescriptionDetail"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup FirstName"


    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.FirstName
        End Get
        Set(value As System.String)
            If value Is Nothing Then
                Exit Property
            End If
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.String = ItemModel.FirstName
            If Me.ChangePropertyValue(Of System.String)(ItemModel.FirstName, value, "FirstName") Then
                RaisePropertyChanged("FirstName")
                RaisePropertyChanged("FirstName_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.String)("FirstName", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property FirstName_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("FirstName", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property


    Public ReadOnly Property FirstName_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property FirstName_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("FirstName")
            If StrTooltip = "" Then
                StrTooltip = "Enter FirstName"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup HireAvailable"


    <VSEditor("tblProspectusItem", "HireAvailable")>
    Public Property HireAvailable() As System.Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.HireAvailable
        End Get
        Set(value As System.Boolean)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.Boolean = ItemModel.HireAvailable
            If Me.ChangePropertyValue(Of System.Boolean)(ItemModel.HireAvailable, value, "HireAvailable") Then
                RaisePropertyChanged("HireAvailable")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.Boolean)("HireAvailable", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property HireAvailable_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("HireAvailable", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("HireAvailable", "Hire Available")
        End Get
    End Property


    Public ReadOnly Property HireAvailable_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireAvailable")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property HireAvailable_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("HireAvailable")
            If StrTooltip = "" Then
                StrTooltip = "Enter HireAvailable"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup HireInformationForm"


    <VSEditor("tblProspectusItem", "HireInformationForm")>
    Public Property HireInformationForm() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.HireInformationForm Is Nothing Then Return Nothing
            Return ItemModel.HireInformationForm
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.Guid? = ItemModel.HireInformationForm
            If Me.ChangePropertyValue(Of System.Guid?)(ItemModel.HireInformationForm, value, "HireInformationForm") Then
                RaisePropertyChanged("HireInformationForm")
                RaisePropertyChanged("HireInformationForm_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.Guid?)("HireInformationForm", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property HireInformationForm_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("HireInformationForm", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("HireInformationForm", "Hire Information Form")
        End Get
    End Property


    Public Property HireInformationForm_IsChecked() As Boolean
        Get
            Return HireInformationForm.HasValue
        End Get
        Set(value As Boolean)
            Dim PreviousValue As Boolean = Me.HireInformationForm.HasValue
            If value = False Then
                HireInformationForm = Nothing
            Else
                HireInformationForm = Nothing
            End If
            RaisePropertyChanged("HireInformationForm_IsChecked")
            RaisePropertyChanged("HireInformationForm_Visible")
            PropertyModified(Of Boolean)("HireInformationForm_IsChecked", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property HireInformationForm_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("HireInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If Me.HireInformationForm.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property HireInformationForm_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("HireInformationForm")
            If StrTooltip = "" Then
                StrTooltip = "Enter HireInformationForm"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup LastName"


    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.LastName
        End Get
        Set(value As System.String)
            If value Is Nothing Then
                Exit Property
            End If
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.String = ItemModel.LastName
            If Me.ChangePropertyValue(Of System.String)(ItemModel.LastName, value, "LastName") Then
                RaisePropertyChanged("LastName")
                RaisePropertyChanged("LastName_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.String)("LastName", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property LastName_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("LastName", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property


    Public ReadOnly Property LastName_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property LastName_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("LastName")
            If StrTooltip = "" Then
                StrTooltip = "Enter LastName"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup ProspectusItem"


    <VSEditor("tblProspectusItem", "ProspectusItem")>
    Public Property ProspectusItem() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ProspectusItem
        End Get
        Set(value As System.Guid)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.Guid = ItemModel.ProspectusItem
            If Me.ChangePropertyValue(Of System.Guid)(ItemModel.ProspectusItem, value, "ProspectusItem") Then
                RaisePropertyChanged("ProspectusItem")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.Guid)("ProspectusItem", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property ProspectusItem_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("ProspectusItem", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
        End Get
    End Property


    Public ReadOnly Property ProspectusItem_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ProspectusItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ProspectusItem_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("ProspectusItem")
            If StrTooltip = "" Then
                StrTooltip = "Enter ProspectusItem"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup RequestCurrentLevel"


    <VSEditor("tblProspectusItem", "RequestCurrentLevel")>
    Public Property RequestCurrentLevel() As System.Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.RequestCurrentLevel
        End Get
        Set(value As System.Boolean)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.Boolean = ItemModel.RequestCurrentLevel
            If Me.ChangePropertyValue(Of System.Boolean)(ItemModel.RequestCurrentLevel, value, "RequestCurrentLevel") Then
                RaisePropertyChanged("RequestCurrentLevel")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.Boolean)("RequestCurrentLevel", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property RequestCurrentLevel_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("RequestCurrentLevel", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("RequestCurrentLevel", "Request Current Level")
        End Get
    End Property


    Public ReadOnly Property RequestCurrentLevel_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("RequestCurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property RequestCurrentLevel_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("RequestCurrentLevel")
            If StrTooltip = "" Then
                StrTooltip = "Enter RequestCurrentLevel"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup ServiceType"


    <VSEditor("tblProspectusItem", "ServiceType")>
    Public Property ServiceType() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.ServiceType
        End Get
        Set(value As System.Guid)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.Guid = ItemModel.ServiceType
            If Me.ChangePropertyValue(Of System.Guid)(ItemModel.ServiceType, value, "ServiceType") Then
                RaisePropertyChanged("ServiceType")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.Guid)("ServiceType", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property ServiceType_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("ServiceType", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End Get
    End Property


    Public ReadOnly Property ServiceType_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ServiceType_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("ServiceType")
            If StrTooltip = "" Then
                StrTooltip = "Enter ServiceType"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup TeacherID"


    <VSEditor("tblProspectusItem", "TeacherID")>
    Public Property TeacherID() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.TeacherID Is Nothing Then Return Nothing
            Return ItemModel.TeacherID
        End Get
        Set(value As System.Guid?)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.Guid? = ItemModel.TeacherID
            If Me.ChangePropertyValue(Of System.Guid?)(ItemModel.TeacherID, value, "TeacherID") Then
                RaisePropertyChanged("TeacherID")
                RaisePropertyChanged("TeacherID_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.Guid?)("TeacherID", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property TeacherID_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("TeacherID", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
        End Get
    End Property


    Public Property TeacherID_IsChecked() As Boolean
        Get
            Return TeacherID.HasValue
        End Get
        Set(value As Boolean)
            Dim PreviousValue As Boolean = Me.TeacherID.HasValue
            If value = False Then
                TeacherID = Nothing
            Else
                TeacherID = Nothing
            End If
            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            PropertyModified(Of Boolean)("TeacherID_IsChecked", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property TeacherID_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If Me.TeacherID.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property TeacherID_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("TeacherID")
            If StrTooltip = "" Then
                StrTooltip = "Enter TeacherID"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup Title"


    <VSEditor("tblProspectusItemLanguage", "Title", MaxLength:=200)>
    Public Property Title() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Title
        End Get
        Set(value As System.String)
            If value Is Nothing Then
                Exit Property
            End If
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.String = ItemModel.Title
            If Me.ChangePropertyValue(Of System.String)(ItemModel.Title, value, "Title") Then
                RaisePropertyChanged("Title")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.String)("Title", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property Title_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("Title", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("Title", "Title")
        End Get
    End Property


    Public ReadOnly Property Title_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Title_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("Title")
            If StrTooltip = "" Then
                StrTooltip = "Enter Title"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup Town"


    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public Property Town() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Town
        End Get
        Set(value As System.String)
            If value Is Nothing Then
                Exit Property
            End If
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.String = ItemModel.Town
            If Me.ChangePropertyValue(Of System.String)(ItemModel.Town, value, "Town") Then
                RaisePropertyChanged("Town")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.String)("Town", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property Town_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("Town", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("Town", "Town")
        End Get
    End Property


    Public ReadOnly Property Town_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            If Town = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Town_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("Town")
            If StrTooltip = "" Then
                StrTooltip = "Enter Town"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "PropertyGroup VATCode"


    <VSEditor("tblProspectusItem", "VATCode")>
    Public Property VATCode() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.VATCode
        End Get
        Set(value As System.Guid)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim PreviousValue As System.Guid = ItemModel.VATCode
            If Me.ChangePropertyValue(Of System.Guid)(ItemModel.VATCode, value, "VATCode") Then
                RaisePropertyChanged("VATCode")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified(Of System.Guid)("VATCode", PreviousValue, True)
        End Set
    End Property


    Public ReadOnly Property VATCode_Label() As String
        Get
            Dim StrTooltip As String = ""
            If Me.UserGetLabelDsc("VATCode", StrTooltip) Then Return StrTooltip
            Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
        End Get
    End Property


    Public ReadOnly Property VATCode_Visible() As Boolean
        Get

            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Flexible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property VATCode_ToolTip() As String
        Get
            Dim StrTooltip As String = Me.UserDefinedToolTip("VATCode")
            If StrTooltip = "" Then
                StrTooltip = "Enter VATCode"
            End If
            Return StrTooltip
        End Get
    End Property

#End Region

#Region "Parent Accessors"

    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region "Constructors"


    Public Sub New(ParentCollection As ProspectusItem_SelectByVenueAndServiceTypeViewModelCollection, Attach As Boolean)
        MyBase.New()
        If Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        Me.ItemTypeDsc = "ProspectusItem_SelectByVenueAndServiceTypes"
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property ProspectusItem_SelectByVenueAndServiceTypeViewModel_DesignMode() As ProspectusItem_SelectByVenueAndServiceTypeViewModel
        Get
            Dim VM As ProspectusItem_SelectByVenueAndServiceTypeViewModel = New ProspectusItem_SelectByVenueAndServiceTypeViewModel(New ProspectusItem_SelectByVenueAndServiceTypeViewModelCollection, True)
            Dim Model As ProspectusItem_SelectByVenueAndServiceTypeModel = New ProspectusItem_SelectByVenueAndServiceTypeModel
            VM.ItemModelBase = Model
            Return VM
        End Get
    End Property

#End Region

End Class
