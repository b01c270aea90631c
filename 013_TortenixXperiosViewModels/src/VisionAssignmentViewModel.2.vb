Imports System.ComponentModel
Imports Tortenix.Xperios.ViewModels.VisionAssignmentItemViewModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class VisionAssignmentViewModel
    Inherits ListModifyItemBaseViewModel


#Region "Properties"
#End Region

#Region "Constructor"
    Public Sub New(ByVal ParentCollection As VisionAssignmentViewModelCollection,
            ByVal Attach As Boolean,
            ByVal ItemModel As Core.IBaseModel,
            Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)

        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel


        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "VisionAssignments"
        Me.VisionAssignmentItemViewModelCollection = New VisionAssignmentItemViewModelCollection(Me.RootViewModel, Me, True)

        InitialiseViewModel()


    End Sub

    Public Function AddVisionAssignmentItem() As VisionAssignmentItemViewModel
        Dim oModel As VisionAssignmentItemModel = Me.ItemModel.AddVisionAssignmentItem
        Dim vm As New VisionAssignmentItemViewModel(Me.VisionAssignmentItemViewModelCollection, True, oModel, Nothing, False)
        Me.Modified = True
        Me.VisionAssignmentItemViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)
        Return vm
    End Function

    Protected Overrides Sub InitLookupViewModel()
        Dim lkvm As LKVisionAssignmentViewModel
        lkvm = New LKVisionAssignmentViewModel
        lkvm.LKVisionAssignmentModel = New LKVisionAssignmentModel
        Me.LKViewModel = lkvm
    End Sub


#End Region

