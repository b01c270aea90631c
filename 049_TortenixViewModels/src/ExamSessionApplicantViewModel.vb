' Exposes one exam session applicant record to data binding as field properties, each with
' companion _Label, _Visible and _ToolTip properties and, for some fields, a _Formatted one. Each
' field getter tries a fixed design-mode value first, then the typed ItemModel, then the
' LKExamSessionApplicantViewModel lookup row, and returns Nothing when neither source exists.
' Field setters write through ChangePropertyValue into ItemModel, raise change notifications, mark
' the model, the owning ParentCollection and this row as modified, and report the old value to
' PropertyModified. Status and ApplicationRef instead ignore Nothing. The setters read ItemModel
' without a Nothing check, so a model must be assigned before any field is set. Labels,
' visibility, tooltips and formatting first ask a User-prefixed base method, and use the built-in
' text or rule only when that method gives nothing or defers to the data.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.Utilities
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Tortenix.Models


Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel
#Region "Member Variables"
    ''' <summary>
    ''' Backing store for ParentCollection. The field setters below set its Modified flag whenever
    ''' Attached is True.
    ''' </summary>
    Private m_ParentCollection As ExamSessionApplicantViewModelCollection
    Private m_ExamSessionLK As List(Of LKExamSessionViewModel)
    Private m_DiscountCodeLK As List(Of LKDiscountCodeViewModel)
    Private m_BursaryLK As List(Of LKBursaryViewModel)
    Private m_VATCodeLK As List(Of LKVATCodeViewModel)
    Private m_InterestSourceLK As List(Of LKInterestSourceViewModel)
    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
    Private m_LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Private m_ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
    Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Private m_SubjectLK As List(Of LKSubjectViewModel)
    Private m_ContactTagLK As List(Of LKContactTagViewModel)
    Private m_ExamSession_ExamSessionLK As LKExamSessionViewModel
    Private m_PupilID_PupilLK As LKPupilViewModel
    Private m_Debtor_DebtorLK As LKDebtorViewModel
    Private m_Booker_ContactLK As LKContactViewModel
    Private m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
    Private m_DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel
    Private m_Bursary1_BursaryLK As LKBursaryViewModel
    Private m_Bursary2_BursaryLK As LKBursaryViewModel
    Private m_VATCode_VATCodeLK As LKVATCodeViewModel
    Private m_InterestSource_InterestSourceLK As LKInterestSourceViewModel
    Private m_AdditionalInformationForm_TortenixFormLK As LKTortenixFormViewModel
    Private m_LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
    Private m_ExamCentre_ExamBoardCentreLK As LKExamBoardCentreViewModel
    Private m_ExamBoardGrade_ExamBoardGradeLK As LKExamBoardGradeViewModel
    Private m_Subject_SubjectLK As LKSubjectViewModel
    Private m_ExamDetails_IsExpanded As Boolean
#End Region
#Region "Properties"


    ''' <summary>
    ''' The owning collection of this row. Every field setter in this class sets this collection's
    ''' Modified flag while Attached is True, so an attached row needs this assigned before its
    ''' fields are edited.
    ''' </summary>
    Public Property ParentCollection() As ExamSessionApplicantViewModelCollection
        Get
            Return Me.m_ParentCollection
        End Get
        Set(ByVal value As ExamSessionApplicantViewModelCollection)
            ' ParentListCollection is updated only when the value actually changes, which
            ' keeps it in step with m_ParentCollection.
            If MyBase.ChangePropertyValue(Me.m_ParentCollection, value, "") Then
                ' The notification is raised before ParentListCollection is updated, so handlers
                ' of ParentCollection run while ParentListCollection still holds the previous
                ' owner.
                MyBase.RaisePropertyChanged("ParentCollection")
                ' ParentListCollection receives the same object, so code that reads either
                ' property sees the same owner.
                Me.ParentListCollection = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Shadows hides the base property with a typed view of ItemModelBase. DirectCast throws
    ''' InvalidCastException if ItemModelBase holds another model type, and passes Nothing
    ''' through unchanged.
    ''' </summary>
    Public Shadows Property ItemModel() As Tortenix.Xperios.Models.ExamSessionApplicantModel
        Get
            Return DirectCast(MyBase.ItemModelBase, Tortenix.Xperios.Models.ExamSessionApplicantModel)
        End Get
        Set(value As Tortenix.Xperios.Models.ExamSessionApplicantModel)
            ' The value is stored in ItemModelBase, so the typed and untyped views always
            ' refer to the same object.
            MyBase.ItemModelBase = value
        End Set
    End Property


