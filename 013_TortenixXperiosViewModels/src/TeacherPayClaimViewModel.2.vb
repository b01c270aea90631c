Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TeacherPayClaimViewModel
    Inherits ListModifyItemBaseViewModel

#Region "General properties"

    ''' <summary>
    ''' Gets or sets the Teacher Pay Claim Payment Type property value
    ''' </summary>
    ''' <return>An String value</return>
    <VSEditor("tblTeacherPayClaim", "PaymentType", MaxLength:=1)>
    Public Property PaymentType() As String
        Get
            ' Lookup order is the design-time sample, then the loaded item, then the lookup
            ' view model; with none of these the value is Nothing.
            If IsDesignMode Then Return "A"
            If ItemModel IsNot Nothing Then Return ItemModel.PaymentType
            ' The lookup view model is read by column name, so this string must match the
            ' field name.
            If LKTeacherPayClaimViewModel IsNot Nothing Then Return LKTeacherPayClaimViewModel.GetValue(Of String)("PaymentType")
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored and the stored payment type keeps its old value;
            ' assigning "" is the way to blank it.
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs so that PropertyModified receives
                ' the value as it was before the edit.
                Dim ov As String = ItemModel.PaymentType
                ' The name passed must match the property name so that change tracking and the
                ' raised notifications refer to the same field.
                If ChangePropertyValue(Of String)(ItemModel.PaymentType, value, "PaymentType") Then            ' Update the value via the datamodel
                    RaisePropertyChanged("PaymentType")
                    RaisePropertyChanged("PaymentType_Formatted")
                End If
                ' These steps run whether or not ChangePropertyValue reports a change, so
                ' assigning the current value again still marks the item, its collection and
                ' this view model as modified.
                ItemModel.MarkAsModified()
                ' ParentCollection is touched only while attached, so a detached item can be
                ' edited without a parent collection.
                If Me.Attached Then ParentCollection.Modified = True                ' If this object is attached to a collection then flag the collection as modified
                Modified = True
                PropertyModified("PaymentType", ov, True)                   ' Flag this property as modified
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Teacher Pay Claim Payment Type property label
    ''' </summary>
    Public ReadOnly Property PaymentType_Label() As String
        Get
            Dim Label As String = ""
            ' A dynamic label from UserGetLabelDsc takes priority; otherwise the language
            ' string keyed "PaymentType" is used.
            If UserGetLabelDsc("PaymentType", Label) = False Then Label = XperiosLanguage.GetLanguageString("PaymentType", "Payment Type")          ' Check for dynamic label
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Determines if the Teacher Pay Claim Payment Type property is visible or not
    ''' </summary>
    Public ReadOnly Property PaymentType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentType")          ' Check for dynamic evaluation
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = DetailViewModeEnum.ReadOnlyForm Then        ' If we are only viewing the record's properties and they are blank
                        ' In Visual Basic a Nothing string compares equal to "", so a missing
                        ' payment type hides the field in a read-only form just as an empty
                        ' one does.
                        If Me.PaymentType = "" Then Return False
                    End If
                    Return True
            End Select
            ' Reached only if UserCodeCheckVisibility returns a value outside the three
            ' handled cases; the field is then hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the ad hoc payment option of PaymentType; there is no read-only blank
    ''' check, so only the dynamic rule can hide it.
    ''' </summary>
    Public ReadOnly Property PaymentType_AdhocPayment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentType_AdhocPayment")          ' Check for dynamic evaluation
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the contract option of PaymentType; there is no read-only blank check, so
    ''' only the dynamic rule can hide it.
    ''' </summary>
    Public ReadOnly Property PaymentType_Contract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentType_Contract")          ' Check for dynamic evaluation
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Teacher Pay Claim Payment Type control tooltip
    ''' </summary>
    Public ReadOnly Property PaymentType_ToolTip() As String
        Get
            Dim TT = UserDefinedToolTip("PaymentType")          ' Check for dynamic tooltip
            ' A Nothing tooltip also compares equal to "" here, so a missing dynamic tooltip
            ' falls through to the language string.
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("PaymentType_ToolTip", "Enter Payment Type")
            Return TT
        End Get
    End Property


    ''' <summary>
    ''' Gets or sets the Teacher Pay Claim Pay Scale property value
    ''' </summary>
    ''' <return>An Guid? value</return>
    <VSEditor("tblTeacherPayClaim", "PayScale")>
    Public Property PayScale() As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.PayScale.HasValue = True Then Return ItemModel.PayScale Else Return Nothing      ' Retrieve the current value via the datamodel
            End If
            If LKTeacherPayClaimViewModel IsNot Nothing Then Return LKTeacherPayClaimViewModel.GetValue(Of Guid?)("PayScale")        ' Or else via the Look up view model
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            ' Unlike the string setters, Nothing is accepted here, which is how unticking
            ' PayScale_IsChecked clears the scale.
            If ItemModel IsNot Nothing Then
                Dim ov As Guid? = ItemModel.PayScale
                If ChangePropertyValue(Of Guid?)(ItemModel.PayScale, value, "PayScale") Then            ' Update the value via the datamodel
                    RaisePropertyChanged("PayScale")
                    ' PayScale_Visible depends on HasValue in a read-only form, and the lookup
                    ' selection must follow the id, so both are refreshed with the value.
                    RaisePropertyChanged("PayScale_Visible")
                    RaisePropertyChanged("PayScale_PayScaleLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True                ' If this object is attached to a collection then flag the collection as modified
                Modified = True
                PropertyModified("PayScale", ov, True)                   ' Flag this property as modified
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Teacher Pay Claim Pay Scale property label
    ''' </summary>
    Public ReadOnly Property PayScale_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PayScale", Label) = False Then Label = XperiosLanguage.GetLanguageString("PayScale", "Pay Scale")          ' Check for dynamic label
            Return Label
        End Get
    End Property

    Public Property PayScale_IsChecked As Boolean
        Get
            ' The box is ticked exactly when a pay scale is set.
            Return PayScale.HasValue
        End Get
        Set(value As Boolean)
            Dim WasChecked As Boolean
            Dim CurrentValue As Guid? = PayScale
            WasChecked = CurrentValue.HasValue
            If value = False Then
                CurrentValue = Nothing
                ' Unticking goes through the PayScale setter, which accepts Nothing, so the
                ' usual modified flags and change notifications apply.
                PayScale = CurrentValue
            Else
                ' With no pay scales to choose from, the user is told to define one and
                ' PayScale stays empty; only the IsChecked flag below is still recorded.
                If AvailablePayScaleLK Is Nothing OrElse AvailablePayScaleLK.Count = 0 Then
                    DisplayMessage("Select " & PayScale_Label, "No 'Pay Scales' found. Please close this form and define at least one 'Pay Scale' in order to select this option")
                Else
                    ' Ticking the box picks the first entry in AvailablePayScaleLK as the
                    ' selection.
                    PayScale_PayScaleLK = AvailablePayScaleLK(0)            ' Set the view model via the look up view models
                    RaisePropertyChanged("PayScale_PayScaleLK")
                End If
            End If
            ' Raised even when no pay scale could be selected, so a bound checkbox re-reads
            ' PayScale.HasValue and falls back to unticked instead of staying ticked with no
            ' value behind it.
            RaisePropertyChanged("PayScale_IsChecked")             ' Notify UI that the underlying data has changed
            RaisePropertyChanged("PayScale_Visible")             ' Notify UI that the underlying data has changed
            ' The previous checked state, not the previous Guid, is recorded for this flag.
            PropertyModified("PayScale_IsChecked", WasChecked, True)         ' Flag this property as modified
        End Set
    End Property

    ''' <summary>
    ''' Determines if the Teacher Pay Claim Pay Scale property is visible or not
    ''' </summary>
    Public ReadOnly Property PayScale_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayScale")          ' Check for dynamic evaluation
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = DetailViewModeEnum.ReadOnlyForm Then        ' If we are only viewing the record's properties and they are blank
                        ' In a read-only form an unset pay scale is hidden rather than shown
                        ' empty.
                        If Not Me.PayScale.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Teacher Pay Claim Pay Scale control tooltip
    ''' </summary>
    Public ReadOnly Property PayScale_ToolTip() As String
        Get
            Dim TT = UserDefinedToolTip("PayScale")          ' Check for dynamic tooltip
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("PayScale_ToolTip", "Enter Pay Scale")
            Return TT
        End Get
    End Property


    ''' <summary>
    ''' Gets or sets the Teacher Pay Claim Pay Scale Point property value
    ''' </summary>
    ''' <return>An Byte value</return>
    <VSEditor("tblTeacherPayClaim", "PayScalePoint")>
    Public Property PayScalePoint() As Byte
        Get
            If IsDesignMode Then Return 1s
            If ItemModel IsNot Nothing Then Return ItemModel.PayScalePoint
            If LKTeacherPayClaimViewModel IsNot Nothing Then Return LKTeacherPayClaimViewModel.GetValue(Of Byte)("PayScalePoint")
            ' Nothing in a Byte property returns 0, so with neither an item nor a lookup the
            ' point reads as 0.
            Return Nothing
        End Get
        Set(ByVal value As Byte)
            If ItemModel IsNot Nothing Then
                Dim ov As Byte = ItemModel.PayScalePoint
                If ChangePropertyValue(Of Byte)(ItemModel.PayScalePoint, value, "PayScalePoint") Then            ' Update the value via the datamodel
                    RaisePropertyChanged("PayScalePoint")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True                ' If this object is attached to a collection then flag the collection as modified
                Modified = True
                PropertyModified("PayScalePoint", ov, True)                   ' Flag this property as modified
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Teacher Pay Claim Pay Scale Point property label
    ''' </summary>
    Public ReadOnly Property PayScalePoint_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PayScalePoint", Label) = False Then Label = XperiosLanguage.GetLanguageString("PayScalePoint", "Pay Scale Point")          ' Check for dynamic label
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Determines if the Teacher Pay Claim Pay Scale Point property is visible or not
    ''' </summary>
    Public ReadOnly Property PayScalePoint_Visible As Boolean
        Get
            ' There is no blank check here, so a point of 0 is still shown in a read-only
            ' form, unlike SessionNo.
            Select Case UserCodeCheckVisibility("PayScalePoint")          ' Check for dynamic evaluation
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Teacher Pay Claim Pay Scale Point control tooltip
    ''' </summary>
    Public ReadOnly Property PayScalePoint_ToolTip() As String
        Get
            Dim TT = UserDefinedToolTip("PayScalePoint")          ' Check for dynamic tooltip
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("PayScalePoint_ToolTip", "Enter Pay Scale Point")
            Return TT
        End Get
    End Property


    ''' <summary>
    ''' Gets or sets the Teacher Pay Claim Session No property value
    ''' </summary>
    ''' <return>An Integer value</return>
    <VSEditor("tblTeacherPayClaim", "SessionNo")>
    Public Property SessionNo() As Integer
        Get
            If IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.SessionNo
            If LKTeacherPayClaimViewModel IsNot Nothing Then Return LKTeacherPayClaimViewModel.GetValue(Of Integer)("SessionNo")
            ' Nothing in an Integer property returns 0, which SessionNo_Visible then treats as
            ' blank.
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                Dim ov As Integer = ItemModel.SessionNo
                If ChangePropertyValue(Of Integer)(ItemModel.SessionNo, value, "SessionNo") Then            ' Update the value via the datamodel
                    RaisePropertyChanged("SessionNo")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True                ' If this object is attached to a collection then flag the collection as modified
                Modified = True
                PropertyModified("SessionNo", ov, True)                   ' Flag this property as modified
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Teacher Pay Claim Session No property label
    ''' </summary>
    Public ReadOnly Property SessionNo_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("SessionNo", Label) = False Then Label = XperiosLanguage.GetLanguageString("SessionNo", "Session No")          ' Check for dynamic label
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Determines if the Teacher Pay Claim Session No property is visible or not
    ''' </summary>
    Public ReadOnly Property SessionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionNo")          ' Check for dynamic evaluation
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = DetailViewModeEnum.ReadOnlyForm Then        ' If we are only viewing the record's properties and they are blank
                        ' SessionNo = Nothing compares against 0, the Integer default, so in a
                        ' read-only form a session number of 0 counts as blank and the field
                        ' is hidden.
                        If Me.SessionNo = Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Teacher Pay Claim Session No control tooltip
    ''' </summary>
    Public ReadOnly Property SessionNo_ToolTip() As String
        Get
            Dim TT = UserDefinedToolTip("SessionNo")          ' Check for dynamic tooltip
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("SessionNo_ToolTip", "Enter Session No")
            Return TT
        End Get
    End Property


    ''' <summary>
    ''' Gets or sets the Teacher Pay Claim Source ID property value
    ''' </summary>
    ''' <return>An Guid value</return>
    <VSEditor("tblTeacherPayClaim", "SourceID")>
    Public Property SourceID() As Guid
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.SourceID
            If LKTeacherPayClaimViewModel IsNot Nothing Then Return LKTeacherPayClaimViewModel.GetValue(Of Guid)("SourceID")
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim ov As Guid = ItemModel.SourceID
                If ChangePropertyValue(Of Guid)(ItemModel.SourceID, value, "SourceID") Then            ' Update the value via the datamodel
                    RaisePropertyChanged("SourceID")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True                ' If this object is attached to a collection then flag the collection as modified
                Modified = True
                PropertyModified("SourceID", ov, True)                   ' Flag this property as modified
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Teacher Pay Claim Source ID property label
    ''' </summary>
    Public ReadOnly Property SourceID_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("SourceID", Label) = False Then Label = XperiosLanguage.GetLanguageString("SourceID", "Source ID")          ' Check for dynamic label
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Determines if the Teacher Pay Claim Source ID property is visible or not
    ''' </summary>
    Public ReadOnly Property SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceID")          ' Check for dynamic evaluation
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Teacher Pay Claim Source ID control tooltip
    ''' </summary>
    Public ReadOnly Property SourceID_ToolTip() As String
        Get
            Dim TT = UserDefinedToolTip("SourceID")          ' Check for dynamic tooltip
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("SourceID_ToolTip", "Enter Source ID")
            Return TT
        End Get
    End Property


    ''' <summary>
    ''' Gets the Teacher Pay Claim Source Type formatted value
    ''' </summary>
    ''' <return>An String value</return>
    Public ReadOnly Property SourceType_Formatted() As String
        Get
            Dim Format As String = ""
            If UserGetFormattedValue("SourceType", Format) = False Then                       'Rule SourceType_Formatted
                ' Select Case on a Nothing SourceType matches none of the Case values, so an
                ' unset source type formats as "", the same as an unknown code. The codes 0, 1
                ' and 2 must stay in step with the DiaryEntry, Payment and Adjustment option
                ' visibility keys below.
                Select Case Me.SourceType
                    Case 0
                        Format = "Diary Entry"
                    Case 1
                        Format = "Payment"
                    Case 2
                        Format = "Adjustment"
                    Case Else
                        Format = ""
                End Select
            End If
            Return Format
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Teacher Pay Claim Source Type property value
    ''' </summary>
    ''' <return>An Byte? value</return>
    <VSEditor("tblTeacherPayClaim", "SourceType")>
    Public Property SourceType() As Byte?
        Get
            ' Code 0, so in the designer SourceType_Formatted shows "Diary Entry".
            If IsDesignMode Then Return 0s
            If ItemModel IsNot Nothing Then Return ItemModel.SourceType
            If LKTeacherPayClaimViewModel IsNot Nothing Then Return LKTeacherPayClaimViewModel.GetValue(Of Byte?)("SourceType")
            Return Nothing
        End Get
        Set(ByVal value As Byte?)
            ' Nothing is ignored, so this setter can never clear SourceType back to null; only
            ' an actual code is written.
            If value.HasValue AndAlso ItemModel IsNot Nothing Then
                ' Kept as Byte? so that an empty column is recorded as Nothing when the
                ' previous value is flagged.
                Dim ov As Byte? = ItemModel.SourceType
                If ChangePropertyValue(Of Byte)(ItemModel.SourceType, value.Value, "SourceType") Then            ' Update the value via the datamodel
                    RaisePropertyChanged("SourceType")
                    RaisePropertyChanged("SourceType_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True                ' If this object is attached to a collection then flag the collection as modified
                Modified = True
                PropertyModified("SourceType", ov, True)                   ' Flag this property as modified
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Teacher Pay Claim Source Type property label
    ''' </summary>
    Public ReadOnly Property SourceType_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("SourceType", Label) = False Then Label = XperiosLanguage.GetLanguageString("SourceType", "Source Type")          ' Check for dynamic label
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Determines if the Teacher Pay Claim Source Type property is visible or not
    ''' </summary>
    Public ReadOnly Property SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType")          ' Check for dynamic evaluation
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the diary entry option of SourceType (code 0); only the dynamic rule can
    ''' hide it.
    ''' </summary>
    Public ReadOnly Property SourceType_DiaryEntry_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_DiaryEntry")          ' Check for dynamic evaluation
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the payment option of SourceType (code 1); only the dynamic rule can hide
    ''' it.
    ''' </summary>
    Public ReadOnly Property SourceType_Payment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_Payment")          ' Check for dynamic evaluation
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the adjustment option of SourceType (code 2); only the dynamic rule can
    ''' hide it.
    ''' </summary>
    Public ReadOnly Property SourceType_Adjustment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_Adjustment")          ' Check for dynamic evaluation
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Teacher Pay Claim Source Type control tooltip
    ''' </summary>
    Public ReadOnly Property SourceType_ToolTip() As String
        Get
            Dim TT = UserDefinedToolTip("SourceType")          ' Check for dynamic tooltip
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("SourceType_ToolTip", "Enter Source Type")
            Return TT
        End Get
    End Property


    ''' <summary>
    ''' Gets the Teacher Pay Claim Start Date formatted value
    ''' </summary>
    ''' <return>An String value</return>
    Public ReadOnly Property StartDateTime_Formatted() As String
        Get
            Dim Format As String = ""
            If UserGetFormattedValue("StartDateTime", Format) = False Then
                ' Shows a two-digit day, the abbreviated month name and a two-digit year in
                ' the current UI culture, so the month text follows the user's language; the
                ' time part of the value is dropped.
                Format = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDateTime)       ' Display with just the date section
            End If
            Return Format
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Teacher Pay Claim Start Date property value
    ''' </summary>
    ''' <return>An Date value</return>
    <VSEditor("tblTeacherPayClaim", "StartDateTime")>
    Public Property StartDateTime() As Date
        Get
            If IsDesignMode Then Return CType("01-Jan-2000", Date)
            If ItemModel IsNot Nothing Then Return ItemModel.StartDateTime
            If LKTeacherPayClaimViewModel IsNot Nothing Then Return LKTeacherPayClaimViewModel.GetValue(Of Date)("StartDateTime")
            ' Nothing in a Date property returns Date.MinValue, which StartDateTime_Visible
            ' treats as blank.
            Return Nothing
        End Get
        Set(ByVal value As Date)
            If ItemModel IsNot Nothing Then
                Dim ov As Date = ItemModel.StartDateTime
                If ChangePropertyValue(Of Date)(ItemModel.StartDateTime, value, "StartDateTime") Then            ' Update the value via the datamodel
                    RaisePropertyChanged("StartDateTime")
                    ' Keeps the displayed date text in step with the stored value.
                    RaisePropertyChanged("StartDateTime_Formatted")             ' Updated the formatted version
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True                ' If this object is attached to a collection then flag the collection as modified
                Modified = True
                PropertyModified("StartDateTime", ov, True)                   ' Flag this property as modified
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Teacher Pay Claim Start Date property label
    ''' </summary>
    Public ReadOnly Property StartDateTime_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("StartDateTime", Label) = False Then Label = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")          ' Check for dynamic label
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Determines if the Teacher Pay Claim Start Date property is visible or not
    ''' </summary>
    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")          ' Check for dynamic evaluation
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = DetailViewModeEnum.ReadOnlyForm Then        ' If we are only viewing the record's properties and they are blank
                        ' Nothing for a Date is Date.MinValue, so only an unset default start
                        ' date hides the field here; any real date stays visible.
                        If Me.StartDateTime = Nothing Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Teacher Pay Claim Start Date control tooltip
    ''' </summary>
    Public ReadOnly Property StartDateTime_ToolTip() As String
        Get
            Dim TT = UserDefinedToolTip("StartDateTime")          ' Check for dynamic tooltip
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("StartDateTime_ToolTip", "Enter Start Date Time")
            Return TT
        End Get
    End Property


    ''' <summary>
    ''' Gets or sets the Teacher Pay Claim Subject property value
    ''' </summary>
    ''' <return>An String value</return>
    <VSEditor("tblTeacherPayClaim", "Subject", MaxLength:=250)>
    Public Property Subject() As String
        Get
            If IsDesignMode Then Return "(Subject Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Subject
            If LKTeacherPayClaimViewModel IsNot Nothing Then Return LKTeacherPayClaimViewModel.GetValue(Of String)("Subject")
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored and the stored subject keeps its old value; assigning
            ' "" is the way to blank it.
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing Then
                Dim ov As String = ItemModel.Subject
                If ChangePropertyValue(Of String)(ItemModel.Subject, value, "Subject") Then            ' Update the value via the datamodel
                    RaisePropertyChanged("Subject")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True                ' If this object is attached to a collection then flag the collection as modified
                Modified = True
                PropertyModified("Subject", ov, True)                   ' Flag this property as modified
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Teacher Pay Claim Subject property label
    ''' </summary>
    Public ReadOnly Property Subject_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("Subject", Label) = False Then Label = XperiosLanguage.GetLanguageString("Subject", "Subject")          ' Check for dynamic label
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' Determines if the Teacher Pay Claim Subject property is visible or not
    ''' </summary>
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")          ' Check for dynamic evaluation
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = DetailViewModeEnum.ReadOnlyForm Then        ' If we are only viewing the record's properties and they are blank
                        ' As with PaymentType, a Nothing subject compares equal to "" and is
                        ' hidden in a read-only form along with an empty one.
                        If Me.Subject = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Teacher Pay Claim Subject control tooltip
    ''' </summary>
    Public ReadOnly Property Subject_ToolTip() As String
        Get
            Dim TT = UserDefinedToolTip("Subject")          ' Check for dynamic tooltip
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            Return TT
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Teacher Pay Claim Task Result property value
    ''' </summary>
    ''' <return>An Guid? value</return>
    <VSEditor("tblTeacherPayClaim", "TaskResult")>
    Public Property TaskResult() As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                If ItemModel.TaskResult.HasValue = True Then Return ItemModel.TaskResult Else Return Nothing      ' Retrieve the current value via the datamodel
            End If
            If LKTeacherPayClaimViewModel IsNot Nothing Then Return LKTeacherPayClaimViewModel.GetValue(Of Guid?)("TaskResult")        ' Or else via the Look up view model
            Return Nothing
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim ov As Guid? = ItemModel.TaskResult
                ' Nothing is accepted here, which is how unticking TaskResult_IsChecked clears
                ' the result.
                If ChangePropertyValue(Of Guid?)(ItemModel.TaskResult, value, "TaskResult") Then            ' Update the value via the datamodel
                    RaisePropertyChanged("TaskResult")
                    ' TaskResult_Visible depends on HasValue in a read-only form, and the
                    ' lookup selection must follow the id, so both are refreshed with the
                    ' value.
                    RaisePropertyChanged("TaskResult_Visible")
                    RaisePropertyChanged("TaskResult_TaskResultLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True                ' If this object is attached to a collection then flag the collection as modified
                Modified = True
                PropertyModified("TaskResult", ov, True)                   ' Flag this property as modified
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the Teacher Pay Claim Task Result property label
    ''' </summary>
    Public ReadOnly Property TaskResult_Label() As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("TaskResult", Label) = False Then Label = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")          ' Check for dynamic label
            Return Label
        End Get
    End Property

    Public Property TaskResult_IsChecked As Boolean
        Get
            ' The box is ticked exactly when a task result is set.
            Return TaskResult.HasValue
        End Get
        Set(value As Boolean)
            Dim WasChecked As Boolean
            Dim CurrentValue As Guid? = TaskResult
            WasChecked = CurrentValue.HasValue
            If value = False Then
                CurrentValue = Nothing
                ' Unticking goes through the TaskResult setter, which accepts Nothing, so the
                ' usual modified flags and change notifications apply.
                TaskResult = CurrentValue
            Else
                ' With no task results available, the user is told to define one and
                ' TaskResult stays empty; only the IsChecked flag below is still recorded.
                If AvailableTaskResultLK Is Nothing OrElse AvailableTaskResultLK.Count = 0 Then
                    DisplayMessage("Select " & TaskResult_Label, "No 'Task Results' found. Please close this form and define at least one 'Task Result' in order to select this option")
                Else
                    ' Ticking the box picks the first entry in AvailableTaskResultLK as the
                    ' selection.
                    TaskResult_TaskResultLK = AvailableTaskResultLK(0)            ' Set the view model via the look up view models
                    RaisePropertyChanged("TaskResult_TaskResultLK")
                End If
            End If
            ' Raised even when no task result could be selected, so a bound checkbox re-reads
            ' TaskResult.HasValue and falls back to unticked when nothing was set.
            RaisePropertyChanged("TaskResult_IsChecked")             ' Notify UI that the underlying data has changed
            RaisePropertyChanged("TaskResult_Visible")             ' Notify UI that the underlying data has changed
            ' The previous checked state, not the previous Guid, is recorded for this flag.
            PropertyModified("TaskResult_IsChecked", WasChecked, True)         ' Flag this property as modified
        End Set
    End Property

    ''' <summary>
    ''' Determines if the Teacher Pay Claim Task Result property is visible or not
    ''' </summary>
    Public ReadOnly Property TaskResult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResult")          ' Check for dynamic evaluation
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    If ViewMode = DetailViewModeEnum.ReadOnlyForm Then        ' If we are only viewing the record's properties and they are blank
                        ' In a read-only form an unset task result is hidden rather than shown
                        ' empty.
                        If Not Me.TaskResult.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the Teacher Pay Claim Task Result control tooltip
    ''' </summary>
    Public ReadOnly Property TaskResult_ToolTip() As String
        Get
            Dim TT = UserDefinedToolTip("TaskResult")          ' Check for dynamic tooltip
            If TT = "" Then TT = XperiosLanguage.GetLanguageString("TaskResult_ToolTip", "Enter Task Result")
            Return TT
        End Get
    End Property

#End Region

End Class
