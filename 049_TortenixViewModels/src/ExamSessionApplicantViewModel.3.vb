' Exposes the VAT, interest-source, additional-information and leave fields of an exam session
' applicant for data binding. Each field has a value property plus label, tooltip and visibility
' properties, and some also have formatted-text or check-box properties. Every value getter reads
' from ItemModel when one is loaded, otherwise from LKExamSessionApplicantViewModel by column
' name, and returns a fixed placeholder in design mode. Every setter writes into ItemModel through
' ChangePropertyValue, raises notifications, marks the model, the attached parent collection and
' this view model as modified, and then reports the old value to PropertyModified. Label, tooltip,
' formatting and visibility first ask user hooks and fall back to built-in defaults.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.ViewModels

Partial Public Class ExamSessionApplicantViewModel

    Inherits PupilActivityViewModel

#Region " Property VATRate "
    ''' <summary>
    ''' The attribute carries the table and column name this property edits.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "VATRate")>
    Public Property VATRate As Single
        Get
            ' Design mode returns a fixed value so a designer surface can render the field without
            ' any model loaded.
            If Bootstrapper.isDesignMode = True Then
                Return 1
            End If
            ' Source order: a loaded ItemModel wins, and the LK view model is read by column name
            ' only when no ItemModel exists.
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.VATRate
            ElseIf Me.LKExamSessionApplicantViewModel IsNot Nothing Then
                Return Me.LKExamSessionApplicantViewModel.GetValue(Of Single)("VATRate")
            End If
            ' With neither source, Nothing converts to 0 for a Single, so a missing row reads the
            ' same as a zero rate.
            Return Nothing
        End Get
        Set(ByVal value As Single)
            ' The old value is captured before ChangePropertyValue is handed the model property,
            ' so PropertyModified at the end receives the value as it was before this assignment.
            Dim oldValue As Single = Me.ItemModel.VATRate
            ' The notification is raised only when ChangePropertyValue reports a change, but the
            ' modified flags below are set even when the same value is assigned again.
            If Me.ChangePropertyValue(Of Single)(Me.ItemModel.VATRate, value, "VATRate") Then
                Me.RaisePropertyChanged("VATRate")
            End If
            ' Modification is recorded at three levels: the model row, the owning collection when
            ' this item is attached to one, and this view model.
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' PropertyModified runs last, so a handler sees the new value already stored and all
            ' modified flags already set.
            Me.PropertyModified(Of Single)("VATRate", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property VATRate_Label As String
        Get
            Dim dsc As String = ""
            ' The user hook gets first say and is given dsc. When it returns False, the text is
            ' looked up by key, and the supplied default is used when no text is defined for that
            ' key.
            If UserGetLabelDsc("VATRate", dsc) = False Then
                dsc = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            ' User code can force the field shown or hidden. CodeNotPresent falls through to the
            ' default rule, and any other result hides the field.
            Select Case Me.UserCodeCheckVisibility("VATRate")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.CodeNotPresent
                    ' In Normal view mode a zero rate is hidden, so VATRate 0 returns False and
                    ' 17.5 returns True. Every other view mode shows the field whatever its value.
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        If Me.VATRate = 0 Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VATRate_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("VATRate")
            ' VB string comparison treats Nothing as equal to "", so a hook that returns either
            ' one gets the default "Enter ..." prompt.
            If tip = "" Then
                tip = "Enter VATRate"
            End If
            Return tip
        End Get
    End Property

#End Region

#Region " Property VATValue "

    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim dsc As String = ""
            If UserGetFormattedValue("VATValue", dsc) = False Then
                ' The c format uses the current culture's currency pattern, so 12.5 gives $12.50
                ' under en-US. A user hook can replace this text entirely.
                dsc = String.Format("{0:c}", Me.VATValue)
            End If
            Return dsc
        End Get
    End Property

    <VSEditor("tblExamSessionApplicant", "VATValue")>
    Public Property VATValue As Decimal
        Get
            If Bootstrapper.isDesignMode = True Then
                Return 1
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.VATValue
            ElseIf Me.LKExamSessionApplicantViewModel IsNot Nothing Then
                Return Me.LKExamSessionApplicantViewModel.GetValue(Of Decimal)("VATValue")
            End If
            ' Nothing converts to 0 for a Decimal result, so the formatted text shows a zero
            ' amount when no source is available.
            Return Nothing
        End Get
        Set(ByVal value As Decimal)
            Dim oldValue As Decimal = Me.ItemModel.VATValue
            If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.VATValue, value, "VATValue") Then
                Me.RaisePropertyChanged("VATValue")
                ' The formatted text is derived from VATValue, so both names are announced
                ' whenever the stored amount changes.
                Me.RaisePropertyChanged("VATValue_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Decimal)("VATValue", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property VATValue_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("VATValue", dsc) = False Then
                dsc = EnsembleViewModel.GetTextString("VATValue", "VATValue")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATValue")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.CodeNotPresent
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        ' In Normal view mode a zero amount is hidden, so 0 returns False and 0.01
                        ' returns True.
                        If Me.VATValue = 0 Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VATValue_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("VATValue")
            If tip = "" Then
                tip = "Enter VATValue"
            End If
            Return tip
        End Get
    End Property

#End Region

#Region " Property InterestSource "

    <VSEditor("tblExamSessionApplicant", "InterestSource")>
    Public Property InterestSource As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode = True Then
                ' Design mode returns a fixed placeholder Guid in place of model data.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel IsNot Nothing Then
                ' An unset model field comes back as a Nullable with no value, which the IsChecked
                ' and Visible properties read as unchecked and hidden.
                If Me.ItemModel.InterestSource.HasValue = True Then
                    Return Me.ItemModel.InterestSource
                Else : Return Nothing
                End If
            ElseIf Me.LKExamSessionApplicantViewModel IsNot Nothing Then
                Return Me.LKExamSessionApplicantViewModel.GetValue(Of Nullable(Of Guid))("InterestSource")
            End If
            Return Nothing
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' Same write sequence as the VAT fields: capture the old value, change, notify, mark
            ' modified at model, collection and view-model level, then report.
            Dim oldValue As Nullable(Of Guid) = Me.ItemModel.InterestSource
            If Me.ChangePropertyValue(Of Nullable(Of Guid))(Me.ItemModel.InterestSource, value, "InterestSource") Then
                Me.RaisePropertyChanged("InterestSource")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Nullable(Of Guid))("InterestSource", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property InterestSource_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("InterestSource", dsc) = False Then
                dsc = EnsembleViewModel.GetTextString("InterestSource", "Interest Source")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Check-box view of the optional reference. It is checked exactly when InterestSource has a
    ''' value.
    ''' </summary>
    Public Property InterestSource_IsChecked As Boolean
        Get
            Return Me.InterestSource.HasValue
        End Get

        Set(value As Boolean)
            Dim oldValue As Boolean = Me.InterestSource.HasValue
            Dim tmpValue As Nullable(Of Guid) = Me.InterestSource
            ' Unchecking clears the reference through the InterestSource setter, so the usual
            ' modified flags and PropertyModified also fire for the Guid itself.
            If value = False Then
                tmpValue = Nothing
                Me.InterestSource = tmpValue
            Else
                ' Checking needs at least one lookup entry. With an empty list only a message is
                ' shown and InterestSource keeps its current value.
                If Me.AvailableInterestSourceLK.Count = 0 Then
                    DisplayMessage("Select " & Me.InterestSource_Label, "No 'Interest Sources' found. Please close this form and define at least one 'Interest Source' in order to select this option")
                Else
                    ' Checking selects the entry at index 0 through the lookup property rather
                    ' than writing a Guid directly. It also replaces any earlier choice, so
                    ' checking while the second entry is selected switches back to the first.
                    Me.InterestSource_InterestSourceLK = Me.AvailableInterestSourceLK(0)
                    Me.RaisePropertyChanged("InterestSource_InterestSourceLK")
                End If
            End If
            ' These notifications fire on every path, including the empty-list one, so a bound
            ' check box re-reads HasValue and shows unchecked again when nothing could be
            ' selected.
            Me.RaisePropertyChanged("InterestSource_IsChecked")
            Me.RaisePropertyChanged("InterestSource_Visible")
            ' oldValue is HasValue before the change, so PropertyModified sees the transition, for
            ' example False to True after a successful check.
            Me.PropertyModified(Of Boolean)("InterestSource_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property InterestSource_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InterestSource")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.CodeNotPresent
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        ' In Normal view mode an unset reference hides the field; other view modes
                        ' show it so it can be filled in.
                        If Me.InterestSource.HasValue = False Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InterestSource_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("InterestSource")
            If tip = "" Then
                tip = "Enter InterestSource"
            End If
            Return tip
        End Get
    End Property

#End Region

#Region " Property AdditionalInformationXML "

    Public ReadOnly Property AdditionalInformationXML_Formatted As String
        Get
            Dim dsc As String = ""
            If UserGetFormattedValue("AdditionalInformationXML", dsc) = False Then
                ' Unless a user hook supplies text, the raw XML is passed through
                ' CoreFunctions.FormatXMLContent. Reading AdditionalInformationXML here can
                ' trigger its deferred load.
                dsc = CoreFunctions.FormatXMLContent(Me.AdditionalInformationXML)
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Besides the table and column, the attribute carries a MaxLength of 10000 for this column.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "AdditionalInformationXML", MaxLength:=10000)>
    Public Property AdditionalInformationXML As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(AdditionalInformationXML Value)"
            End If
            If Me.ItemModel IsNot Nothing Then
                ' A row in Create state skips the deferred load, and the getter returns whatever
                ' the model currently holds.
                If Not Me.ItemModel.ObjectState = ObjectStateEnum.Create Then
                    ' The Read flag stops repeat loads. The Reading flag stops a nested load while
                    ' one is already in progress, for example when the load itself reads this
                    ' property.
                    If Not Me.ItemModel.AdditionalInformationXML_Read AndAlso Not Me.ItemModel.AdditionalInformationXML_Reading Then
                        ' Deferred loading of the value
                        Me.ReadAdditionalInformationXML()
                    End If
                End If
                ' The value is returned after the load call, so the first read on an existing row
                ' already sees the loaded content.
                Return Me.ItemModel.AdditionalInformationXML
            ElseIf Me.LKExamSessionApplicantViewModel IsNot Nothing Then
                Return Me.LKExamSessionApplicantViewModel.GetValue(Of String)("AdditionalInformationXML")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' An assignment of Nothing is ignored entirely, with no change, no notifications and
            ' no modified flags. To clear the text, assign "".
            If Not value Is Nothing Then
                Dim oldValue As String = Me.ItemModel.AdditionalInformationXML
                If Me.ChangePropertyValue(Of String)(Me.ItemModel.AdditionalInformationXML, value, "AdditionalInformationXML") Then
                    Me.RaisePropertyChanged("AdditionalInformationXML")
                    Me.RaisePropertyChanged("AdditionalInformationXML_Formatted")
                End If
                ' Besides the row-level MarkAsModified, this column has its own modified flag on
                ' the model. It is set even when the value did not change.
                Me.ItemModel.AdditionalInformationXML_Modified = True
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of String)("AdditionalInformationXML", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationXML_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AdditionalInformationXML", dsc) = False Then
                dsc = EnsembleViewModel.GetTextString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationXML_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationXML")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.CodeNotPresent
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        ' Nothing and "" both compare equal to "" in VB, so missing or empty XML
                        ' hides the field in Normal view mode. Evaluating visibility can itself
                        ' start the deferred load.
                        If Me.AdditionalInformationXML = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationXML_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("AdditionalInformationXML")
            If tip = "" Then
                tip = "Enter AdditionalInformationXML"
            End If
            Return tip
        End Get
    End Property

#End Region

#Region " Property AdditionalInformationForm "

    <VSEditor("tblExamSessionApplicant", "AdditionalInformationForm")>
    Public Property AdditionalInformationForm As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.AdditionalInformationForm.HasValue = True Then
                    Return Me.ItemModel.AdditionalInformationForm
                Else : Return Nothing
                End If
            ElseIf Me.LKExamSessionApplicantViewModel IsNot Nothing Then
                Return Me.LKExamSessionApplicantViewModel.GetValue(Of Nullable(Of Guid))("AdditionalInformationForm")
            End If
            Return Nothing
        End Get
        Set(ByVal value As Nullable(Of Guid))
            Dim oldValue As Nullable(Of Guid) = Me.ItemModel.AdditionalInformationForm
            If Me.ChangePropertyValue(Of Nullable(Of Guid))(Me.ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then
                Me.RaisePropertyChanged("AdditionalInformationForm")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Nullable(Of Guid))("AdditionalInformationForm", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("AdditionalInformationForm", dsc) = False Then
                dsc = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Same check-box pattern as InterestSource, with AvailableTortenixFormLK as the source of the
    ''' default entry.
    ''' </summary>
    Public Property AdditionalInformationForm_IsChecked As Boolean
        Get
            Return Me.AdditionalInformationForm.HasValue
        End Get

        Set(value As Boolean)
            Dim oldValue As Boolean = Me.AdditionalInformationForm.HasValue
            Dim tmpValue As Nullable(Of Guid) = Me.AdditionalInformationForm
            If value = False Then
                tmpValue = Nothing
                Me.AdditionalInformationForm = tmpValue
            Else
                ' With no forms in the lookup list, checking only shows a message titled with this
                ' field's label and leaves AdditionalInformationForm unchanged.
                If Me.AvailableTortenixFormLK.Count = 0 Then
                    DisplayMessage("Select " & Me.AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                Else
                    ' The first available form becomes the selection, replacing any form chosen
                    ' earlier.
                    Me.AdditionalInformationForm_TortenixFormLK = Me.AvailableTortenixFormLK(0)
                    Me.RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
                End If
            End If
            Me.RaisePropertyChanged("AdditionalInformationForm_IsChecked")
            Me.RaisePropertyChanged("AdditionalInformationForm_Visible")
            Me.PropertyModified(Of Boolean)("AdditionalInformationForm_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AdditionalInformationForm")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.CodeNotPresent
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        ' In Normal view mode the field is hidden until a form is referenced.
                        If Me.AdditionalInformationForm.HasValue = False Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("AdditionalInformationForm")
            If tip = "" Then
                tip = "Enter AdditionalInformationForm"
            End If
            Return tip
        End Get
    End Property

#End Region

#Region " Property LeaveRequestDate "

    Public ReadOnly Property LeaveRequestDate_Formatted As String
        Get
            Dim dsc As String = ""
            If UserGetFormattedValue("LeaveRequestDate", dsc) = False Then
                ' A date with no value leaves the result empty rather than formatting Nothing.
                If Me.LeaveRequestDate.HasValue = True Then
                    ' The pattern is a two-digit day, an abbreviated month name and a two-digit
                    ' year. The month name is taken from the thread's UI culture.
                    dsc = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.LeaveRequestDate)
                End If
            End If
            Return dsc
        End Get
    End Property

    <VSEditor("tblExamSessionApplicant", "LeaveRequestDate")>
    Public Property LeaveRequestDate As Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode = True Then
                ' Design mode returns a fixed placeholder date in place of model data.
                Return CDate("01-Jan-2000")
            End If
            If Me.ItemModel IsNot Nothing Then
                ' An unset date comes back as a Nullable with no value, which drives the empty
                ' formatted text, the unchecked state and hiding in Normal view mode.
                If Me.ItemModel.LeaveRequestDate.HasValue = True Then
                    Return Me.ItemModel.LeaveRequestDate
                Else : Return Nothing
                End If
            ElseIf Me.LKExamSessionApplicantViewModel IsNot Nothing Then
                Return Me.LKExamSessionApplicantViewModel.GetValue(Of Nullable(Of Date))("LeaveRequestDate")
            End If
            Return Nothing
        End Get
        Set(ByVal value As Nullable(Of Date))
            Dim oldValue As Nullable(Of Date) = Me.ItemModel.LeaveRequestDate
            ' Both the date and its formatted text are announced when the stored value changes,
            ' because the formatted text is derived from it.
            If Me.ChangePropertyValue(Of Nullable(Of Date))(Me.ItemModel.LeaveRequestDate, value, "LeaveRequestDate") Then
                Me.RaisePropertyChanged("LeaveRequestDate")
                Me.RaisePropertyChanged("LeaveRequestDate_Formatted")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Nullable(Of Date))("LeaveRequestDate", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property LeaveRequestDate_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("LeaveRequestDate", dsc) = False Then
                dsc = EnsembleViewModel.GetTextString("LeaveRequestDate", "Leave Request Date")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Check-box view of the optional date. It is checked exactly when LeaveRequestDate has a
    ''' value.
    ''' </summary>
    Public Property LeaveRequestDate_IsChecked As Boolean
        Get
            Return Me.LeaveRequestDate.HasValue
        End Get

        Set(value As Boolean)
            Dim oldValue As Boolean = Me.LeaveRequestDate.HasValue
            Dim tmpValue As Nullable(Of Date) = Me.LeaveRequestDate
            If value = False Then
                tmpValue = Nothing
                ' Unchecking goes through the LeaveRequestDate setter, so the date's own modified
                ' flags and PropertyModified fire before the check-box notifications below.
                Me.LeaveRequestDate = tmpValue
            Else
                ' Checking stores today's date with the time part removed by .Date. Unlike the
                ' lookup fields there is no precondition, and checking an already checked field
                ' overwrites the earlier date with today.
                Me.LeaveRequestDate = Date.Now.Date
            End If
            ' Visible is announced too, because in Normal view mode visibility follows HasValue.
            Me.RaisePropertyChanged("LeaveRequestDate_IsChecked")
            Me.RaisePropertyChanged("LeaveRequestDate_Visible")
            Me.PropertyModified(Of Boolean)("LeaveRequestDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property LeaveRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveRequestDate")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.CodeNotPresent
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        If Me.LeaveRequestDate.HasValue = False Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LeaveRequestDate_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("LeaveRequestDate")
            If tip = "" Then
                tip = "Enter LeaveRequestDate"
            End If
            Return tip
        End Get
    End Property

#End Region

#Region " Property LeaveRequestInfo "

    ''' <summary>
    ''' Besides the table and column, the attribute carries a MaxLength of 255 for this column.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "LeaveRequestInfo", MaxLength:=255)>
    Public Property LeaveRequestInfo As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(LeaveRequestInfo Value)"
            End If
            If Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.LeaveRequestInfo
            ElseIf Me.LKExamSessionApplicantViewModel IsNot Nothing Then
                Return Me.LKExamSessionApplicantViewModel.GetValue(Of String)("LeaveRequestInfo")
            End If
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' As with the XML field, Nothing is ignored, so the text can only be cleared by
            ' assigning "".
            If Not value Is Nothing Then
                Dim oldValue As String = Me.ItemModel.LeaveRequestInfo
                If Me.ChangePropertyValue(Of String)(Me.ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") Then
                    Me.RaisePropertyChanged("LeaveRequestInfo")
                End If
                ' Unlike the XML field, there is no column-specific modified flag here; only the
                ' row, the collection and this view model are marked.
                Me.ItemModel.MarkAsModified()
                If Me.Attached = True Then Me.ParentCollection.Modified = True
                Me.Modified = True
                Me.PropertyModified(Of String)("LeaveRequestInfo", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LeaveRequestInfo_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("LeaveRequestInfo", dsc) = False Then
                dsc = EnsembleViewModel.GetTextString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LeaveRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveRequestInfo")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.CodeNotPresent
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        ' Empty or Nothing text hides the field in Normal view mode, because VB
                        ' compares Nothing equal to "".
                        If Me.LeaveRequestInfo = "" Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("LeaveRequestInfo")
            If tip = "" Then
                tip = "Enter LeaveRequestInfo"
            End If
            Return tip
        End Get
    End Property

#End Region

#Region " Property LeaveReason "

    <VSEditor("tblExamSessionApplicant", "LeaveReason")>
    Public Property LeaveReason As Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.LeaveReason.HasValue = True Then
                    Return Me.ItemModel.LeaveReason
                Else : Return Nothing
                End If
            ElseIf Me.LKExamSessionApplicantViewModel IsNot Nothing Then
                Return Me.LKExamSessionApplicantViewModel.GetValue(Of Nullable(Of Guid))("LeaveReason")
            End If
            Return Nothing
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' Same write sequence as the other setters; the old Guid is kept for PropertyModified
            ' before the model is changed.
            Dim oldValue As Nullable(Of Guid) = Me.ItemModel.LeaveReason
            If Me.ChangePropertyValue(Of Nullable(Of Guid))(Me.ItemModel.LeaveReason, value, "LeaveReason") Then
                Me.RaisePropertyChanged("LeaveReason")
            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached = True Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Me.PropertyModified(Of Nullable(Of Guid))("LeaveReason", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property LeaveReason_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("LeaveReason", dsc) = False Then
                dsc = EnsembleViewModel.GetTextString("LeaveReason", "Leave Reason")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Same check-box pattern as InterestSource, with AvailableLeaveReasonLK as the source of the
    ''' default entry.
    ''' </summary>
    Public Property LeaveReason_IsChecked As Boolean
        Get
            Return Me.LeaveReason.HasValue
        End Get

        Set(value As Boolean)
            Dim oldValue As Boolean = Me.LeaveReason.HasValue
            Dim tmpValue As Nullable(Of Guid) = Me.LeaveReason
            If value = False Then
                tmpValue = Nothing
                Me.LeaveReason = tmpValue
            Else
                ' An empty lookup list leaves LeaveReason unchanged and only shows a message
                ' titled with the field's label. The notifications below then make a bound check
                ' box read HasValue again.
                If Me.AvailableLeaveReasonLK.Count = 0 Then
                    DisplayMessage("Select " & Me.LeaveReason_Label, "No 'Leave Reasons' found. Please close this form and define at least one 'Leave Reason' in order to select this option")
                Else
                    ' The first available reason becomes the selection, replacing any reason
                    ' chosen earlier.
                    Me.LeaveReason_LeaveReasonLK = Me.AvailableLeaveReasonLK(0)
                    Me.RaisePropertyChanged("LeaveReason_LeaveReasonLK")
                End If
            End If
            Me.RaisePropertyChanged("LeaveReason_IsChecked")
            Me.RaisePropertyChanged("LeaveReason_Visible")
            Me.PropertyModified(Of Boolean)("LeaveReason_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property LeaveReason_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LeaveReason")
                Case CheckVisibilityEnum.ReturnFalse
                    Return False
                Case CheckVisibilityEnum.ReturnTrue
                    Return True
                Case CheckVisibilityEnum.CodeNotPresent
                    If Me.ViewMode = ViewModeEnum.Normal Then
                        ' In Normal view mode the field is hidden until a reason is set; other
                        ' view modes always show it.
                        If Me.LeaveReason.HasValue = False Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LeaveReason_ToolTip As String
        Get
            Dim tip As String = Me.UserDefinedToolTip("LeaveReason")
            ' The default prompt is used when the user hook returns either "" or Nothing.
            If tip = "" Then
                tip = "Enter LeaveReason"
            End If
            Return tip
        End Get
    End Property

#End Region

End Class