#Region "Apply Generated Properties"

#Region "SAL Generated Properties"
#Region "ExamSessionApplicant Field"
    ''' <summary>
    ''' The VSEditor attribute carries the table name and the column name for this property. Status
    ''' and ApplicationRef also pass a MaxLength.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ExamSessionApplicant")>
    Public Property ExamSessionApplicant As Guid
        Get
            ' In design mode the getter returns a fixed value and reads neither ItemModel nor
            ' the lookup row.
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Me.ItemModel IsNot Nothing) Then
                ' A loaded model always wins over the lookup row because of the ElseIf order, even
                ' when both are present.
                Return Me.ItemModel.ExamSessionApplicant
            ElseIf (Me.LKExamSessionApplicantViewModel IsNot Nothing) Then
                ' The lookup row stores this key under the column "ID", not under the property
                ' name. The other fields read columns named after themselves.
                Return Me.LKExamSessionApplicantViewModel.GetValue(Of Guid)("ID")
            End If
            ' With neither source present, Nothing is converted to the default Guid because the
            ' property type is a value type.
            Return Nothing
        End Get
        Set(value As Guid)
            ' old is read before ChangePropertyValue so that PropertyModified below receives
            ' the value held before this assignment.
            Dim old As Guid = Me.ItemModel.ExamSessionApplicant
            ' Passing Me.ItemModel.ExamSessionApplicant lets ChangePropertyValue compare and
            ' assign in one call. When a property is passed to a ByRef parameter, Visual Basic
            ' copies the result back into the model property after the call returns.
            If (MyBase.ChangePropertyValue(Me.ItemModel.ExamSessionApplicant, value, "ExamSessionApplicant")) Then
                MyBase.RaisePropertyChanged("ExamSessionApplicant")
            End If
            ' This step and the ones after it run whether or not ChangePropertyValue reported
            ' a change. Assigning the current value again still marks the model, the parent
            ' collection and this row as modified.
            Me.ItemModel.MarkAsModified()
            ' The parent collection is flagged only while this row is attached to it.
            If Me.Attached Then
                ' If Attached is True while ParentCollection is Nothing, this line throws
                ' NullReferenceException, so attaching a row and assigning its collection go
                ' together.
                Me.ParentCollection.Modified = True
            End If
            ' MyBase.Modified marks this row view model itself, separately from the model's own
            ' flag set by MarkAsModified above.
            MyBase.Modified = True
            ' The old value captured at the top is passed here together with True. For example,
            ' changing the key from g1 to g2 reports g1 as the previous value.
            MyBase.PropertyModified("ExamSessionApplicant", old, True)
        End Set
    End Property
    Public ReadOnly Property ExamSessionApplicant_Label() As String
        Get
            ' rValue starts empty and is passed to UserGetLabelDsc, which may fill it. Whatever
            ' that call leaves in rValue is returned whenever it reports True.
            Dim rValue As String = ""
            ' EnsembleViewModel.GetTextString is consulted only when UserGetLabelDsc returns
            ' False.
            If (Me.UserGetLabelDsc("ExamSessionApplicant", rValue) = False) Then
                ' GetTextString receives the field name and the spaced English default text, so
                ' the key and the displayed words can differ, as "ExamSessionApplicant" and "Exam
                ' Session Applicant" do here.
                rValue = EnsembleViewModel.GetTextString("ExamSessionApplicant", "Exam Session Applicant")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property ExamSessionApplicant_Visible() As Boolean
        Get
            ' Visibility comes from UserCodeCheckVisibility. For this field, VisibilityByData
            ' shows it in every view mode.
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityByData
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.CommandFilter) Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Any result outside the three handled cases hides the field.
            Return False
        End Get
    End Property
    Public ReadOnly Property ExamSessionApplicant_ToolTip() As String
        Get
            ' UserDefinedToolTip is asked first, and its text is used whenever it is not empty.
            Dim sToolTip As String = Me.UserDefinedToolTip("ExamSessionApplicant")
            ' A Nothing tooltip compares equal to "" in Visual Basic, so it also falls back to
            ' the default text.
            If (sToolTip = "") Then
                ' For example, an empty result from UserDefinedToolTip gives "Enter
                ' ExamSessionApplicant". This default uses the unspaced property name, unlike the
                ' spaced default label text.
                sToolTip = "Enter ExamSessionApplicant"
            End If
            Return sToolTip
        End Get
    End Property
#End Region
#Region "ExamSession Field"
    ''' <summary>
    ''' Uses the same read and write sequence as ExamSessionApplicant. The only difference is that
    ''' the lookup row column here has the same name as the property.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ExamSession")>
    Public Property ExamSession As Guid
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.ExamSession
            ElseIf (Me.LKExamSessionApplicantViewModel IsNot Nothing) Then
                ' GetValue(Of Guid) reads the ExamSession column of the lookup row, and the same
                ' is done for each field below under its own name.
                Return Me.LKExamSessionApplicantViewModel.GetValue(Of Guid)("ExamSession")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            Dim old As Guid = Me.ItemModel.ExamSession
            If (MyBase.ChangePropertyValue(Me.ItemModel.ExamSession, value, "ExamSession")) Then
                MyBase.RaisePropertyChanged("ExamSession")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("ExamSession", old, True)
        End Set
    End Property
    Public ReadOnly Property ExamSession_Label() As String
        Get
            Dim rValue As String = ""
            If (Me.UserGetLabelDsc("ExamSession", rValue) = False) Then
                rValue = EnsembleViewModel.GetTextString("ExamSession", "Exam Session")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property ExamSession_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityByData
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.CommandFilter) Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ExamSession_ToolTip() As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("ExamSession")
            If (sToolTip = "") Then
                sToolTip = "Enter ExamSession"
            End If
            Return sToolTip
        End Get
    End Property
