Option Strict On
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Models

Public Class ActivityPlan_ProgressPupilsViewModel
    Inherits ListItemBaseViewModel


    Public ReadOnly Property ParentCollection As ActivityPlan_ProgressPupilsViewModelCollection
        Get
            Return DirectCast(Me.ParentListCollection, ActivityPlan_ProgressPupilsViewModelCollection)
        End Get
    End Property

    Public Property ItemModel As ActivityPlan_ProgressPupilsModel
        Get
            Return DirectCast(Me.ItemModelBase, ActivityPlan_ProgressPupilsModel)
        End Get
        Set(value As ActivityPlan_ProgressPupilsModel)
            Me.ItemModelBase = value
        End Set
    End Property


    <VSEditor("tblAcademicYear", "AcademicYear")>
    Public Property AcademicYear() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AcademicYear
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.AcademicYear
                If Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.AcademicYear, value, "AcademicYear") Then
                    Me.RaisePropertyChanged("AcademicYear")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Guid)("AcademicYear", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("AcademicYear")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblAcademicYearTerm", "AcademicYearTerm")>
    Public Property AcademicYearTerm() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AcademicYearTerm
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.AcademicYearTerm
                If Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.AcademicYearTerm, value, "AcademicYearTerm") Then
                    Me.RaisePropertyChanged("AcademicYearTerm")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Guid)("AcademicYearTerm", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AcademicYearTerm_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("AcademicYearTerm", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property AcademicYearTerm_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYearTerm")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("AcademicYearTerm")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("AcademicYearTerm_ToolTip", "Enter Academic Year Term")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityDsc Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ActivityDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.String)
            If value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.ActivityDsc
                If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.ActivityDsc, value, "ActivityDsc") Then
                    Me.RaisePropertyChanged("ActivityDsc")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.String)("ActivityDsc", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityDsc_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ActivityDsc", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ActivityDsc_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ActivityDsc = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("ActivityDsc")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ActivityDsc_ToolTip", "Enter Activity")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("", "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ActivityPlanDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.String)
            If value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.ActivityPlanDsc
                If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") Then
                    Me.RaisePropertyChanged("ActivityPlanDsc")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.String)("ActivityPlanDsc", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityPlanDsc_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlanDsc", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlanDsc_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityPlanDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ActivityPlanDsc = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("ActivityPlanDsc")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ActivityPlanDsc_ToolTip", "Enter Activity Plan")
            End If
            Return strToolTip
        End Get
    End Property


    Public ReadOnly Property ActivityPlanEndDate_Formatted As String
        Get
            Dim strValue As String = ""
            If UserGetFormattedValue("ActivityPlanEndDate", strValue) = False Then
                If Me.ActivityPlanEndDate.HasValue = True Then
                    strValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ActivityPlanEndDate)
                End If
            End If
            Return strValue
        End Get
    End Property
    <VSEditor("tblActivityPlan", "ActivityPlanEndDate")>
    Public Property ActivityPlanEndDate() As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.ActivityPlanEndDate.HasValue Then
                    Return Me.ItemModel.ActivityPlanEndDate
                Else
                    Return Nothing
                End If

            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.ActivityPlanEndDate
                If Me.ChangePropertyValue(Of System.Nullable(Of System.DateTime))(Me.ItemModel.ActivityPlanEndDate, value, "ActivityPlanEndDate") Then
                    Me.RaisePropertyChanged("ActivityPlanEndDate")
                    Me.RaisePropertyChanged("ActivityPlanEndDate_Formatted")
                    Me.RaisePropertyChanged("ActivityPlanEndDate_Visible")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Nullable(Of System.DateTime))("ActivityPlanEndDate", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityPlanEndDate_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlanEndDate", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ActivityPlanEndDate", "Activity Plan End Date")
            End If
            Return strLabel
        End Get
    End Property
    Public Property ActivityPlanEndDate_IsChecked() As Boolean
        Get
            Return ActivityPlanEndDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.ActivityPlanEndDate.HasValue
            Me.ActivityPlanEndDate = If(value, New System.Nullable(Of DateTime)(DateTime.Now.Date()), Nothing)
            Me.RaisePropertyChanged("ActivityPlanEndDate_IsChecked")
            Me.RaisePropertyChanged("ActivityPlanEndDate_Visible")
            Me.PropertyModified(Of Boolean)("ActivityPlanEndDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityPlanEndDate_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityPlanEndDate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ActivityPlanEndDate.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanEndDate_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("EndDate")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ActivityPlanEndDate_ToolTip", "Enter Activity Plan End Date")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("", "ActivityPlanYear")>
    Public Property ActivityPlanYear() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ActivityPlanYear
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.ActivityPlanYear
                If Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.ActivityPlanYear, value, "ActivityPlanYear") Then
                    Me.RaisePropertyChanged("ActivityPlanYear")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Guid)("ActivityPlanYear", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityPlanYear_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlanYear", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityPlanYear")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("ActivityPlanYear")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ActivityPlanYear_ToolTip", "Enter Activity Plan Year")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblConfiguration", "BusinessName", MaxLength:=128)>
    Public Property BusinessName() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(BusinessName Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.BusinessName
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.String)
            If value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.BusinessName
                If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.BusinessName, value, "BusinessName") Then
                    Me.RaisePropertyChanged("BusinessName")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.String)("BusinessName", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property BusinessName_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("BusinessName", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("BusinessName", "Business Name")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property BusinessName_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("BusinessName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.BusinessName = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property BusinessName_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("BusinessName")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("BusinessName_ToolTip", "Enter Business Name")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("", "BusinessTelNo", MaxLength:=30)>
    Public Property BusinessTelNo() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(BusinessTelNo Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.BusinessTelNo
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.String)
            If value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.BusinessTelNo
                If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.BusinessTelNo, value, "BusinessTelNo") Then
                    Me.RaisePropertyChanged("BusinessTelNo")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.String)("BusinessTelNo", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property BusinessTelNo_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("BusinessTelNo", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("BusinessTelNo", "Business Tel No")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property BusinessTelNo_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("BusinessTelNo")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.BusinessTelNo = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property BusinessTelNo_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("BusinessTelNo")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("BusinessTelNo_ToolTip", "Enter Business Tel No")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ContactName
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.String)
            If value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.ContactName
                If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.ContactName, value, "ContactName") Then
                    Me.RaisePropertyChanged("ContactName")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.String)("ContactName", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ContactName_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ContactName", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ContactName_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ContactName = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ContactName_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("ContactName")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ContactName_ToolTip", "Enter Contact Name")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblTuitionApplicant", "Debtor")>
    Public Property Debtor() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.Debtor.HasValue Then
                    Return Me.ItemModel.Debtor
                Else
                    Return Nothing
                End If

            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.Debtor
                If Me.ChangePropertyValue(Of System.Nullable(Of System.Guid))(Me.ItemModel.Debtor, value, "Debtor") Then
                    Me.RaisePropertyChanged("Debtor")
                    Me.RaisePropertyChanged("Debtor_Visible")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Nullable(Of System.Guid))("Debtor", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Debtor", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return strLabel
        End Get
    End Property
    Public Property Debtor_IsChecked() As Boolean
        Get
            Return Debtor.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.Debtor.HasValue
            Me.Debtor = If(value, New System.Nullable(Of System.Guid)(), Nothing)
            Me.RaisePropertyChanged("Debtor_IsChecked")
            Me.RaisePropertyChanged("Debtor_Visible")
            Me.PropertyModified(Of Boolean)("Debtor_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.Debtor.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("Debtor")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("", "DebtorEmail", MaxLength:=100)>
    Public Property DebtorEmail() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DebtorEmail Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DebtorEmail
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.String)
            If value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.DebtorEmail
                If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.DebtorEmail, value, "DebtorEmail") Then
                    Me.RaisePropertyChanged("DebtorEmail")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.String)("DebtorEmail", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DebtorEmail_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("DebtorEmail", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property DebtorEmail_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DebtorEmail")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.DebtorEmail = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DebtorEmail_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("DebtorEmail")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("DebtorEmail_ToolTip", "Enter Debtor Email")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("", "DebtorFirstName", MaxLength:=30)>
    Public Property DebtorFirstName() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DebtorFirstName Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DebtorFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.String)
            If value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.DebtorFirstName
                If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.DebtorFirstName, value, "DebtorFirstName") Then
                    Me.RaisePropertyChanged("DebtorFirstName")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.String)("DebtorFirstName", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DebtorFirstName_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("DebtorFirstName", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property DebtorFirstName_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DebtorFirstName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.DebtorFirstName = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("DebtorFirstName")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("DebtorFirstName_ToolTip", "Enter Debtor First Name")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("", "DebtorLastName", MaxLength:=30)>
    Public Property DebtorLastName() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DebtorLastName Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DebtorLastName
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.String)
            If value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.DebtorLastName
                If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.DebtorLastName, value, "DebtorLastName") Then
                    Me.RaisePropertyChanged("DebtorLastName")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.String)("DebtorLastName", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DebtorLastName_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("DebtorLastName", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property DebtorLastName_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DebtorLastName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.DebtorLastName = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DebtorLastName_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("DebtorLastName")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("DebtorLastName_ToolTip", "Enter Debtor Last Name")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("", "DebtorTitle", MaxLength:=10)>
    Public Property DebtorTitle() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DebtorTitle Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DebtorTitle
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.String)
            If value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.DebtorTitle
                If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.DebtorTitle, value, "DebtorTitle") Then
                    Me.RaisePropertyChanged("DebtorTitle")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.String)("DebtorTitle", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DebtorTitle_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("DebtorTitle", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("DebtorTitle", "Debtor Title")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property DebtorTitle_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DebtorTitle")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.DebtorTitle = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DebtorTitle_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("DebtorTitle")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("DebtorTitle_ToolTip", "Enter Debtor Title")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("", "FirstName", MaxLength:=30)>
    Public Property FirstName() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.FirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.String)
            If value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.FirstName
                If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.FirstName, value, "FirstName") Then
                    Me.RaisePropertyChanged("FirstName")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.String)("FirstName", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property FirstName_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("FirstName", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FirstName")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.FirstName = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property FirstName_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("FirstName")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("FirstName_ToolTip", "Enter First Name")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("", "FromEmail", MaxLength:=128)>
    Public Property FromEmail() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FromEmail Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.FromEmail
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.String)
            If value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.FromEmail
                If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.FromEmail, value, "FromEmail") Then
                    Me.RaisePropertyChanged("FromEmail")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.String)("FromEmail", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property FromEmail_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("FromEmail", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property FromEmail_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FromEmail")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.FromEmail = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property FromEmail_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("FromEmail")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("FromEmail_ToolTip", "Enter From Email")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblActivityPlanYear", "NewActivityPlan")>
    Public Property NewActivityPlan() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.NewActivityPlan.HasValue Then
                    Return Me.ItemModel.NewActivityPlan
                Else
                    Return Nothing
                End If

            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.NewActivityPlan
                If Me.ChangePropertyValue(Of System.Nullable(Of System.Guid))(Me.ItemModel.NewActivityPlan, value, "NewActivityPlan") Then
                    Me.RaisePropertyChanged("NewActivityPlan")
                    Me.RaisePropertyChanged("NewActivityPlan_Visible")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Nullable(Of System.Guid))("NewActivityPlan", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property NewActivityPlan_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("NewActivityPlan", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("NewActivityPlan", "New Activity Plan")
            End If
            Return strLabel
        End Get
    End Property
    Public Property NewActivityPlan_IsChecked() As Boolean
        Get
            Return NewActivityPlan.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.NewActivityPlan.HasValue
            Me.NewActivityPlan = If(value, New System.Nullable(Of System.Guid)(), Nothing)
            Me.RaisePropertyChanged("NewActivityPlan_IsChecked")
            Me.RaisePropertyChanged("NewActivityPlan_Visible")
            Me.PropertyModified(Of Boolean)("NewActivityPlan_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property NewActivityPlan_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("NewActivityPlan")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.NewActivityPlan.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property NewActivityPlan_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("ActivityPlan")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("NewActivityPlan_ToolTip", "Enter New Activity Plan")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblActivityPlanYear", "NewActivityPlanYear")>
    Public Property NewActivityPlanYear() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.NewActivityPlanYear.HasValue Then
                    Return Me.ItemModel.NewActivityPlanYear
                Else
                    Return Nothing
                End If

            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.NewActivityPlanYear
                If Me.ChangePropertyValue(Of System.Nullable(Of System.Guid))(Me.ItemModel.NewActivityPlanYear, value, "NewActivityPlanYear") Then
                    Me.RaisePropertyChanged("NewActivityPlanYear")
                    Me.RaisePropertyChanged("NewActivityPlanYear_Visible")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Nullable(Of System.Guid))("NewActivityPlanYear", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property NewActivityPlanYear_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("NewActivityPlanYear", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("NewActivityPlanYear", "New Activity Plan Year")
            End If
            Return strLabel
        End Get
    End Property
    Public Property NewActivityPlanYear_IsChecked() As Boolean
        Get
            Return NewActivityPlanYear.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.NewActivityPlanYear.HasValue
            Me.NewActivityPlanYear = If(value, New System.Nullable(Of System.Guid)(), Nothing)
            Me.RaisePropertyChanged("NewActivityPlanYear_IsChecked")
            Me.RaisePropertyChanged("NewActivityPlanYear_Visible")
            Me.PropertyModified(Of Boolean)("NewActivityPlanYear_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property NewActivityPlanYear_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("NewActivityPlanYear")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.NewActivityPlanYear.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property NewActivityPlanYear_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("ActivityPlanYear")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("NewActivityPlanYear_ToolTip", "Enter New Activity Plan Year")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblPupilSchool", "NewSchoolID")>
    Public Property NewSchoolID() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.NewSchoolID.HasValue Then
                    Return Me.ItemModel.NewSchoolID
                Else
                    Return Nothing
                End If

            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.NewSchoolID
                If Me.ChangePropertyValue(Of System.Nullable(Of System.Guid))(Me.ItemModel.NewSchoolID, value, "NewSchoolID") Then
                    Me.RaisePropertyChanged("NewSchoolID")
                    Me.RaisePropertyChanged("NewSchoolID_Visible")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Nullable(Of System.Guid))("NewSchoolID", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property NewSchoolID_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("NewSchoolID", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("NewSchoolID", "New School ID")
            End If
            Return strLabel
        End Get
    End Property
    Public Property NewSchoolID_IsChecked() As Boolean
        Get
            Return NewSchoolID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.NewSchoolID.HasValue
            Me.NewSchoolID = If(value, New System.Nullable(Of System.Guid)(), Nothing)
            Me.RaisePropertyChanged("NewSchoolID_IsChecked")
            Me.RaisePropertyChanged("NewSchoolID_Visible")
            Me.PropertyModified(Of Boolean)("NewSchoolID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property NewSchoolID_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("NewSchoolID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.NewSchoolID.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property NewSchoolID_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("SchoolID")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("NewSchoolID_ToolTip", "Enter New School ID")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("", "PreviousAcademicYearEnd")>
    Public Property PreviousAcademicYearEnd() As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then Return Date.MinValue
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.PreviousAcademicYearEnd.HasValue Then
                    Return Me.ItemModel.PreviousAcademicYearEnd
                Else
                    Return Nothing
                End If

            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.PreviousAcademicYearEnd
                If Me.ChangePropertyValue(Of System.Nullable(Of System.DateTime))(Me.ItemModel.PreviousAcademicYearEnd, value, "PreviousAcademicYearEnd") Then
                    Me.RaisePropertyChanged("PreviousAcademicYearEnd")
                    Me.RaisePropertyChanged("PreviousAcademicYearEnd_Visible")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Nullable(Of System.DateTime))("PreviousAcademicYearEnd", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PreviousAcademicYearEnd_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("PreviousAcademicYearEnd", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("PreviousAcademicYearEnd", "Previous Academic Year End")
            End If
            Return strLabel
        End Get
    End Property
    Public Property PreviousAcademicYearEnd_IsChecked() As Boolean
        Get
            Return PreviousAcademicYearEnd.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.PreviousAcademicYearEnd.HasValue
            Me.RaisePropertyChanged("PreviousAcademicYearEnd_IsChecked")
            Me.RaisePropertyChanged("PreviousAcademicYearEnd_Visible")
            Me.PropertyModified(Of Boolean)("PreviousAcademicYearEnd_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PreviousAcademicYearEnd_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PreviousAcademicYearEnd")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PreviousAcademicYearEnd_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("PreviousAcademicYearEnd")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("PreviousAcademicYearEnd_ToolTip", "Enter Previous Academic Year End")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public Property ProgressActivitiesAutomatically() As System.Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ProgressActivitiesAutomatically
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.ProgressActivitiesAutomatically
                If Me.ChangePropertyValue(Of System.Boolean)(Me.ItemModel.ProgressActivitiesAutomatically, value, "ProgressActivitiesAutomatically") Then
                    Me.RaisePropertyChanged("ProgressActivitiesAutomatically")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Boolean)("ProgressActivitiesAutomatically", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ProgressActivitiesAutomatically_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ProgressActivitiesAutomatically", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesAutomatically_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressActivitiesAutomatically")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ProgressActivitiesAutomatically_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("ProgressActivitiesAutomatically")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically_ToolTip", "Enter Progress Activities Automatically")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public Property ProgressActivitiesDiscountsReApply() As System.Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ProgressActivitiesDiscountsReApply
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.ProgressActivitiesDiscountsReApply
                If Me.ChangePropertyValue(Of System.Boolean)(Me.ItemModel.ProgressActivitiesDiscountsReApply, value, "ProgressActivitiesDiscountsReApply") Then
                    Me.RaisePropertyChanged("ProgressActivitiesDiscountsReApply")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Boolean)("ProgressActivitiesDiscountsReApply", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ProgressActivitiesDiscountsReApply_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ProgressActivitiesDiscountsReApply", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesDiscountsReApply_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressActivitiesDiscountsReApply")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ProgressActivitiesDiscountsReApply_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("ProgressActivitiesDiscountsReApply")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply_ToolTip", "Enter Progress Activities Discounts Re Apply")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblServiceType", "ProgressActivitiesToNewActivityPlan")>
    Public Property ProgressActivitiesToNewActivityPlan() As System.Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ProgressActivitiesToNewActivityPlan
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.ProgressActivitiesToNewActivityPlan
                If Me.ChangePropertyValue(Of System.Boolean)(Me.ItemModel.ProgressActivitiesToNewActivityPlan, value, "ProgressActivitiesToNewActivityPlan") Then
                    Me.RaisePropertyChanged("ProgressActivitiesToNewActivityPlan")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Boolean)("ProgressActivitiesToNewActivityPlan", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ProgressActivitiesToNewActivityPlan_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ProgressActivitiesToNewActivityPlan", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesToNewActivityPlan_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressActivitiesToNewActivityPlan")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ProgressActivitiesToNewActivityPlan_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("ProgressActivitiesToNewActivityPlan")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan_ToolTip", "Enter Progress Activities To New Activity Plan")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblServiceType", "ProgressWhenNoSchool")>
    Public Property ProgressWhenNoSchool() As System.Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ProgressWhenNoSchool
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.ProgressWhenNoSchool
                If Me.ChangePropertyValue(Of System.Boolean)(Me.ItemModel.ProgressWhenNoSchool, value, "ProgressWhenNoSchool") Then
                    Me.RaisePropertyChanged("ProgressWhenNoSchool")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Boolean)("ProgressWhenNoSchool", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ProgressWhenNoSchool_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ProgressWhenNoSchool", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ProgressWhenNoSchool", "Progress When No School")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ProgressWhenNoSchool_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProgressWhenNoSchool")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ProgressWhenNoSchool_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("ProgressWhenNoSchool")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ProgressWhenNoSchool_ToolTip", "Enter Progress When No School")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblTuitionApplicant", "PupilID")>
    Public Property PupilID() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.PupilID.HasValue Then
                    Return Me.ItemModel.PupilID
                Else
                    Return Nothing
                End If

            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.PupilID
                If Me.ChangePropertyValue(Of System.Nullable(Of System.Guid))(Me.ItemModel.PupilID, value, "PupilID") Then
                    Me.RaisePropertyChanged("PupilID")
                    Me.RaisePropertyChanged("PupilID_Visible")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Nullable(Of System.Guid))("PupilID", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PupilID_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("PupilID", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return strLabel
        End Get
    End Property
    Public Property PupilID_IsChecked() As Boolean
        Get
            Return PupilID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.PupilID.HasValue
            Me.PupilID = If(value, New System.Nullable(Of System.Guid)(), Nothing)
            Me.RaisePropertyChanged("PupilID_IsChecked")
            Me.RaisePropertyChanged("PupilID_Visible")
            Me.PropertyModified(Of Boolean)("PupilID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.PupilID.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilID_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("PupilID")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("", "PupilSchoolYear")>
    Public Property PupilSchoolYear() As System.Int32
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.PupilSchoolYear
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Int32)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.PupilSchoolYear
                If Me.ChangePropertyValue(Of System.Int32)(Me.ItemModel.PupilSchoolYear, value, "PupilSchoolYear") Then
                    Me.RaisePropertyChanged("PupilSchoolYear")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Int32)("PupilSchoolYear", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PupilSchoolYear_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("PupilSchoolYear", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property PupilSchoolYear_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilSchoolYear")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.PupilSchoolYear = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PupilSchoolYear_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("PupilSchoolYear")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("PupilSchoolYear_ToolTip", "Enter Pupil School Year")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblTuitionApplicant", "Remission")>
    Public Property Remission() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.Remission.HasValue Then
                    Return Me.ItemModel.Remission
                Else
                    Return Nothing
                End If

            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.Remission
                If Me.ChangePropertyValue(Of System.Nullable(Of System.Guid))(Me.ItemModel.Remission, value, "Remission") Then
                    Me.RaisePropertyChanged("Remission")
                    Me.RaisePropertyChanged("Remission_Visible")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Nullable(Of System.Guid))("Remission", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Remission_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Remission", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return strLabel
        End Get
    End Property
    Public Property Remission_IsChecked() As Boolean
        Get
            Return Remission.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.Remission.HasValue
            Me.Remission = If(value, New System.Nullable(Of System.Guid)(), Nothing)
            Me.RaisePropertyChanged("Remission_IsChecked")
            Me.RaisePropertyChanged("Remission_Visible")
            Me.PropertyModified(Of Boolean)("Remission_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Remission_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.Remission.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Remission_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("Remission")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("Remission_ToolTip", "Enter Remission")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("", "ReplyEmail", MaxLength:=128)>
    Public Property ReplyEmail() As System.String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ReplyEmail Value)"
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ReplyEmail
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.String)
            If value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.ReplyEmail
                If Me.ChangePropertyValue(Of System.String)(Me.ItemModel.ReplyEmail, value, "ReplyEmail") Then
                    Me.RaisePropertyChanged("ReplyEmail")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.String)("ReplyEmail", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ReplyEmail_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ReplyEmail", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ReplyEmail_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReplyEmail")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.ReplyEmail = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ReplyEmail_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("ReplyEmail")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ReplyEmail_ToolTip", "Enter Reply Email")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("", "SchoolYearTo")>
    Public Property SchoolYearTo() As System.Int32
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.SchoolYearTo
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Int32)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.SchoolYearTo
                If Me.ChangePropertyValue(Of System.Int32)(Me.ItemModel.SchoolYearTo, value, "SchoolYearTo") Then
                    Me.RaisePropertyChanged("SchoolYearTo")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Int32)("SchoolYearTo", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SchoolYearTo_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("SchoolYearTo", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("SchoolYearTo", "School Year To")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property SchoolYearTo_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SchoolYearTo")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.SchoolYearTo = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property SchoolYearTo_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("SchoolYearTo")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("SchoolYearTo_ToolTip", "Enter School Year To")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblServiceType", "ServiceType")>
    Public Property ServiceType() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ServiceType
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.ServiceType
                If Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.ServiceType, value, "ServiceType") Then
                    Me.RaisePropertyChanged("ServiceType")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Guid)("ServiceType", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ServiceType_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ServiceType", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("ServiceType")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory() As System.Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ServiceTypeCategory
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Byte)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.ServiceTypeCategory
                If Me.ChangePropertyValue(Of System.Byte)(Me.ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
                    Me.RaisePropertyChanged("ServiceTypeCategory")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Byte)("ServiceTypeCategory", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ServiceTypeCategory_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("ServiceTypeCategory", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ServiceTypeCategory_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceTypeCategory")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("ServiceTypeCategory")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ServiceTypeCategory_ToolTip", "Enter Service Type Category")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("", "StartAcademicYear")>
    Public Property StartAcademicYear() As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then Return Date.MinValue
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.StartAcademicYear.HasValue Then
                    Return Me.ItemModel.StartAcademicYear
                Else
                    Return Nothing
                End If

            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.StartAcademicYear
                If Me.ChangePropertyValue(Of System.Nullable(Of System.DateTime))(Me.ItemModel.StartAcademicYear, value, "StartAcademicYear") Then
                    Me.RaisePropertyChanged("StartAcademicYear")
                    Me.RaisePropertyChanged("StartAcademicYear_Visible")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Nullable(Of System.DateTime))("StartAcademicYear", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property StartAcademicYear_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("StartAcademicYear", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("StartAcademicYear", "Start Academic Year")
            End If
            Return strLabel
        End Get
    End Property
    Public Property StartAcademicYear_IsChecked() As Boolean
        Get
            Return StartAcademicYear.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.StartAcademicYear.HasValue
            Me.RaisePropertyChanged("StartAcademicYear_IsChecked")
            Me.RaisePropertyChanged("StartAcademicYear_Visible")
            Me.PropertyModified(Of Boolean)("StartAcademicYear_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property StartAcademicYear_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StartAcademicYear")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StartAcademicYear_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("StartAcademicYear")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("StartAcademicYear_ToolTip", "Enter Start Academic Year")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblTuitionApplicant", "Subsidy")>
    Public Property Subsidy() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.Subsidy.HasValue Then
                    Return Me.ItemModel.Subsidy
                Else
                    Return Nothing
                End If

            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.Subsidy
                If Me.ChangePropertyValue(Of System.Nullable(Of System.Guid))(Me.ItemModel.Subsidy, value, "Subsidy") Then
                    Me.RaisePropertyChanged("Subsidy")
                    Me.RaisePropertyChanged("Subsidy_Visible")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Nullable(Of System.Guid))("Subsidy", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Subsidy_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("Subsidy", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return strLabel
        End Get
    End Property
    Public Property Subsidy_IsChecked() As Boolean
        Get
            Return Subsidy.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.Subsidy.HasValue
            Me.Subsidy = If(value, New System.Nullable(Of System.Guid)(), Nothing)
            Me.RaisePropertyChanged("Subsidy_IsChecked")
            Me.RaisePropertyChanged("Subsidy_Visible")
            Me.PropertyModified(Of Boolean)("Subsidy_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Subsidy_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.Subsidy.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Subsidy_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("Subsidy")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("Subsidy_ToolTip", "Enter Subsidy")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
    Public Property TuitionApplicant() As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.TuitionApplicant
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.TuitionApplicant
                If Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.TuitionApplicant, value, "TuitionApplicant") Then
                    Me.RaisePropertyChanged("TuitionApplicant")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Guid)("TuitionApplicant", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TuitionApplicant_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("TuitionApplicant", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("TuitionApplicant")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("TuitionApplicant_ToolTip", "Enter Tuition Applicant")
            End If
            Return strToolTip
        End Get
    End Property


    <VSEditor("tblActivityPlan", "VenueID")>
    Public Property VenueID() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.VenueID.HasValue Then
                    Return Me.ItemModel.VenueID
                Else
                    Return Nothing
                End If

            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue = Me.ItemModel.VenueID
                If Me.ChangePropertyValue(Of System.Nullable(Of System.Guid))(Me.ItemModel.VenueID, value, "VenueID") Then
                    Me.RaisePropertyChanged("VenueID")
                    Me.RaisePropertyChanged("VenueID_Visible")
                End If : Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of System.Nullable(Of System.Guid))("VenueID", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property VenueID_Label() As String
        Get
            Dim strLabel As String = ""
            If Not Me.UserGetLabelDsc("VenueID", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If
            Return strLabel
        End Get
    End Property
    Public Property VenueID_IsChecked() As Boolean
        Get
            Return VenueID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.VenueID.HasValue
            Me.VenueID = If(value, New System.Nullable(Of System.Guid)(), Nothing)
            Me.RaisePropertyChanged("VenueID_IsChecked")
            Me.RaisePropertyChanged("VenueID_Visible")
            Me.PropertyModified(Of Boolean)("VenueID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property VenueID_Visible() As System.Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VenueID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.VenueID.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VenueID_ToolTip() As String
        Get
            Dim strToolTip As String = Me.UserDefinedToolTip("VenueID")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("VenueID_ToolTip", "Enter Venue ID")
            End If
            Return strToolTip
        End Get
    End Property


#Region " Child Declarations "

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            Return Me.ParentCollection?.RootViewModel
        End Get
    End Property

#End Region


    Public Sub New(ByVal ParentCollection As ActivityPlan_ProgressPupilsViewModelCollection, ByVal Attach As Boolean)
        If Bootstrapper.IsDesignMode Then
            'do nothing
        Else
            Me.ParentListCollection = ParentCollection : Me.Attached = Attach
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "ActivityPlan_ProgressPupilss"
        Me.InitialiseViewModel()
    End Sub

End Class