#Region "LK Properties"
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.TeacherLK
            End If
            Return m_TeacherLK
        End Get
        Set(value As List(Of LKTeacherViewModel))
            If ChangePropertyValue(Of List(Of LKTeacherViewModel))(Me.m_TeacherLK, value, "") Then
                RaisePropertyChanged("Teacher")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            Dim retval = GetAvailableLK(Of LKTeacherViewModel)()
            If retval IsNot Nothing Then
                Return retval.ToList
            End If
            If Me.TeacherLK IsNot Nothing Then
                Return FilterLookup(Of LKTeacherViewModel)("Teacher", Me.TeacherLK)
            End If


        End Get
    End Property


    Public Property VisionPeriodLK As List(Of LKVisionPeriodViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.VisionPeriodLK
            End If
            Return m_VisionPeriodLK
        End Get
        Set(value As List(Of LKVisionPeriodViewModel))
            If ChangePropertyValue(Of List(Of LKVisionPeriodViewModel))(Me.m_VisionPeriodLK, value, "") Then
                RaisePropertyChanged("VisionPeriod")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableVisionPeriodLK As List(Of LKVisionPeriodViewModel)
        Get
            Dim retval = GetAvailableLK(Of LKVisionPeriodViewModel)()
            If retval IsNot Nothing Then
                Return retval.ToList
            End If
            If Me.VisionPeriodLK IsNot Nothing Then
                Return FilterLookup(Of LKVisionPeriodViewModel)("VisionPeriod", Me.VisionPeriodLK)
            End If


        End Get
    End Property


    Public Property VisionWorkflowLK As List(Of LKVisionWorkflowViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.VisionWorkflowLK
            End If
            Return m_VisionWorkflowLK
        End Get
        Set(value As List(Of LKVisionWorkflowViewModel))
            If ChangePropertyValue(Of List(Of LKVisionWorkflowViewModel))(Me.m_VisionWorkflowLK, value, "") Then
                RaisePropertyChanged("VisionWorkflow")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableVisionWorkflowLK As List(Of LKVisionWorkflowViewModel)
        Get
            Dim retval = GetAvailableLK(Of LKVisionWorkflowViewModel)()
            If retval IsNot Nothing Then
                Return retval.ToList
            End If
            If Me.VisionWorkflowLK IsNot Nothing Then
                Return FilterLookup(Of LKVisionWorkflowViewModel)("VisionWorkflow", Me.VisionWorkflowLK)
            End If


        End Get
    End Property


    Public Property VisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.VisionWorkflowItemLK
            End If
            Return m_VisionWorkflowItemLK
        End Get
        Set(value As List(Of LKVisionWorkflowItemViewModel))
            If ChangePropertyValue(Of List(Of LKVisionWorkflowItemViewModel))(Me.m_VisionWorkflowItemLK, value, "") Then
                RaisePropertyChanged("VisionWorkflowItem")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableVisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)
        Get
            Dim retval = GetAvailableLK(Of LKVisionWorkflowItemViewModel)()
            If retval IsNot Nothing Then
                Return retval.ToList
            End If
            If Me.VisionWorkflowItemLK IsNot Nothing Then
                Return FilterLookup(Of LKVisionWorkflowItemViewModel)("VisionWorkflowItem", Me.VisionWorkflowItemLK)
            End If


        End Get
    End Property

#End Region

#Region "Child Properties"

    <VSEditor("tblVisionAssignment", "PartnerResponseDate")> Public Overridable Property PartnerResponseDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then return  CType("01-Jan-2000", Date)
            If Me.ItemModel IsNot Nothing Then Return ItemModel.PartnerResponseDate
            If Me.LKVisionAssignmentViewModel IsNot Nothing Then Return Me.LKVisionAssignmentViewModel.GetValue(Of Date?)("PartnerResponseDate")
            Return Nothing
        End Get
        Set
            If Me.ItemModel IsNot Nothing Then
                Dim prevVal = Me.ItemModel.PartnerResponseDate
                If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.PartnerResponseDate, value, "PartnerResponseDate") Then

                    RaisePropertyChanged("PartnerResponseDate")
                    RaisePropertyChanged("PartnerResponseDate_Formatted")
                    RaisePropertyChanged("PartnerResponseDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Not Me.Attached Then
                Else
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Date?)("PartnerResponseDate", prevVal, True)
            End If
        End Set
    End Property
    Public Readonly Property PartnerResponseDate_Label as string
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc( "PartnerResponseDate" , LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("PartnerResponseDate", "Partner Response Date" )
        End Get
    End Property
    Public Property PartnerResponseDate_IsChecked As Boolean
        Get
            Return PartnerResponseDate.HasValue
        End Get
        Set(value As Boolean)
            Dim prevVal = PartnerResponseDate.HasValue
            If value Then
                PartnerResponseDate = Date.Now.Date
            Else
                PartnerResponseDate = Nothing
            End If
            RaisePropertyChanged("PartnerResponseDate_IsChecked")
            RaisePropertyChanged("PartnerResponseDate_Visible")
            Me.PropertyModified(Of Boolean)("PartnerResponseDate_IsChecked", prevVal, True)
        End Set
    End Property
    Public Readonly Property PartnerResponseDate_Visible as boolean
        Get
            Select UserCodeCheckVisibility("PartnerResponseDate")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide: return false
                case TortenixCoreEnums.CheckVisibilityEnum.Show: return  true
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Me.ViewMode
                        case TortenixCoreEnums.ViewModeEnum.modify
                            If Me.PartnerResponseDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            return True

                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Readonly Property PartnerResponseDate_ToolTip As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("PartnerResponseDate")
            If ToolTipStr <> "" Then Return ToolTipStr
            Return XperiosLanguage.GetLanguageString("PartnerResponseDate_ToolTip", "Enter Partner Response Date" )
        End Get
    End Property
    <VSEditor("tblVisionAssignment", "PartnerResponseNote", MaxLength := 255)> Public Overridable Property PartnerResponseNote As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PartnerResponseNote Value)"
            If Me.ItemModel IsNot Nothing Then Return ItemModel.PartnerResponseNote
            If Me.LKVisionAssignmentViewModel IsNot Nothing Then Return Me.LKVisionAssignmentViewModel.GetValue(Of String)("PartnerResponseNote")
            Return Nothing
        End Get
        Set
            If Not value Is Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim prevVal = Me.ItemModel.PartnerResponseNote
                    If Me.ChangePropertyValue(Of String)(Me.ItemModel.PartnerResponseNote, value, "PartnerResponseNote") Then
                        RaisePropertyChanged("PartnerResponseNote")
                     End If
                    Me.ItemModel.MarkAsModified()
                    If Not Me.Attached Then
                    Else
                        Me.ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified(of String)("PartnerResponseNote", prevVal, True)
                End If
            End If
        End Set
    End Property
    Public Readonly Property PartnerResponseNote_Label as string
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc( "PartnerResponseNote" , LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("PartnerResponseNote", "Partner Response Note" )
        End Get
    End Property
    Public Readonly Property PartnerResponseNote_Visible as boolean
        Get
            Select UserCodeCheckVisibility("PartnerResponseNote")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide: return false
                case TortenixCoreEnums.CheckVisibilityEnum.Show: return  true
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Me.ViewMode
                        case TortenixCoreEnums.ViewModeEnum.modify
                            If Me.PartnerResponseNote = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            return True

                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Readonly Property PartnerResponseNote_ToolTip As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("PartnerResponseNote")
            If ToolTipStr <> "" Then Return ToolTipStr
            Return XperiosLanguage.GetLanguageString("PartnerResponseNote_ToolTip", "Enter Partner Response Note" )
        End Get
    End Property
    <VSEditor("tblVisionAssignment", "TeacherID")> Public Overridable Property TeacherID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return ItemModel.TeacherID
            If Me.LKVisionAssignmentViewModel IsNot Nothing Then Return Me.LKVisionAssignmentViewModel.GetValue(Of Guid)("TeacherID")
            Return nothing
        End Get
        Set
            If Not Me.ItemModel is Nothing then
                Dim prevVal = Me.ItemModel.TeacherID
                If me.ChangePropertyValue(Of Guid)(me.ItemModel.TeacherID,value, "TeacherID") Then

                    RaisePropertyChanged("TeacherID")
                    RaisePropertyChanged("TeacherID_TeacherIDLK")

                End If
                me.ItemModel.MarkAsModified
                If Not Me.Attached then
                Else
                    me.ParentCollection.Modified = True
                End If
                me.Modified = True
                Me.PropertyModified(Of Guid)("TeacherID", prevVal, True)
            End If
        End Set
    End Property
    Public Readonly Property TeacherID_Label as string
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc( "TeacherID" , LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID" )
        End Get
    End Property
    Public Readonly Property TeacherID_Visible as boolean
        Get
            Select UserCodeCheckVisibility("TeacherID")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide: return false
                case TortenixCoreEnums.CheckVisibilityEnum.Show: return  true
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Me.ViewMode
                        case Else
                            return True

                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Readonly Property TeacherID_ToolTip As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("TeacherID")
            If ToolTipStr <> "" Then Return ToolTipStr
            Return XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID" )
        End Get
    End Property
    <VSEditor("tblVisionAssignment", "VisionAssignment")> Public Overridable Property VisionAssignment As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return ItemModel.VisionAssignment
            If Me.LKVisionAssignmentViewModel IsNot Nothing Then Return Me.LKVisionAssignmentViewModel.GetValue(Of Guid)("ID")
            Return nothing
        End Get
        Set
            If Not Me.ItemModel is Nothing then
                Dim prevVal = Me.ItemModel.VisionAssignment
                If me.ChangePropertyValue(Of Guid)(me.ItemModel.VisionAssignment,value, "VisionAssignment") Then

                    RaisePropertyChanged("VisionAssignment")

                End If
                me.ItemModel.MarkAsModified
                If Not Me.Attached then
                Else
                    me.ParentCollection.Modified = True
                End If
                me.Modified = True
                Me.PropertyModified(Of Guid)("VisionAssignment", prevVal, True)
            End If
        End Set
    End Property
    Public Readonly Property VisionAssignment_Label as string
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc( "VisionAssignment" , LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("VisionAssignment", "Vision Assignment" )
        End Get
    End Property
    Public Readonly Property VisionAssignment_Visible as boolean
        Get
            Select UserCodeCheckVisibility("VisionAssignment")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide: return false
                case TortenixCoreEnums.CheckVisibilityEnum.Show: return  true
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Me.ViewMode
                        case Else
                            return True

                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Readonly Property VisionAssignment_ToolTip As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("VisionAssignment")
            If ToolTipStr <> "" Then Return ToolTipStr
            Return XperiosLanguage.GetLanguageString("VisionAssignment_ToolTip", "Enter Vision Assignment" )
        End Get
    End Property
    <VSEditor("tblVisionAssignment", "VisionPeriod")> Public Overridable Property VisionPeriod As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return ItemModel.VisionPeriod
            If Me.LKVisionAssignmentViewModel IsNot Nothing Then Return Me.LKVisionAssignmentViewModel.GetValue(Of Guid)("VisionPeriod")
            Return nothing
        End Get
        Set
            If Not Me.ItemModel is Nothing then
                Dim prevVal = Me.ItemModel.VisionPeriod
                If me.ChangePropertyValue(Of Guid)(me.ItemModel.VisionPeriod,value, "VisionPeriod") Then

                    RaisePropertyChanged("VisionPeriod")
                    RaisePropertyChanged("VisionPeriod_VisionPeriodLK")

                End If
                me.ItemModel.MarkAsModified
                If Not Me.Attached then
                Else
                    me.ParentCollection.Modified = True
                End If
                me.Modified = True
                Me.PropertyModified(Of Guid)("VisionPeriod", prevVal, True)
            End If
        End Set
    End Property
    Public Readonly Property VisionPeriod_Label as string
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc( "VisionPeriod" , LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("VisionPeriod", "Vision Period" )
        End Get
    End Property
    Public Readonly Property VisionPeriod_Visible as boolean
        Get
            Select UserCodeCheckVisibility("VisionPeriod")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide: return false
                case TortenixCoreEnums.CheckVisibilityEnum.Show: return  true
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Me.ViewMode
                        case Else
                            return True

                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Readonly Property VisionPeriod_ToolTip As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("VisionPeriod")
            If ToolTipStr <> "" Then Return ToolTipStr
            Return XperiosLanguage.GetLanguageString("VisionPeriod_ToolTip", "Enter Vision Period" )
        End Get
    End Property
    <VSEditor("tblVisionAssignment", "VisionWorkflow")> Public Overridable Property VisionWorkflow As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return ItemModel.VisionWorkflow
            If Me.LKVisionAssignmentViewModel IsNot Nothing Then Return Me.LKVisionAssignmentViewModel.GetValue(Of Guid)("VisionWorkflow")
            Return nothing
        End Get
        Set
            If Not Me.ItemModel is Nothing then
                Dim prevVal = Me.ItemModel.VisionWorkflow
                If me.ChangePropertyValue(Of Guid)(me.ItemModel.VisionWorkflow,value, "VisionWorkflow") Then

                    RaisePropertyChanged("VisionWorkflow")
                    RaisePropertyChanged("VisionWorkflow_VisionWorkflowLK")

                End If
                me.ItemModel.MarkAsModified
                If Not Me.Attached then
                Else
                    me.ParentCollection.Modified = True
                End If
                me.Modified = True
                Me.PropertyModified(Of Guid)("VisionWorkflow", prevVal, True)
            End If
        End Set
    End Property
    Public Readonly Property VisionWorkflow_Label as string
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc( "VisionWorkflow" , LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("VisionWorkflow", "Vision Workflow" )
        End Get
    End Property
    Public Readonly Property VisionWorkflow_Visible as boolean
        Get
            Select UserCodeCheckVisibility("VisionWorkflow")
                case TortenixCoreEnums.CheckVisibilityEnum.Hide: return false
                case TortenixCoreEnums.CheckVisibilityEnum.Show: return  true
                case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Me.ViewMode
                        case Else
                            return True

                    End Select

                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Readonly Property VisionWorkflow_ToolTip As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("VisionWorkflow")
            If ToolTipStr <> "" Then Return ToolTipStr
            Return XperiosLanguage.GetLanguageString("VisionWorkflow_ToolTip", "Enter Vision Workflow" )
        End Get
    End Property


    Public Property VisionAssignmentItemViewModelCollection As VisionAssignmentItemViewModelCollection
        Get
            Return _VisionAssignmentItemViewModelCollection
        End Get
        Set
            _VisionAssignmentItemViewModelCollection = Value
        End Set
    End Property
    Public Property CurrentVisionAssignmentItemViewModel As VisionAssignmentItemViewModel
        Get
            Return Me.VisionAssignmentItemViewModelCollection.CurrentListViewModel
        End Get

        Set(value As VisionAssignmentItemViewModel)
            If Me.ChangePropertyValue(Of VisionAssignmentItemViewModel)(Me.VisionAssignmentItemViewModelCollection.CurrentListViewModel, value, "") Then
                RaisePropertyChanged("CurrentVisionAssignmentItemViewModel")
            End If
        End Set
    End Property

    Public ReadOnly Property LKVisionAssignmentViewModel As LKVisionAssignmentViewModel
        Get
            Return CType(LKViewModel, LKVisionAssignmentViewModel)
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        'Returns root view model 
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.RootViewModel
        End Get
    End Property

#End Region

#Region "NON Concurrent Child Properties"

    <VSEditor("tblTeacher", "DateStarted")> Public ReadOnly Property TeacherID_DateStarted As Date?
        Get
            If Bootstrapper.IsDesignMode Then  return  CType("01-Jan-2000", Date)
            Dim LKViewModel = Me.TeacherID_TeacherLK
            If LKViewModel Is Nothing Then Return Nothing
            Return LKViewModel.DateStarted
        End Get

    End Property

    Public ReadOnly Property TeacherID_DateStarted_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("TeacherID_DateStarted", FormattedValue) Then Return FormattedValue

            If Not TeacherID_DateStarted.HasValue Then Return FormattedValue
            Return string.Format(System.Threading.Thread.CurrentThread.CurrentUICulture,"{0:dd-MMM-yy}",TeacherID_DateStarted)

        End Get
    End Property
    Public ReadOnly Property TeacherID_DateStarted_Label as string
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc( "TeacherID_DateStarted" , LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("DateStarted", "Date Started" )
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateStarted_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("TeacherID_DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.modify
                            If Me.TeacherID_DateStarted Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "DateFinished")> Public ReadOnly Property TeacherID_DateFinished As Date?
        Get
            If Bootstrapper.IsDesignMode Then  return  CType("01-Jan-2000", Date)
            Dim LKViewModel = Me.TeacherID_TeacherLK
            If LKViewModel Is Nothing Then Return Nothing
            Return LKViewModel.DateFinished
        End Get

    End Property

    Public ReadOnly Property TeacherID_DateFinished_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If UserGetFormattedValue("TeacherID_DateFinished", FormattedValue) Then Return FormattedValue

            If Not TeacherID_DateFinished.HasValue Then Return FormattedValue
            Return string.Format(System.Threading.Thread.CurrentThread.CurrentUICulture,"{0:dd-MMM-yy}",TeacherID_DateFinished)

        End Get
    End Property
    Public ReadOnly Property TeacherID_DateFinished_Label as string
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc( "TeacherID_DateFinished" , LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("DateFinished", "Date Finished" )
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateFinished_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("TeacherID_DateFinished")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.modify
                            If Me.TeacherID_DateFinished Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "PayReference", MaxLength := 20)> Public ReadOnly Property TeacherID_PayReference As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PayReference Value)"
            Dim LKViewModel = Me.TeacherID_TeacherLK
            If LKViewModel Is Nothing Then Return Nothing
            Return LKViewModel.PayReference
        End Get

    End Property

    Public ReadOnly Property TeacherID_PayReference_Label as string
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc( "TeacherID_PayReference" , LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("PayReference", "Pay Reference" )
        End Get
    End Property
    Public ReadOnly Property TeacherID_PayReference_Visible As Boolean
        Get
            Select UserCodeCheckVisibility("TeacherID_PayReference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.modify
                            If Me.TeacherID_PayReference = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTeacher", "DOB")> Public ReadOnly Property TeacherID_DOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then  return  CType("01-Jan-2000", Date)
            Dim LKViewModel = Me.TeacherID_TeacherLK
            If LKViewModel Is Nothing Then Return Nothing
            Return LKViewModel.DOB
        End Get

    End Property

#End Region


End Class
