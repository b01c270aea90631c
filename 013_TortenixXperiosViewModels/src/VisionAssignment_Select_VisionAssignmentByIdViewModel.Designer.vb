Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class [VisionAssignment_Select_VisionAssignmentByIdViewModel]
    Inherits ListItemBaseViewModel


    Public Overloads ReadOnly Property ParentCollection As VisionAssignment_Select_VisionAssignmentByIdViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

    Public Overloads Property ItemModel As VisionAssignment_Select_VisionAssignmentByIdModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As VisionAssignment_Select_VisionAssignmentByIdModel)
            Me.ItemModelBase = value
        End Set
    End Property

#Region "Property Moderator"
    <VSEditor("tblVisionAssignment", "Moderator")>
    Public Property Moderator As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    If Me.ItemModel.Moderator IsNot Nothing Then
                        Return Me.ItemModel.Moderator
                    End If
                End If
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim PropertyOldValue As Guid? = Me.ItemModel.Moderator
                If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Moderator, value, "Moderator") Then
                    Me.RaisePropertyChanged("Moderator")
                    Me.RaisePropertyChanged("Moderator_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid?)("Moderator", PropertyOldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Moderator_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("Moderator", l) = False Then
                l = XperiosLanguage.GetLanguageString("Moderator", "Moderator")
            End If
            Return l
        End Get
    End Property
    Public Property Moderator_IsChecked As Boolean
        Get
            Return Me.Moderator IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim PropertyOldValue As Boolean = Me.Moderator IsNot Nothing
            If value = False Then
                Me.Moderator = Nothing
            Else
                Me.Moderator = Nothing
            End If
            Me.RaisePropertyChanged("Moderator_IsChecked")
            Me.RaisePropertyChanged("Moderator_Visible")
            Me.PropertyModified(Of Boolean)("Moderator_IsChecked", PropertyOldValue, True)

        End Set
    End Property

    Public ReadOnly Property Moderator_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("Moderator")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Me.Moderator Is Nothing Then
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

    Public ReadOnly Property Moderator_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("Moderator")
            If TT = "" Then TT = "Enter Moderator"
            Return TT
        End Get
    End Property


#End Region 'Property Moderator


#Region "Property ModeratorFirstName"
    <VSEditor("tblContact", "ModeratorFirstName", MaxLength:=30)>
    Public Property ModeratorFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.ModeratorFirstName
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim PropertyOldValue As String = Me.ItemModel.ModeratorFirstName
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.ModeratorFirstName, value, "ModeratorFirstName") Then
                        Me.RaisePropertyChanged("ModeratorFirstName")
                        Me.RaisePropertyChanged("ModeratorFirstName_Visible")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("ModeratorFirstName", PropertyOldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ModeratorFirstName_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("ModeratorFirstName", l) = False Then
                l = XperiosLanguage.GetLanguageString("ModeratorFirstName", "Moderator First Name")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property ModeratorFirstName_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("ModeratorFirstName")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Me.ModeratorFirstName = "" Then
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

    Public ReadOnly Property ModeratorFirstName_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("FirstName")
            If TT = "" Then TT = "Enter FirstName"
            Return TT
        End Get
    End Property


#End Region 'Property ModeratorFirstName


#Region "Property ModeratorLastName"
    <VSEditor("tblContact", "ModeratorLastName", MaxLength:=30)>
    Public Property ModeratorLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.ModeratorLastName
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim PropertyOldValue As String = Me.ItemModel.ModeratorLastName
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.ModeratorLastName, value, "ModeratorLastName") Then
                        Me.RaisePropertyChanged("ModeratorLastName")
                        Me.RaisePropertyChanged("ModeratorLastName_Visible")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("ModeratorLastName", PropertyOldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ModeratorLastName_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("ModeratorLastName", l) = False Then
                l = XperiosLanguage.GetLanguageString("ModeratorLastName", "Moderator Last Name")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property ModeratorLastName_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("ModeratorLastName")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Me.ModeratorLastName = "" Then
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

    Public ReadOnly Property ModeratorLastName_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("LastName")
            If TT = "" Then TT = "Enter LastName"
            Return TT
        End Get
    End Property


#End Region 'Property ModeratorLastName


#Region "Property ModeratorRequested"
    Public ReadOnly Property ModeratorRequested_Formatted As String
        Get
            Dim F = ""
            If UserGetFormattedValue("ModeratorRequested", F) = False Then
                If Me.ModeratorRequested IsNot Nothing Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ModeratorRequested)
                End If
            End If
            Return F
        End Get
    End Property
    <VSEditor("tblVisionAssignment", "ModeratorRequested")>
    Public Property ModeratorRequested As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    If Me.ItemModel.ModeratorRequested IsNot Nothing Then
                        Return Me.ItemModel.ModeratorRequested
                    End If
                End If
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim PropertyOldValue As Date? = Me.ItemModel.ModeratorRequested
                If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.ModeratorRequested, value, "ModeratorRequested") Then
                    Me.RaisePropertyChanged("ModeratorRequested")
                    Me.RaisePropertyChanged("ModeratorRequested_Formatted")
                    Me.RaisePropertyChanged("ModeratorRequested_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Date?)("ModeratorRequested", PropertyOldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ModeratorRequested_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("ModeratorRequested", l) = False Then
                l = XperiosLanguage.GetLanguageString("ModeratorRequested", "Moderator Requested")
            End If
            Return l
        End Get
    End Property
    Public Property ModeratorRequested_IsChecked As Boolean
        Get
            Return Me.ModeratorRequested IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim PropertyOldValue As Boolean = Me.ModeratorRequested IsNot Nothing
            If value = False Then
                Me.ModeratorRequested = Nothing
            Else
                Me.ModeratorRequested = Date.Now.Date
            End If
            Me.RaisePropertyChanged("ModeratorRequested_IsChecked")
            Me.RaisePropertyChanged("ModeratorRequested_Visible")
            Me.PropertyModified(Of Boolean)("ModeratorRequested_IsChecked", PropertyOldValue, True)

        End Set
    End Property

    Public ReadOnly Property ModeratorRequested_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("ModeratorRequested")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Me.ModeratorRequested Is Nothing Then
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

    Public ReadOnly Property ModeratorRequested_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("ModeratorRequested")
            If TT = "" Then TT = "Enter ModeratorRequested"
            Return TT
        End Get
    End Property


#End Region 'Property ModeratorRequested


#Region "Property ModeratorResponse"
    <VSEditor("tblVisionAssignment", "ModeratorResponse")>
    Public Property ModeratorResponse As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return CByte(1)
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.ModeratorResponse
                End If
            End If
            Return CByte(0)
        End Get
        Set(value As Byte)
            If Me.ItemModel IsNot Nothing Then
                Dim PropertyOldValue As Byte = Me.ItemModel.ModeratorResponse
                If Me.ChangePropertyValue(Of Byte)(Me.ItemModel.ModeratorResponse, value, "ModeratorResponse") Then
                    Me.RaisePropertyChanged("ModeratorResponse")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Byte)("ModeratorResponse", PropertyOldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ModeratorResponse_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("ModeratorResponse", l) = False Then
                l = XperiosLanguage.GetLanguageString("ModeratorResponse", "Moderator Response")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property ModeratorResponse_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("ModeratorResponse")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ModeratorResponse_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("ModeratorResponse")
            If TT = "" Then TT = "Enter ModeratorResponse"
            Return TT
        End Get
    End Property


#End Region 'Property ModeratorResponse


#Region "Property ModeratorResponseDate"
    Public ReadOnly Property ModeratorResponseDate_Formatted As String
        Get
            Dim F = ""
            If UserGetFormattedValue("ModeratorResponseDate", F) = False Then
                If Me.ModeratorResponseDate IsNot Nothing Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ModeratorResponseDate)
                End If
            End If
            Return F
        End Get
    End Property
    <VSEditor("tblVisionAssignment", "ModeratorResponseDate")>
    Public Property ModeratorResponseDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    If Me.ItemModel.ModeratorResponseDate IsNot Nothing Then
                        Return Me.ItemModel.ModeratorResponseDate
                    End If
                End If
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim PropertyOldValue As Date? = Me.ItemModel.ModeratorResponseDate
                If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.ModeratorResponseDate, value, "ModeratorResponseDate") Then
                    Me.RaisePropertyChanged("ModeratorResponseDate")
                    Me.RaisePropertyChanged("ModeratorResponseDate_Formatted")
                    Me.RaisePropertyChanged("ModeratorResponseDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Date?)("ModeratorResponseDate", PropertyOldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ModeratorResponseDate_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("ModeratorResponseDate", l) = False Then
                l = XperiosLanguage.GetLanguageString("ModeratorResponseDate", "Moderator Response Date")
            End If
            Return l
        End Get
    End Property
    Public Property ModeratorResponseDate_IsChecked As Boolean
        Get
            Return Me.ModeratorResponseDate IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim PropertyOldValue As Boolean = Me.ModeratorResponseDate IsNot Nothing
            If value = False Then
                Me.ModeratorResponseDate = Nothing
            Else
                Me.ModeratorResponseDate = Date.Now.Date
            End If
            Me.RaisePropertyChanged("ModeratorResponseDate_IsChecked")
            Me.RaisePropertyChanged("ModeratorResponseDate_Visible")
            Me.PropertyModified(Of Boolean)("ModeratorResponseDate_IsChecked", PropertyOldValue, True)

        End Set
    End Property

    Public ReadOnly Property ModeratorResponseDate_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("ModeratorResponseDate")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Me.ModeratorResponseDate Is Nothing Then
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

    Public ReadOnly Property ModeratorResponseDate_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("ModeratorResponseDate")
            If TT = "" Then TT = "Enter ModeratorResponseDate"
            Return TT
        End Get
    End Property


#End Region 'Property ModeratorResponseDate


#Region "Property ModeratorResponseNote"
    <VSEditor("tblVisionAssignment", "ModeratorResponseNote", MaxLength:=255)>
    Public Property ModeratorResponseNote As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ModeratorResponseNote Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.ModeratorResponseNote
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim PropertyOldValue As String = Me.ItemModel.ModeratorResponseNote
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.ModeratorResponseNote, value, "ModeratorResponseNote") Then
                        Me.RaisePropertyChanged("ModeratorResponseNote")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("ModeratorResponseNote", PropertyOldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ModeratorResponseNote_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("ModeratorResponseNote", l) = False Then
                l = XperiosLanguage.GetLanguageString("ModeratorResponseNote", "Moderator Response Note")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property ModeratorResponseNote_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("ModeratorResponseNote")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Me.ModeratorResponseNote = "" Then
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

    Public ReadOnly Property ModeratorResponseNote_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("ModeratorResponseNote")
            If TT = "" Then TT = "Enter ModeratorResponseNote"
            Return TT
        End Get
    End Property


#End Region 'Property ModeratorResponseNote


#Region "Property Partner"
    <VSEditor("tblVisionAssignment", "Partner")>
    Public Property Partner As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    If Me.ItemModel.Partner IsNot Nothing Then
                        Return Me.ItemModel.Partner
                    End If
                End If
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim PropertyOldValue As Guid? = Me.ItemModel.Partner
                If Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Partner, value, "Partner") Then
                    Me.RaisePropertyChanged("Partner")
                    Me.RaisePropertyChanged("Partner_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid?)("Partner", PropertyOldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Partner_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("Partner", l) = False Then
                l = XperiosLanguage.GetLanguageString("Partner", "Partner")
            End If
            Return l
        End Get
    End Property
    Public Property Partner_IsChecked As Boolean
        Get
            Return Me.Partner IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim PropertyOldValue As Boolean = Me.Partner IsNot Nothing
            If value = False Then
                Me.Partner = Nothing
            Else
                Me.Partner = Nothing
            End If
            Me.RaisePropertyChanged("Partner_IsChecked")
            Me.RaisePropertyChanged("Partner_Visible")
            Me.PropertyModified(Of Boolean)("Partner_IsChecked", PropertyOldValue, True)

        End Set
    End Property

    Public ReadOnly Property Partner_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("Partner")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Me.Partner Is Nothing Then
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

    Public ReadOnly Property Partner_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("Partner")
            If TT = "" Then TT = "Enter Partner"
            Return TT
        End Get
    End Property


#End Region 'Property Partner


#Region "Property PartnerFirstName"
    <VSEditor("tblContact", "PartnerFirstName", MaxLength:=30)>
    Public Property PartnerFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.PartnerFirstName
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim PropertyOldValue As String = Me.ItemModel.PartnerFirstName
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.PartnerFirstName, value, "PartnerFirstName") Then
                        Me.RaisePropertyChanged("PartnerFirstName")
                        Me.RaisePropertyChanged("PartnerFirstName_Visible")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("PartnerFirstName", PropertyOldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property PartnerFirstName_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("PartnerFirstName", l) = False Then
                l = XperiosLanguage.GetLanguageString("PartnerFirstName", "Partner First Name")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property PartnerFirstName_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("PartnerFirstName")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Me.PartnerFirstName = "" Then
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

    Public ReadOnly Property PartnerFirstName_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("FirstName")
            If TT = "" Then TT = "Enter FirstName"
            Return TT
        End Get
    End Property


#End Region 'Property PartnerFirstName


#Region "Property PartnerLastname"
    <VSEditor("tblContact", "PartnerLastname", MaxLength:=30)>
    Public Property PartnerLastname As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.PartnerLastname
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim PropertyOldValue As String = Me.ItemModel.PartnerLastname
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.PartnerLastname, value, "PartnerLastname") Then
                        Me.RaisePropertyChanged("PartnerLastname")
                        Me.RaisePropertyChanged("PartnerLastname_Visible")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("PartnerLastname", PropertyOldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property PartnerLastname_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("PartnerLastname", l) = False Then
                l = XperiosLanguage.GetLanguageString("PartnerLastname", "Partner Lastname")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property PartnerLastname_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("PartnerLastname")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Me.PartnerLastname = "" Then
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

    Public ReadOnly Property PartnerLastname_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("LastName")
            If TT = "" Then TT = "Enter LastName"
            Return TT
        End Get
    End Property


#End Region 'Property PartnerLastname


#Region "Property PartnerRequested"
    Public ReadOnly Property PartnerRequested_Formatted As String
        Get
            Dim F = ""
            If UserGetFormattedValue("PartnerRequested", F) = False Then
                If Me.PartnerRequested IsNot Nothing Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PartnerRequested)
                End If
            End If
            Return F
        End Get
    End Property
    <VSEditor("tblVisionAssignment", "PartnerRequested")>
    Public Property PartnerRequested As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    If Me.ItemModel.PartnerRequested IsNot Nothing Then
                        Return Me.ItemModel.PartnerRequested
                    End If
                End If
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim PropertyOldValue As Date? = Me.ItemModel.PartnerRequested
                If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.PartnerRequested, value, "PartnerRequested") Then
                    Me.RaisePropertyChanged("PartnerRequested")
                    Me.RaisePropertyChanged("PartnerRequested_Formatted")
                    Me.RaisePropertyChanged("PartnerRequested_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Date?)("PartnerRequested", PropertyOldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PartnerRequested_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("PartnerRequested", l) = False Then
                l = XperiosLanguage.GetLanguageString("PartnerRequested", "Partner Requested")
            End If
            Return l
        End Get
    End Property
    Public Property PartnerRequested_IsChecked As Boolean
        Get
            Return Me.PartnerRequested IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim PropertyOldValue As Boolean = Me.PartnerRequested IsNot Nothing
            If value = False Then
                Me.PartnerRequested = Nothing
            Else
                Me.PartnerRequested = Date.Now.Date
            End If
            Me.RaisePropertyChanged("PartnerRequested_IsChecked")
            Me.RaisePropertyChanged("PartnerRequested_Visible")
            Me.PropertyModified(Of Boolean)("PartnerRequested_IsChecked", PropertyOldValue, True)

        End Set
    End Property

    Public ReadOnly Property PartnerRequested_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("PartnerRequested")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Me.PartnerRequested Is Nothing Then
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

    Public ReadOnly Property PartnerRequested_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("PartnerRequested")
            If TT = "" Then TT = "Enter PartnerRequested"
            Return TT
        End Get
    End Property


#End Region 'Property PartnerRequested


#Region "Property PartnerResponse"
    <VSEditor("tblVisionAssignment", "PartnerResponse")>
    Public Property PartnerResponse As Byte?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CByte(1)
            Else
                If Me.ItemModel IsNot Nothing Then
                    If Me.ItemModel.PartnerResponse IsNot Nothing Then
                        Return Me.ItemModel.PartnerResponse
                    End If
                End If
            End If
            Return Nothing
        End Get
        Set(value As Byte?)
            If Me.ItemModel IsNot Nothing Then
                Dim PropertyOldValue As Byte? = Me.ItemModel.PartnerResponse
                If Me.ChangePropertyValue(Of Byte?)(Me.ItemModel.PartnerResponse, value, "PartnerResponse") Then
                    Me.RaisePropertyChanged("PartnerResponse")
                    Me.RaisePropertyChanged("PartnerResponse_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Byte?)("PartnerResponse", PropertyOldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PartnerResponse_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("PartnerResponse", l) = False Then
                l = XperiosLanguage.GetLanguageString("PartnerResponse", "Partner Response")
            End If
            Return l
        End Get
    End Property
    Public Property PartnerResponse_IsChecked As Boolean
        Get
            Return Me.PartnerResponse IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim PropertyOldValue As Boolean = Me.PartnerResponse IsNot Nothing
            If value = False Then
                Me.PartnerResponse = Nothing
            Else
            End If
            Me.RaisePropertyChanged("PartnerResponse_IsChecked")
            Me.RaisePropertyChanged("PartnerResponse_Visible")
            Me.PropertyModified(Of Boolean)("PartnerResponse_IsChecked", PropertyOldValue, True)

        End Set
    End Property

    Public ReadOnly Property PartnerResponse_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("PartnerResponse")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PartnerResponse_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("PartnerResponse")
            If TT = "" Then TT = "Enter PartnerResponse"
            Return TT
        End Get
    End Property


#End Region 'Property PartnerResponse


#Region "Property PartnerResponseDate"
    Public ReadOnly Property PartnerResponseDate_Formatted As String
        Get
            Dim F = ""
            If UserGetFormattedValue("PartnerResponseDate", F) = False Then
                If Me.PartnerResponseDate IsNot Nothing Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PartnerResponseDate)
                End If
            End If
            Return F
        End Get
    End Property
    <VSEditor("tblVisionAssignment", "PartnerResponseDate")>
    Public Property PartnerResponseDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    If Me.ItemModel.PartnerResponseDate IsNot Nothing Then
                        Return Me.ItemModel.PartnerResponseDate
                    End If
                End If
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim PropertyOldValue As Date? = Me.ItemModel.PartnerResponseDate
                If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.PartnerResponseDate, value, "PartnerResponseDate") Then
                    Me.RaisePropertyChanged("PartnerResponseDate")
                    Me.RaisePropertyChanged("PartnerResponseDate_Formatted")
                    Me.RaisePropertyChanged("PartnerResponseDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Date?)("PartnerResponseDate", PropertyOldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PartnerResponseDate_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("PartnerResponseDate", l) = False Then
                l = XperiosLanguage.GetLanguageString("PartnerResponseDate", "Partner Response Date")
            End If
            Return l
        End Get
    End Property
    Public Property PartnerResponseDate_IsChecked As Boolean
        Get
            Return Me.PartnerResponseDate IsNot Nothing
        End Get
        Set(value As Boolean)
            Dim PropertyOldValue As Boolean = Me.PartnerResponseDate IsNot Nothing
            If value = False Then
                Me.PartnerResponseDate = Nothing
            Else
                Me.PartnerResponseDate = Date.Now.Date
            End If
            Me.RaisePropertyChanged("PartnerResponseDate_IsChecked")
            Me.RaisePropertyChanged("PartnerResponseDate_Visible")
            Me.PropertyModified(Of Boolean)("PartnerResponseDate_IsChecked", PropertyOldValue, True)

        End Set
    End Property

    Public ReadOnly Property PartnerResponseDate_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("PartnerResponseDate")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Me.PartnerResponseDate Is Nothing Then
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

    Public ReadOnly Property PartnerResponseDate_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("PartnerResponseDate")
            If TT = "" Then TT = "Enter PartnerResponseDate"
            Return TT
        End Get
    End Property


#End Region 'Property PartnerResponseDate


#Region "Property PartnerResponseNote"
    <VSEditor("tblVisionAssignment", "PartnerResponseNote", MaxLength:=255)>
    Public Property PartnerResponseNote As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PartnerResponseNote Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.PartnerResponseNote
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim PropertyOldValue As String = Me.ItemModel.PartnerResponseNote
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.PartnerResponseNote, value, "PartnerResponseNote") Then
                        Me.RaisePropertyChanged("PartnerResponseNote")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("PartnerResponseNote", PropertyOldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property PartnerResponseNote_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("PartnerResponseNote", l) = False Then
                l = XperiosLanguage.GetLanguageString("PartnerResponseNote", "Partner Response Note")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property PartnerResponseNote_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("PartnerResponseNote")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Me.PartnerResponseNote = "" Then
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

    Public ReadOnly Property PartnerResponseNote_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("PartnerResponseNote")
            If TT = "" Then TT = "Enter PartnerResponseNote"
            Return TT
        End Get
    End Property


#End Region 'Property PartnerResponseNote


#Region "Property TeacherFirstName"
    <VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)>
    Public Property TeacherFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.TeacherFirstName
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim PropertyOldValue As String = Me.ItemModel.TeacherFirstName
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.TeacherFirstName, value, "TeacherFirstName") Then
                        Me.RaisePropertyChanged("TeacherFirstName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("TeacherFirstName", PropertyOldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property TeacherFirstName_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("TeacherFirstName", l) = False Then
                l = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property TeacherFirstName_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("TeacherFirstName")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Me.TeacherFirstName = "" Then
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

    Public ReadOnly Property TeacherFirstName_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("FirstName")
            If TT = "" Then TT = "Enter FirstName"
            Return TT
        End Get
    End Property


#End Region 'Property TeacherFirstName


#Region "Property TeacherID"
    <VSEditor("tblVisionAssignment", "TeacherID")>
    Public Property TeacherID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.TeacherID
                End If
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim PropertyOldValue As Guid = Me.ItemModel.TeacherID
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.TeacherID, value, "TeacherID") Then
                    Me.RaisePropertyChanged("TeacherID")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid)("TeacherID", PropertyOldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("TeacherID", l) = False Then
                l = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("TeacherID")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("TeacherID")
            If TT = "" Then TT = "Enter TeacherID"
            Return TT
        End Get
    End Property


#End Region 'Property TeacherID


#Region "Property TeacherLastName"
    <VSEditor("tblContact", "TeacherLastName", MaxLength:=30)>
    Public Property TeacherLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.TeacherLastName
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim PropertyOldValue As String = Me.ItemModel.TeacherLastName
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.TeacherLastName, value, "TeacherLastName") Then
                        Me.RaisePropertyChanged("TeacherLastName")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("TeacherLastName", PropertyOldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property TeacherLastName_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("TeacherLastName", l) = False Then
                l = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property TeacherLastName_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("TeacherLastName")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Me.TeacherLastName = "" Then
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

    Public ReadOnly Property TeacherLastName_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("LastName")
            If TT = "" Then TT = "Enter LastName"
            Return TT
        End Get
    End Property


#End Region 'Property TeacherLastName


#Region "Property VisionAssignment"
    <VSEditor("tblVisionAssignment", "VisionAssignment")>
    Public Property VisionAssignment As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.VisionAssignment
                End If
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim PropertyOldValue As Guid = Me.ItemModel.VisionAssignment
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.VisionAssignment, value, "VisionAssignment") Then
                    Me.RaisePropertyChanged("VisionAssignment")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid)("VisionAssignment", PropertyOldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VisionAssignment_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("VisionAssignment", l) = False Then
                l = XperiosLanguage.GetLanguageString("VisionAssignment", "Vision Assignment")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property VisionAssignment_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("VisionAssignment")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionAssignment_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("VisionAssignment")
            If TT = "" Then TT = "Enter VisionAssignment"
            Return TT
        End Get
    End Property


#End Region 'Property VisionAssignment


#Region "Property VisionPeriod"
    <VSEditor("tblVisionAssignment", "VisionPeriod")>
    Public Property VisionPeriod As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.VisionPeriod
                End If
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim PropertyOldValue As Guid = Me.ItemModel.VisionPeriod
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.VisionPeriod, value, "VisionPeriod") Then
                    Me.RaisePropertyChanged("VisionPeriod")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid)("VisionPeriod", PropertyOldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VisionPeriod_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("VisionPeriod", l) = False Then
                l = XperiosLanguage.GetLanguageString("VisionPeriod", "Vision Period")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property VisionPeriod_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("VisionPeriod")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("VisionPeriod")
            If TT = "" Then TT = "Enter VisionPeriod"
            Return TT
        End Get
    End Property


#End Region 'Property VisionPeriod


#Region "Property VisionPeriodDsc"
    <VSEditor("", "VisionPeriodDsc", MaxLength:=358)>
    Public Property VisionPeriodDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VisionPeriodDsc Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.VisionPeriodDsc
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim PropertyOldValue As String = Me.ItemModel.VisionPeriodDsc
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.VisionPeriodDsc, value, "VisionPeriodDsc") Then
                        Me.RaisePropertyChanged("VisionPeriodDsc")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("VisionPeriodDsc", PropertyOldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property VisionPeriodDsc_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("VisionPeriodDsc", l) = False Then
                l = XperiosLanguage.GetLanguageString("VisionPeriodDsc", "Vision Period")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property VisionPeriodDsc_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("VisionPeriodDsc")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Me.VisionPeriodDsc = "" Then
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

    Public ReadOnly Property VisionPeriodDsc_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("VisionPeriodDsc")
            If TT = "" Then TT = "Enter VisionPeriodDsc"
            Return TT
        End Get
    End Property


#End Region 'Property VisionPeriodDsc


#Region "Property VisionWorkflow"
    <VSEditor("tblVisionAssignment", "VisionWorkflow")>
    Public Property VisionWorkflow As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.VisionWorkflow
                End If
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim PropertyOldValue As Guid = Me.ItemModel.VisionWorkflow
                If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.VisionWorkflow, value, "VisionWorkflow") Then
                    Me.RaisePropertyChanged("VisionWorkflow")
                End If
                Me.ItemModel.MarkAsModified()
                If Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of Guid)("VisionWorkflow", PropertyOldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VisionWorkflow_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("VisionWorkflow", l) = False Then
                l = XperiosLanguage.GetLanguageString("VisionWorkflow", "Vision Workflow")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property VisionWorkflow_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("VisionWorkflow")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VisionWorkflow_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("VisionWorkflow")
            If TT = "" Then TT = "Enter VisionWorkflow"
            Return TT
        End Get
    End Property


#End Region 'Property VisionWorkflow


#Region "Property VisionWorkflowDsc"
    <VSEditor("tblVisionWorkflow", "VisionWorkflowDsc", MaxLength:=100)>
    Public Property VisionWorkflowDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VisionWorkflowDsc Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.VisionWorkflowDsc
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim PropertyOldValue As String = Me.ItemModel.VisionWorkflowDsc
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.VisionWorkflowDsc, value, "VisionWorkflowDsc") Then
                        Me.RaisePropertyChanged("VisionWorkflowDsc")
                    End If
                    Me.ItemModel.MarkAsModified()
                    If Attached = True Then Me.ParentCollection.Modified = True
                    Me.Modified = True
                    Me.PropertyModified(Of String)("VisionWorkflowDsc", PropertyOldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property VisionWorkflowDsc_Label As String
        Get
            Dim l = ""
            If UserGetLabelDsc("VisionWorkflowDsc", l) = False Then
                l = XperiosLanguage.GetLanguageString("VisionWorkflowDsc", "Vision Workflow")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowDsc_Visible As Boolean
        Get
            Dim CheckVal = Me.UserCodeCheckVisibility("VisionWorkflowDsc")
            Select Case CheckVal
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.True_WhenInEditMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        If Me.VisionWorkflowDsc = "" Then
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

    Public ReadOnly Property VisionWorkflowDsc_ToolTip As String
        Get
            Dim TT = Me.UserDefinedToolTip("VisionWorkflowDsc")
            If TT = "" Then TT = "Enter VisionWorkflowDsc"
            Return TT
        End Get
    End Property


#End Region 'Property VisionWorkflowDsc


    Public ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property


    Public Sub New(ParentCollection As VisionAssignment_Select_VisionAssignmentByIdViewModelCollection, Attach As Boolean)
        MyBase.New()
        If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "VisionAssignment_Select_VisionAssignmentByIds"
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub


    Public Shared ReadOnly Property VisionAssignment_Select_VisionAssignmentByIdViewModel_DesignMode() As VisionAssignment_Select_VisionAssignmentByIdViewModel
        Get
            Dim NewViewModel As New VisionAssignment_Select_VisionAssignmentByIdViewModel(New VisionAssignment_Select_VisionAssignmentByIdViewModelCollection(), True)
            Dim NewModel As New VisionAssignment_Select_VisionAssignmentByIdModel()
            NewViewModel.ItemModelBase = NewModel
            Return NewViewModel
        End Get
    End Property


End Class