#End Region
#Region "PupilID Field"
    ''' <summary>
    ''' PupilID is a non-nullable Guid, so unlike InvoiceTransID it has no _IsChecked companion. Its
    ''' visibility under VisibilityByData never depends on the stored value.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "PupilID")>
    Public Property PupilID As Guid
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.PupilID
            ElseIf (Me.LKExamSessionApplicantViewModel IsNot Nothing) Then
                Return Me.LKExamSessionApplicantViewModel.GetValue(Of Guid)("PupilID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' Assigning Nothing from Visual Basic code passes the default Guid, which this setter
            ' stores like any other value because a Guid has no null state.
            Dim old As Guid = Me.ItemModel.PupilID
            If (MyBase.ChangePropertyValue(Me.ItemModel.PupilID, value, "PupilID")) Then
                MyBase.RaisePropertyChanged("PupilID")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("PupilID", old, True)
        End Set
    End Property
    Public ReadOnly Property PupilID_Label() As String
        Get
            Dim rValue As String = ""
            If (Me.UserGetLabelDsc("PupilID", rValue) = False) Then
                rValue = EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property PupilID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityByData
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.CommandFilter) Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property PupilID_ToolTip() As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("PupilID")
            If (sToolTip = "") Then
                sToolTip = "Enter PupilID"
            End If
            Return sToolTip
        End Get
    End Property
#End Region
#Region "Debtor Field"
    <VSEditor("tblExamSessionApplicant", "Debtor")>
    Public Property Debtor As Guid
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.Debtor
            ElseIf (Me.LKExamSessionApplicantViewModel IsNot Nothing) Then
                ' Debtor reads the lookup column named after itself, as does every field from
                ' ExamSession onward. Only ExamSessionApplicant reads a differently named column.
                Return Me.LKExamSessionApplicantViewModel.GetValue(Of Guid)("Debtor")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            Dim old As Guid = Me.ItemModel.Debtor
            If (MyBase.ChangePropertyValue(Me.ItemModel.Debtor, value, "Debtor")) Then
                MyBase.RaisePropertyChanged("Debtor")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("Debtor", old, True)
        End Set
    End Property
    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim rValue As String = ""
            If (Me.UserGetLabelDsc("Debtor", rValue) = False) Then
                rValue = EnsembleViewModel.GetTextString("Debtor", "Debtor")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Debtor_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityByData
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.CommandFilter) Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Debtor_ToolTip() As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("Debtor")
            If (sToolTip = "") Then
                sToolTip = "Enter Debtor"
            End If
            Return sToolTip
        End Get
    End Property
#End Region
#Region "Booker Field"
    <VSEditor("tblExamSessionApplicant", "Booker")>
    Public Property Booker As Guid
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.Booker
            ElseIf (Me.LKExamSessionApplicantViewModel IsNot Nothing) Then
                ' The fallback reads the Booker column of the lookup row only when no ItemModel is
                ' loaded.
                Return Me.LKExamSessionApplicantViewModel.GetValue(Of Guid)("Booker")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            Dim old As Guid = Me.ItemModel.Booker
            If (MyBase.ChangePropertyValue(Me.ItemModel.Booker, value, "Booker")) Then
                MyBase.RaisePropertyChanged("Booker")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("Booker", old, True)
        End Set
    End Property
    Public ReadOnly Property Booker_Label() As String
        Get
            Dim rValue As String = ""
            If (Me.UserGetLabelDsc("Booker", rValue) = False) Then
                rValue = EnsembleViewModel.GetTextString("Booker", "Booker")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property Booker_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityByData
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.CommandFilter) Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Booker_ToolTip() As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("Booker")
            If (sToolTip = "") Then
                sToolTip = "Enter Booker"
            End If
            Return sToolTip
        End Get
    End Property
#End Region
#Region "InvoiceTransID Field"
    ''' <summary>
    ''' InvoiceTransID is the only nullable field in this class. That is why it alone has an
    ''' _IsChecked property tied to HasValue, and a CommandFilter visibility rule based on whether a
    ''' value is present.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "InvoiceTransID")>
    Public Property InvoiceTransID As Guid?
        Get
            If (Bootstrapper.isDesignMode) Then
                ' The Guid converts to a Guid? that has a value, so in design mode
                ' InvoiceTransID_IsChecked reads True and the CommandFilter visibility check
                ' treats the invoice as linked.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (Me.ItemModel IsNot Nothing) Then
                ' A model with no invoice yields Nothing rather than a Guid.
                If (Me.ItemModel.InvoiceTransID.HasValue) Then
                    Return Me.ItemModel.InvoiceTransID
                End If
                Return Nothing
            ElseIf (Me.LKExamSessionApplicantViewModel IsNot Nothing) Then
                ' The column is read as Guid?, so a missing invoice stays Nothing.
                Return Me.LKExamSessionApplicantViewModel.GetValue(Of Guid?)("InvoiceTransID")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            ' old is a Guid? and may itself be Nothing, so PropertyModified reports Nothing as the
            ' previous value when an invoice is linked for the first time.
            Dim old As Guid? = Me.ItemModel.InvoiceTransID
            ' Nothing is accepted here and clears the invoice link, because this setter has no
            ' Nothing guard, unlike Status and ApplicationRef.
            If (MyBase.ChangePropertyValue(Me.ItemModel.InvoiceTransID, value, "InvoiceTransID")) Then
                MyBase.RaisePropertyChanged("InvoiceTransID")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("InvoiceTransID", old, True)
        End Set
    End Property
    Public ReadOnly Property InvoiceTransID_Label() As String
        Get
            Dim rValue As String = ""
            If (Me.UserGetLabelDsc("InvoiceTransID", rValue) = False) Then
                rValue = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return rValue
        End Get
    End Property
    ''' <summary>
    ''' The check state is derived from InvoiceTransID.HasValue and is never stored separately.
    ''' </summary>
    Public Property InvoiceTransID_IsChecked() As Boolean
        Get
            ' Reading goes through the InvoiceTransID property rather than the model, so the
            ' design-mode value and the lookup-row fallback affect the check state in the same
            ' way.
            Return Me.InvoiceTransID.HasValue
        End Get
        Set(value As Boolean)
            ' old captures HasValue before any clearing, so PropertyModified receives True when a
            ' linked invoice is unchecked.
            Dim old As Boolean = Me.InvoiceTransID.HasValue
            ' Checking assigns no value. IsChecked keeps reading False until InvoiceTransID
            ' itself is set.
            If (value) Then

            Else
                ' Unchecking clears the link through the InvoiceTransID setter, which also
                ' marks the row and its collection modified.
                Me.InvoiceTransID = Nothing
            End If
            ' These notifications are raised on every assignment, including one that changes
            ' nothing. For example, setting True while no invoice is linked leaves the value False
            ' but still raises both notifications and calls PropertyModified.
            MyBase.RaisePropertyChanged("InvoiceTransID_IsChecked")
            ' InvoiceTransID_Visible depends on HasValue in the CommandFilter view, so it is
            ' refreshed together with the check state.
            MyBase.RaisePropertyChanged("InvoiceTransID_Visible")
            ' After unchecking a linked invoice, the old value reported here is True while the
            ' property now reads False.
            MyBase.PropertyModified("InvoiceTransID_IsChecked", old, True)
        End Set
    End Property
    Public ReadOnly Property InvoiceTransID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityByData
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.CommandFilter) Then
                        ' In the CommandFilter view the field is shown only when an invoice is
                        ' linked.
                        If (Not Me.InvoiceTransID.HasValue) Then
                            ' For example, in the CommandFilter view a row with no invoice returns
                            ' False here, and the same row returns True once any Guid is stored.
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
    Public ReadOnly Property InvoiceTransID_ToolTip() As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("InvoiceTransID")
            If (sToolTip = "") Then
                sToolTip = "Enter InvoiceTransID"
            End If
            Return sToolTip
        End Get
    End Property
