' Adds edit-card properties for a group record, each backed by a column of ItemModel, with Label,
' Visible and ToolTip companions per field and IsChecked toggles for the optional GUID fields.
' Each getter checks sources in a fixed order: design mode first, then ItemModel, then
' LKGroupViewModel.GetValue by the field name, else the type's default. Each setter captures the
' old model value, writes through ChangePropertyValue, raises change notifications when that
' reports a change, and then calls PropertyModified with the old value. Labels, tooltips,
' visibility and one formatted value first ask user hooks from the base class and use built-in
' text or rules only when the hook supplies nothing.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy

Partial Public Class GroupViewModel
    Inherits RecordCardBaseViewModel(Of GroupModel)

    ''' <summary>
    ''' The VSEditor attribute pairs the property with the strings "tblGroup" and "EnrolmentFee".
    ''' With neither ItemModel nor LKGroupViewModel set, the getter returns Nothing, which a Decimal
    ''' reads as 0. That 0 is also what EnrolmentFee_Visible tests in mode 2.
    ''' </summary>
    <VSEditor("tblGroup", "EnrolmentFee")>
    Public Property EnrolmentFee As Decimal
        Get
            ' Design mode is checked before any model, so a designer surface gets the fixed value
            ' 1 even when no record is loaded.
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.EnrolmentFee
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                Return Me.LKGroupViewModel.GetValue(Of Decimal)("EnrolmentFee")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Decimal)
            ' The setter reads ItemModel without a null check, so it needs a loaded record. The
            ' old value is captured before ChangePropertyValue writes the new one, so
            ' PropertyModified below gets the value from before the edit.
            Dim oldVal = ItemModel.EnrolmentFee
            ' Both notifications are raised only when ChangePropertyValue returns True.
            ' EnrolmentFee_Formatted is raised as well because its text depends on the fee.
            If Me.ChangePropertyValue(Of Decimal)(ItemModel.EnrolmentFee, value, "EnrolmentFee") Then
                Me.RaisePropertyChanged("EnrolmentFee")
                Me.RaisePropertyChanged("EnrolmentFee_Formatted")
            End If
            ' PropertyModified runs even when ChangePropertyValue reports no change, so it is
            ' called on every assignment, including assigning the same value again.
            Me.PropertyModified(Of Decimal)("EnrolmentFee", oldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' A label from UserGetLabelDsc, returned through the ByRef UserText, takes precedence. Only
    ''' when that call returns False is the text looked up through EnsembleViewModel.GetTextString
    ''' with the key "EnrolmentFee" and the default "Enrolment Fee".
    ''' </summary>
    Public ReadOnly Property EnrolmentFee_Label As String
        Get
            Dim UserText As String = ""
            If Not UserGetLabelDsc("EnrolmentFee", UserText) Then UserText = EnsembleViewModel.GetTextString("EnrolmentFee", "Enrolment Fee")
            Return UserText
        End Get
    End Property
    ''' <summary>
    ''' UserCodeCheckVisibility returns a mode. Mode 0 hides the field, mode 1 shows it, and mode 2
    ''' hides it only in ViewMode 0 when the fee is zero.
    ''' </summary>
    Public ReadOnly Property EnrolmentFee_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EnrolmentFee")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    ' Example: mode 2 with ViewMode 0 and a fee of 0 hides the field. The same fee
                    ' in any other ViewMode shows it, as does a fee of 12.50 in ViewMode 0.
                    If Me.ViewMode = 0 AndAlso EnrolmentFee = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            ' Any mode other than 0, 1 or 2 reaches this line, and Nothing converted to Boolean is
            ' False, so the field is hidden.
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' In Visual Basic, the = comparison treats a Nothing string as equal to "". The built-in
    ''' tooltip therefore replaces both an empty and a missing user-defined tooltip.
    ''' </summary>
    Public ReadOnly Property EnrolmentFee_ToolTip As String
        Get
            Dim ToolTipText As String = Me.UserDefinedToolTip("EnrolmentFee")
            If ToolTipText = "" Then ToolTipText = "Enter EnrolmentFee"
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' Unlike the non-nullable fields, this getter falls through to LKGroupViewModel when ItemModel
    ''' exists but its VATCode has no value. An empty VATCode on the record can therefore still show
    ''' the value from LKGroupViewModel.
    ''' </summary>
    <VSEditor("tblGroup", "VATCode")>
    Public Property VATCode As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing AndAlso ItemModel.VATCode.HasValue Then
                Return Me.ItemModel.VATCode
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                Return Me.LKGroupViewModel.GetValue(Of Guid?)("VATCode")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' The old value may be Nothing. It is passed to PropertyModified as a Guid? so that
            ' clearing or first setting the code can both be recorded.
            Dim oldVal = ItemModel.VATCode
            If Me.ChangePropertyValue(Of Guid?)(ItemModel.VATCode, value, "VATCode") Then
                Me.RaisePropertyChanged("VATCode")
            End If
            Me.PropertyModified(Of Guid?)("VATCode", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property VATCode_Label As String
        Get
            Dim UserText As String = ""
            If Not UserGetLabelDsc("VATCode", UserText) Then UserText = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            Return UserText
        End Get
    End Property
    ''' <summary>
    ''' Checked means VATCode currently has a value. Because the getter also consults
    ''' LKGroupViewModel, the box can show as checked while ItemModel.VATCode is empty.
    ''' </summary>
    Public Property VATCode_IsChecked As Boolean
        Get
            Return VATCode.HasValue
        End Get
        Set(value As Boolean)
            Dim oldVal = VATCode.HasValue
            ' Unchecking clears the field through the VATCode setter, which raises its own
            ' notifications and records its own modification, separately from the one recorded for
            ' the check box.
            If value = False Then VATCode = Nothing
            If value = True Then
                ' Checking with an empty AvailableVATCodeLK only shows a message and assigns
                ' nothing. VATCode stays empty, so the IsChecked notification below makes the box
                ' read back as unchecked.
                If AvailableVATCodeLK.Count = 0 Then
                    DisplayMessage($"Select {VATCode_Label}", "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
                Else
                    ' Checking always assigns the first available entry through VATCode_VATCodeLK,
                    ' even when a code was already set.
                    VATCode_VATCodeLK = AvailableVATCodeLK(0)
                    Me.RaisePropertyChanged("VATCode_VATCodeLK")
                End If
            End If
            ' VATCode_Visible is raised too because in mode 2 visibility depends on whether
            ' VATCode has a value, and the toggle may have just changed that.
            Me.RaisePropertyChanged("VATCode_IsChecked")
            Me.RaisePropertyChanged("VATCode_Visible")
            ' The recorded old state is the HasValue read before any change. A failed check with
            ' no entries still records an unchanged False.
            Me.PropertyModified(Of Boolean)("VATCode_IsChecked", oldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' Mode 2 hides the field in ViewMode 0 only when no VATCode is present, so unchecking
    ''' VATCode_IsChecked can hide the field there.
    ''' </summary>
    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If Me.ViewMode = 0 AndAlso Not VATCode.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property VATCode_ToolTip As String
        Get
            Dim ToolTipText As String = Me.UserDefinedToolTip("VATCode")
            If ToolTipText = "" Then ToolTipText = "Enter VATCode"
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' With no ItemModel and no LKGroupViewModel, and also in design mode, the getter returns
    ''' Nothing, which reads as False for a Boolean.
    ''' </summary>
    <VSEditor("tblGroup", "GAEnabled")>
    Public Property GAEnabled As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.GAEnabled
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                Return Me.LKGroupViewModel.GetValue(Of Boolean)("GAEnabled")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' The same order applies as for the other setters: capture the old value, write,
            ' notify on change, then always call PropertyModified.
            Dim oldVal = ItemModel.GAEnabled
            If Me.ChangePropertyValue(Of Boolean)(ItemModel.GAEnabled, value, "GAEnabled") Then
                Me.RaisePropertyChanged("GAEnabled")
            End If
            Me.PropertyModified(Of Boolean)("GAEnabled", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property GAEnabled_Label As String
        Get
            Dim UserText As String = ""
            If Not UserGetLabelDsc("GAEnabled", UserText) Then UserText = EnsembleViewModel.GetTextString("GAEnabled", "GAEnabled")
            Return UserText
        End Get
    End Property
    ''' <summary>
    ''' Mode 2 shows GAEnabled in every ViewMode because both branches return True. Only modes 0 and
    ''' 1 and unknown modes differ, and unknown modes hide it.
    ''' </summary>
    Public ReadOnly Property GAEnabled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GAEnabled")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If Me.ViewMode = 0 Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property GAEnabled_ToolTip As String
        Get
            Dim ToolTipText As String = Me.UserDefinedToolTip("GAEnabled")
            If ToolTipText = "" Then ToolTipText = "Enter GAEnabled"
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' TeacherID follows the same nullable pattern as VATCode. An empty ItemModel.TeacherID falls
    ''' through to the value from LKGroupViewModel.
    ''' </summary>
    <VSEditor("tblGroup", "TeacherID")>
    Public Property TeacherID As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing AndAlso ItemModel.TeacherID.HasValue Then
                Return Me.ItemModel.TeacherID
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                Return Me.LKGroupViewModel.GetValue(Of Guid?)("TeacherID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' As with the other setters, a record must be loaded in ItemModel before the value is
            ' assigned.
            Dim oldVal = ItemModel.TeacherID
            If Me.ChangePropertyValue(Of Guid?)(ItemModel.TeacherID, value, "TeacherID") Then
                Me.RaisePropertyChanged("TeacherID")
            End If
            Me.PropertyModified(Of Guid?)("TeacherID", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim UserText As String = ""
            If Not UserGetLabelDsc("TeacherID", UserText) Then UserText = EnsembleViewModel.GetTextString("TeacherID", "Teacher ID")
            Return UserText
        End Get
    End Property
    ''' <summary>
    ''' The toggle mirrors VATCode_IsChecked. Unchecking clears TeacherID, and checking picks
    ''' AvailableTeacherLK(0) or shows a message when that list is empty.
    ''' </summary>
    Public Property TeacherID_IsChecked As Boolean
        Get
            Return TeacherID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldVal = TeacherID.HasValue
            ' Setting TeacherID to Nothing goes through its setter, so "TeacherID" is notified and
            ' recorded before "TeacherID_IsChecked".
            If value = False Then TeacherID = Nothing
            If value = True Then
                If AvailableTeacherLK.Count = 0 Then
                    DisplayMessage($"Select {TeacherID_Label}", "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
                Else
                    TeacherID_TeacherLK = AvailableTeacherLK(0)
                    Me.RaisePropertyChanged("TeacherID_TeacherLK")
                End If
            End If
            Me.RaisePropertyChanged("TeacherID_IsChecked")
            Me.RaisePropertyChanged("TeacherID_Visible")
            Me.PropertyModified(Of Boolean)("TeacherID_IsChecked", oldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' Mode 2 hides the teacher field only in ViewMode 0 with no teacher set. A set TeacherID shows
    ''' the field in every ViewMode.
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If Me.ViewMode = 0 AndAlso Not TeacherID.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim ToolTipText As String = Me.UserDefinedToolTip("TeacherID")
            If ToolTipText = "" Then ToolTipText = "Enter TeacherID"
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' Department also uses the nullable fallback: an empty ItemModel.Department shows whatever
    ''' LKGroupViewModel holds for "Department".
    ''' </summary>
    <VSEditor("tblGroup", "Department")>
    Public Property Department As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing AndAlso ItemModel.Department.HasValue Then
                Return Me.ItemModel.Department
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                Return Me.LKGroupViewModel.GetValue(Of Guid?)("Department")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            Dim oldVal = ItemModel.Department
            If Me.ChangePropertyValue(Of Guid?)(ItemModel.Department, value, "Department") Then
                Me.RaisePropertyChanged("Department")
            End If
            Me.PropertyModified(Of Guid?)("Department", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property Department_Label As String
        Get
            Dim UserText As String = ""
            If Not UserGetLabelDsc("Department", UserText) Then UserText = EnsembleViewModel.GetTextString("Department", "Department")
            Return UserText
        End Get
    End Property
    ''' <summary>
    ''' Checked state is Department.HasValue. Checking assigns AvailableDepartmentLK(0) through
    ''' Department_DepartmentLK and raises that property so its selector updates.
    ''' </summary>
    Public Property Department_IsChecked As Boolean
        Get
            Return Department.HasValue
        End Get
        Set(value As Boolean)
            Dim oldVal = Department.HasValue
            If value = False Then Department = Nothing
            If value = True Then
                ' With no departments available, the box cannot stay checked. The notification
                ' below re-reads HasValue, which is still False.
                If AvailableDepartmentLK.Count = 0 Then
                    DisplayMessage($"Select {Department_Label}", "No 'Departments' found. Please close this form and define at least one 'Department' in order to select this option")
                Else
                    Department_DepartmentLK = AvailableDepartmentLK(0)
                    Me.RaisePropertyChanged("Department_DepartmentLK")
                End If
            End If
            Me.RaisePropertyChanged("Department_IsChecked")
            Me.RaisePropertyChanged("Department_Visible")
            Me.PropertyModified(Of Boolean)("Department_IsChecked", oldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' In mode 2 with ViewMode 0, the field disappears once Department is cleared, so unchecking
    ''' the toggle can hide it immediately.
    ''' </summary>
    Public ReadOnly Property Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Department")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If Me.ViewMode = 0 AndAlso Not Department.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property Department_ToolTip As String
        Get
            Dim ToolTipText As String = Me.UserDefinedToolTip("Department")
            If ToolTipText = "" Then ToolTipText = "Enter Department"
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' LedgerCode has the same getter fallback as the other optional GUID fields. The ItemModel
    ''' value is used only when it has a value.
    ''' </summary>
    <VSEditor("tblGroup", "LedgerCode")>
    Public Property LedgerCode As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing AndAlso ItemModel.LedgerCode.HasValue Then
                Return Me.ItemModel.LedgerCode
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                Return Me.LKGroupViewModel.GetValue(Of Guid?)("LedgerCode")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            Dim oldVal = ItemModel.LedgerCode
            If Me.ChangePropertyValue(Of Guid?)(ItemModel.LedgerCode, value, "LedgerCode") Then
                Me.RaisePropertyChanged("LedgerCode")
            End If
            Me.PropertyModified(Of Guid?)("LedgerCode", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim UserText As String = ""
            If Not UserGetLabelDsc("LedgerCode", UserText) Then UserText = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
            Return UserText
        End Get
    End Property
    ''' <summary>
    ''' Checking with entries available always replaces any current ledger code with
    ''' AvailableLedgerCodeLK(0).
    ''' </summary>
    Public Property LedgerCode_IsChecked As Boolean
        Get
            Return LedgerCode.HasValue
        End Get
        Set(value As Boolean)
            Dim oldVal = LedgerCode.HasValue
            If value = False Then LedgerCode = Nothing
            If value = True Then
                If AvailableLedgerCodeLK.Count = 0 Then
                    DisplayMessage($"Select {LedgerCode_Label}", "No 'Ledger Codes' found. Please close this form and define at least one 'Ledger Code' in order to select this option")
                Else
                    LedgerCode_LedgerCodeLK = AvailableLedgerCodeLK(0)
                    Me.RaisePropertyChanged("LedgerCode_LedgerCodeLK")
                End If
            End If
            Me.RaisePropertyChanged("LedgerCode_IsChecked")
            Me.RaisePropertyChanged("LedgerCode_Visible")
            Me.PropertyModified(Of Boolean)("LedgerCode_IsChecked", oldVal, True)
        End Set
    End Property
    ''' <summary>
    ''' Mode 2 hides the ledger code in ViewMode 0 only when no code is set.
    ''' </summary>
    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If Me.ViewMode = 0 AndAlso Not LedgerCode.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property LedgerCode_ToolTip As String
        Get
            Dim ToolTipText As String = Me.UserDefinedToolTip("LedgerCode")
            If ToolTipText = "" Then ToolTipText = "Enter LedgerCode"
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' CentreID is a non-nullable Guid, so a loaded ItemModel always wins and LKGroupViewModel is
    ''' consulted only when no ItemModel exists. It has no IsChecked toggle.
    ''' </summary>
    <VSEditor("tblGroup", "CentreID")>
    Public Property CentreID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.CentreID
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                Return Me.LKGroupViewModel.GetValue(Of Guid)("CentreID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' As in the other setters, the old value is read from ItemModel before the write, so a
            ' record must already be loaded.
            Dim oldVal = ItemModel.CentreID
            If Me.ChangePropertyValue(Of Guid)(ItemModel.CentreID, value, "CentreID") Then
                Me.RaisePropertyChanged("CentreID")
            End If
            Me.PropertyModified(Of Guid)("CentreID", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property CentreID_Label As String
        Get
            Dim UserText As String = ""
            If Not UserGetLabelDsc("CentreID", UserText) Then UserText = EnsembleViewModel.GetTextString("CentreID", "Centre ID")
            Return UserText
        End Get
    End Property
    ''' <summary>
    ''' Mode 2 shows CentreID in every ViewMode. Only mode 0, or an unknown mode, hides it.
    ''' </summary>
    Public ReadOnly Property CentreID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If Me.ViewMode = 0 Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property CentreID_ToolTip As String
        Get
            Dim ToolTipText As String = Me.UserDefinedToolTip("CentreID")
            If ToolTipText = "" Then ToolTipText = "Enter CentreID"
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' ServiceType mirrors CentreID: a required Guid with no toggle, taken from ItemModel whenever
    ''' one is present.
    ''' </summary>
    <VSEditor("tblGroup", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ServiceType
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                Return Me.LKGroupViewModel.GetValue(Of Guid)("ServiceType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            Dim oldVal = ItemModel.ServiceType
            If Me.ChangePropertyValue(Of Guid)(ItemModel.ServiceType, value, "ServiceType") Then
                Me.RaisePropertyChanged("ServiceType")
            End If
            Me.PropertyModified(Of Guid)("ServiceType", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim UserText As String = ""
            If Not UserGetLabelDsc("ServiceType", UserText) Then UserText = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            Return UserText
        End Get
    End Property
    ''' <summary>
    ''' As with CentreID, mode 2 always shows ServiceType.
    ''' </summary>
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If Me.ViewMode = 0 Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim ToolTipText As String = Me.UserDefinedToolTip("ServiceType")
            If ToolTipText = "" Then ToolTipText = "Enter ServiceType"
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' A user hook, UserGetFormattedValue, may supply the text. Otherwise the code maps 1 to "Start
    ''' anytime", 2 to "Start of Term", and anything else, including no value, to "".
    ''' </summary>
    Public ReadOnly Property StartDateOption_Formatted As String
        Get
            Dim HoldString As String = ""
            If Not UserGetFormattedValue("StartDateOption", HoldString) Then
                ' When StartDateOption is Nothing, the nullable comparison yields Nothing, and If
                ' treats that as False. Both tests then fail and the text stays "".
                If StartDateOption = 1 Then
                    HoldString = "Start anytime"
                ElseIf StartDateOption = 2 Then
                    HoldString = "Start of Term"
                Else
                    HoldString = ""
                End If
            End If
            Return HoldString
        End Get
    End Property
    ''' <summary>
    ''' In design mode the getter returns 1, so the formatted text there reads "Start anytime". A
    ''' loaded ItemModel is returned as is, even when its value is empty.
    ''' </summary>
    <VSEditor("tblGroup", "StartDateOption")>
    Public Property StartDateOption As Byte?
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.StartDateOption
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                Return Me.LKGroupViewModel.GetValue(Of Byte?)("StartDateOption")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte?)
            ' Assigning Nothing is ignored entirely: no write, no notification and no
            ' PropertyModified. Once set, this field cannot be cleared through this setter.
            If value IsNot Nothing Then
                Dim oldVal = ItemModel.StartDateOption
                ' The write goes through the non-nullable Byte overload using value.Value. The
                ' formatted text is notified along with the value because it is derived from it.
                If Me.ChangePropertyValue(Of Byte)(ItemModel.StartDateOption, value.Value, "StartDateOption") Then
                    Me.RaisePropertyChanged("StartDateOption")
                    Me.RaisePropertyChanged("StartDateOption_Formatted")
                End If
                ' The modification is recorded as a Byte? because the old model value may have
                ' been empty.
                Me.PropertyModified(Of Byte?)("StartDateOption", oldVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property StartDateOption_Label As String
        Get
            Dim UserText As String = ""
            If Not UserGetLabelDsc("StartDateOption", UserText) Then UserText = EnsembleViewModel.GetTextString("StartDateOption", "Start Date Option")
            Return UserText
        End Get
    End Property
    ''' <summary>
    ''' Mode 2 shows the start date option in every ViewMode.
    ''' </summary>
    Public ReadOnly Property StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateOption")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If Me.ViewMode = 0 Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property StartDateOption_ToolTip As String
        Get
            Dim ToolTipText As String = Me.UserDefinedToolTip("StartDateOption")
            If ToolTipText = "" Then ToolTipText = "Define when students can start"
            Return ToolTipText
        End Get
    End Property

    ''' <summary>
    ''' AgeFrom is a Byte, so the setter only ever receives values from 0 to 255. Without a model or
    ''' LKGroupViewModel the getter returns Nothing, which reads as 0.
    ''' </summary>
    <VSEditor("tblGroup", "AgeFrom")>
    Public Property AgeFrom As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AgeFrom
            ElseIf Me.LKGroupViewModel IsNot Nothing Then
                Return Me.LKGroupViewModel.GetValue(Of Byte)("AgeFrom")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            ' As with the other setters, ItemModel must be set, and PropertyModified is called
            ' after every assignment.
            Dim oldVal = ItemModel.AgeFrom
            If Me.ChangePropertyValue(Of Byte)(ItemModel.AgeFrom, value, "AgeFrom") Then
                Me.RaisePropertyChanged("AgeFrom")
            End If
            Me.PropertyModified(Of Byte)("AgeFrom", oldVal, True)
        End Set
    End Property
    Public ReadOnly Property AgeFrom_Label As String
        Get
            Dim UserText As String = ""
            If Not UserGetLabelDsc("AgeFrom", UserText) Then UserText = EnsembleViewModel.GetTextString("AgeFrom", "Age From")
            Return UserText
        End Get
    End Property
    ''' <summary>
    ''' Mode 2 always shows AgeFrom, even when its value is 0, unlike EnrolmentFee, which hides a
    ''' zero in ViewMode 0.
    ''' </summary>
    Public ReadOnly Property AgeFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgeFrom")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    If Me.ViewMode = 0 Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' The default tooltip applies when UserDefinedToolTip returns an empty or missing string.
    ''' </summary>
    Public ReadOnly Property AgeFrom_ToolTip As String
        Get
            Dim ToolTipText As String = Me.UserDefinedToolTip("AgeFrom")
            If ToolTipText = "" Then ToolTipText = "Enter AgeFrom"
            Return ToolTipText
        End Get
    End Property


End Class