#End Region
#Region "Status Field"
    ''' <summary>
    ''' This property has no setter. Its bindings refresh through the Status_Formatted notification
    ''' that the Status setter raises.
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' A formatted value from UserGetFormattedValue takes precedence over the code
            ' table below.
            If (Me.UserGetFormattedValue("Status", FormattedValue) = False) Then
                ' Nothing is handled before the Select Case, so a missing code yields "" without
                ' being compared to the known codes.
                If (Me.Status Is Nothing) Then
                    FormattedValue = ""
                Else
                    ' Codes outside A, C, M and R format as "", the same as Nothing.
                    Select Case Me.Status

                        ' For example, a Status of "C" formats as "Cancelled", while "X" reaches
                        ' Case Else and formats as "".
                        Case "A"
                            FormattedValue = "Active"
                        Case "C"
                            FormattedValue = "Cancelled"
                        Case "M"
                            FormattedValue = "Modification Requested"
                        Case "R"
                            FormattedValue = "Requested Cancellation"

                        Case Else
                            FormattedValue = ""
                    End Select
                End If
            End If
            Return FormattedValue
        End Get
    End Property
    ''' <summary>
    ''' Status holds a one-character code. Status_Formatted lists the codes it turns into text.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "Status", MaxLength:=1)>
    Public Property [Status] As String
        Get
            If (Bootstrapper.isDesignMode) Then
                ' The design-mode code "A" formats as "Active" through Status_Formatted.
                Return "A"
            ElseIf (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.Status
            ElseIf (Me.LKExamSessionApplicantViewModel IsNot Nothing) Then
                Return Me.LKExamSessionApplicantViewModel.GetValue(Of String)("Status")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely: the stored code is kept and nothing is
            ' marked modified. Status therefore cannot be cleared to Nothing through this
            ' setter.
            If (value IsNot Nothing) Then
                ' old is read only after the Nothing guard, so an ignored assignment never reaches
                ' PropertyModified.
                Dim old As String = Me.ItemModel.Status
                If (MyBase.ChangePropertyValue(Me.ItemModel.Status, value, "Status")) Then
                    MyBase.RaisePropertyChanged("Status")
                    ' Status_Formatted is derived from Status, so its bindings are told to
                    ' refresh in the same step.
                    MyBase.RaisePropertyChanged("Status_Formatted")
                End If
                ' These steps sit inside the guard, so for Status they run for any non-Nothing
                ' value, including one equal to the code already stored.
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("Status", old, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Status_Label() As String
        Get
            Dim rValue As String = ""
            If (Me.UserGetLabelDsc("Status", rValue) = False) Then
                rValue = EnsembleViewModel.GetTextString("Status", "Status")
            End If
            Return rValue
        End Get
    End Property
    ''' <summary>
    ''' In the CommandFilter view any non-empty code is shown. This includes a code such as "X",
    ''' which Status_Formatted turns into "".
    ''' </summary>
    Public ReadOnly Property Status_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityByData
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.CommandFilter) Then
                        ' In Visual Basic a Nothing string compares equal to "", so a Status
                        ' of Nothing is also hidden in the CommandFilter view.
                        If (Me.Status = "") Then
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
    Public ReadOnly Property Status_ToolTip() As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("Status")
            If (sToolTip = "") Then
                sToolTip = "Enter Status"
            End If
            Return sToolTip
        End Get
    End Property
#End Region
#Region "ApplicationDateTime Field"
    Public ReadOnly Property ApplicationDateTime_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' A result from UserGetFormattedValue replaces the date text entirely. Otherwise, the
            ' design-mode value 01-Jan-2000 formats as "01-Jan-00" under an English UI culture,
            ' and other cultures change only the month abbreviation.
            If (Me.UserGetFormattedValue("ApplicationDateTime", FormattedValue) = False) Then
                ' The pattern gives a two-digit day, the UI culture's abbreviated month name
                ' and a two-digit year, joined by hyphens.
                FormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture,
                    "{0:dd-MMM-yy}", Me.ApplicationDateTime)
            End If
            Return FormattedValue
        End Get
    End Property
    <VSEditor("tblExamSessionApplicant", "ApplicationDateTime")>
    Public Property ApplicationDateTime As DateTime
        Get
            If (Bootstrapper.isDesignMode) Then
                ' CDate converts this text using the current culture's date rules.
                Return CDate("01-Jan-2000")
            ElseIf (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.ApplicationDateTime
            ElseIf (Me.LKExamSessionApplicantViewModel IsNot Nothing) Then
                Return Me.LKExamSessionApplicantViewModel.GetValue(Of DateTime)("ApplicationDateTime")
            End If
            Return Nothing
        End Get
        Set(value As DateTime)
            Dim old As DateTime = Me.ItemModel.ApplicationDateTime
            ' DateTime equality compares the full value including the time of day. A change of
            ' time alone therefore counts as a change and refreshes ApplicationDateTime_Formatted,
            ' even though the dd-MMM-yy text stays the same.
            If (MyBase.ChangePropertyValue(Me.ItemModel.ApplicationDateTime, value, "ApplicationDateTime")) Then
                MyBase.RaisePropertyChanged("ApplicationDateTime")
                ' ApplicationDateTime_Formatted is derived from this value and is refreshed
                ' with it.
                MyBase.RaisePropertyChanged("ApplicationDateTime_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then
                Me.ParentCollection.Modified = True
            End If
            MyBase.Modified = True
            MyBase.PropertyModified("ApplicationDateTime", old, True)
        End Set
    End Property
    Public ReadOnly Property ApplicationDateTime_Label() As String
        Get
            Dim rValue As String = ""
            If (Me.UserGetLabelDsc("ApplicationDateTime", rValue) = False) Then
                rValue = EnsembleViewModel.GetTextString("ApplicationDateTime", "Application Date Time")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property ApplicationDateTime_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityByData
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.CommandFilter) Then
                        ' #12:00:00 AM# equals the default DateTime, which is also what the
                        ' getter returns through Nothing. An unset date is therefore hidden in
                        ' the CommandFilter view.
                        If (Me.ApplicationDateTime = #12:00:00 AM#) Then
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
    Public ReadOnly Property ApplicationDateTime_ToolTip() As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("ApplicationDateTime")
            If (sToolTip = "") Then
                sToolTip = "Enter ApplicationDateTime"
            End If
            Return sToolTip
        End Get
    End Property
#End Region
#Region "ApplicationRef Field"
    <VSEditor("tblExamSessionApplicant", "ApplicationRef", MaxLength:=20)>
    Public Property ApplicationRef As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(ApplicationRef Value)"
            ElseIf (Me.ItemModel IsNot Nothing) Then
                Return Me.ItemModel.ApplicationRef
            ElseIf (Me.LKExamSessionApplicantViewModel IsNot Nothing) Then
                Return Me.LKExamSessionApplicantViewModel.GetValue(Of String)("ApplicationRef")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' As with Status, Nothing is ignored, leaving the stored reference and the
            ' modified flags untouched.
            If (value IsNot Nothing) Then
                ' As in Status, old is read after the guard, so assigning Nothing leaves
                ' PropertyModified uncalled.
                Dim old As String = Me.ItemModel.ApplicationRef
                ' Unlike Status and ApplicationDateTime, ApplicationRef has no derived _Formatted
                ' property here, so only its own notification is raised.
                If (MyBase.ChangePropertyValue(Me.ItemModel.ApplicationRef, value, "ApplicationRef")) Then
                    MyBase.RaisePropertyChanged("ApplicationRef")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                MyBase.Modified = True
                MyBase.PropertyModified("ApplicationRef", old, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ApplicationRef_Label() As String
        Get
            Dim rValue As String = ""
            If (Me.UserGetLabelDsc("ApplicationRef", rValue) = False) Then
                rValue = EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
            End If
            Return rValue
        End Get
    End Property
    Public ReadOnly Property ApplicationRef_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibilityByData
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.CommandFilter) Then
                        ' A Nothing ApplicationRef compares equal to "" here, so it is hidden
                        ' in the CommandFilter view just like an empty one.
                        If (Me.ApplicationRef = "") Then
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
    Public ReadOnly Property ApplicationRef_ToolTip() As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("ApplicationRef")
            If (sToolTip = "") Then
                sToolTip = "Enter ApplicationRef"
            End If
            Return sToolTip
        End Get
    End Property
#End Region
#End Region
#Region "View Helpers"
    ''' <summary>
    ''' Follows the same order as the other _Formatted properties: a UserGetFormattedValue result
    ''' wins, and otherwise the value is formatted in this getter.
    ''' </summary>
    Public ReadOnly Property Fee_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If (Me.UserGetFormattedValue("Fee", FormattedValue) = False) Then
                ' With no format provider, {0:c} uses the thread's current culture, not the UI
                ' culture used for ApplicationDateTime. For example, 12.5 formats as "£12.50"
                ' under en-GB and "$12.50" under en-US.
                FormattedValue = String.Format("{0:c}",
                    Me.Fee)
            End If
            Return FormattedValue
        End Get
    End Property
#End Region
#End Region
#End Region
End Class
