' Exposes the fields of a payment vehicle record to the user interface by wrapping a
' PaymentVehicleModel held in the base class's ItemModelBase. Each field follows one pattern. A
' value property reads from and writes to ItemModel. Companion _Label, _ToolTip and _Visible
' properties, plus _Formatted for amounts, first check for user-defined overrides and otherwise
' fall back to language strings or view-mode rules. Every value setter writes through
' ChangePropertyValue, flags the model, the parent collection when attached, and this view model
' as modified, and then reports the old value to PropertyModified.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PaymentVehicleViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Private properties"

    '' AcademicYear caching (used by the AcademicYear dropdown list)
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)

    '' AcademicYear caching (used by the AcademicYear dropdown list)
    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel = Nothing

    '' PaymentSchedule caching (used by the PaymentSchedule dropdown list)
    Private m_PaymentSchedule_PaymentScheduleLK As LKPaymentScheduleViewModel = Nothing

#End Region

#Region "Public properties"

#Region "ItemModel Parent Accessors"
    ''' <summary>
    ''' Typed view of the base class's ParentListCollection; the setters below touch it only while
    ''' Attached is true.
    ''' </summary>
    Public ReadOnly Property ParentCollection As PaymentVehicleViewModelCollection
        Get
            Return (ParentListCollection)
        End Get
    End Property
    ''' <summary>
    ''' Typed access to the model stored in ItemModelBase. Every field property reads and writes
    ''' through it, and the getters return Nothing or 0 while it is Nothing.
    ''' </summary>
    Public Property ItemModel As PaymentVehicleModel
        Get
            Return (ItemModelBase)
        End Get
        Set(value As PaymentVehicleModel)
            ItemModelBase = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The attribute ties this property to the tblPaymentVehicle column of the same name; string
    ''' fields also declare a MaxLength there.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "AcademicYear")>
    Public Property AcademicYear As Guid?
        Get
            ' In the designer a fixed Guid is returned so bound controls have something to render
            ' without a model.
            If Bootstrapper.IsDesignMode Then Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            If ItemModel Is Nothing Then Return (Nothing)

            ' Passes the model's nullable value through unchanged, giving Nothing when no academic
            ' year is stored.
            Return (If(ItemModel.AcademicYear.HasValue, ItemModel.AcademicYear, Nothing))
        End Get
        Set(value As Guid?)
            ' Assignments made while no model is present are dropped without error, so setting
            ' this before ItemModel is populated has no effect.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs so PropertyModified
                ' can be told what the field held beforehand.
                Dim objOldValue = ItemModel.AcademicYear
                ' Notifications fire only when ChangePropertyValue reports a change. _Visible is
                ' included because in View mode it depends on whether a year is set, and the
                ' lookup selection reflects this Guid.
                If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then
                    RaisePropertyChanged("AcademicYear")
                    RaisePropertyChanged("AcademicYear_Visible")
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ' These flags are set even when the value was unchanged, so reassigning the same
                ' year still marks the record, its collection and this view model as modified.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this item is attached to one.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Runs last, after the model and flags are updated, passing the captured old value
                ' and True.
                Me.PropertyModified("AcademicYear", objOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim objValue As String = ""
            ' UserGetLabelDsc returns False when no user-defined label exists, and the language
            ' string lookup then supplies the text, defaulting to 'Academic Year'.
            If UserGetLabelDsc("AcademicYear", objValue) = False Then
                objValue = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return (objValue)
        End Get
    End Property

    Public Property AcademicYear_IsChecked As Boolean
        Get
            ' The checked state is derived from the year rather than stored, so it can never
            ' disagree with AcademicYear.
            Return (Me.AcademicYear.HasValue)
        End Get
        Set(value As Boolean)
            ' Captured before any change so PropertyModified receives the prior checked state.
            Dim blnOldValue As Boolean = Me.AcademicYear.HasValue
            If value = False Then
                ' Unchecking clears the year through the AcademicYear setter, which also updates
                ' the model and the modified flags.
                Me.AcademicYear = Nothing
            ElseIf Me.AvailableAcademicYearLK.Count = 0 Then
                ' With no lookup entries the year stays Nothing, so the getter keeps returning
                ' False; the notifications below then let a bound checkbox fall back to unchecked.
                Tortenix.Core.ViewModels.BaseViewModel.DisplayMessage("Select " & AcademicYear_Label, "No 'Academic Years' found. Please close this form and define at least one 'Academic Year' in order to select this option")
            Else
                ' Checking selects the first available lookup entry through
                ' AcademicYear_AcademicYearLK rather than writing a Guid directly. Index 0 is safe
                ' here because the branch above has already handled an empty list.
                Me.AcademicYear_AcademicYearLK = Me.AvailableAcademicYearLK(0)
                RaisePropertyChanged(NameOf(AcademicYear_AcademicYearLK))
            End If
            ' Raised on every path, including the message path, so bindings re-read the derived
            ' value.
            RaisePropertyChanged("AcademicYear_IsChecked")
            RaisePropertyChanged("AcademicYear_Visible")
            Me.PropertyModified(NameOf(AcademicYear_IsChecked), blnOldValue, True)
        End Set
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' UserCodeCheckVisibility lets user code force the field shown or hidden; only when it
            ' returns Notspecified does the view mode decide.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    ' In View mode a field with no year is hidden, and in every other mode it is
                    ' shown. For example, a record without a year returns False in View mode but
                    ' True in edit mode.
                    If Me.ViewMode = PresentationViewModeEnum.View Then
                        Return (Me.AcademicYear.HasValue)
                    Else
                        Return (True)
                    End If
            End Select
            ' Reached only for a visibility value none of the cases match, which hides the field.
            Return (False)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim strToolTip = UserDefinedToolTip("AcademicYear")
            ' A tooltip of Nothing also takes this branch, because VB compares Nothing as equal to
            ' an empty string. The language string then supplies the text.
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")

            Return (strToolTip)
        End Get
    End Property


    ''' <summary>
    ''' MaxLength is declared on the attribute only; the setter below applies no length check of its
    ''' own.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "AuthorisationCode", MaxLength:=50)>
    Public Property AuthorisationCode As String
        Get
            ' Design mode returns a placeholder string so the designer shows visible text.
            If Bootstrapper.IsDesignMode Then Return ("(AuthorisationCode Value)")
            Return (If(ItemModel Is Nothing, Nothing, ItemModel.AuthorisationCode))
        End Get
        Set(value As String)
            ' Unlike the decimal and Guid setters, a Nothing value is ignored here as well as a
            ' missing model. A string field cannot be set to Nothing through this property, though
            ' an empty string is accepted.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim objOldValue = ItemModel.AuthorisationCode
                ' Only the value notification depends on an actual change; the flags and
                ' PropertyModified after it run regardless.
                If ChangePropertyValue(ItemModel.AuthorisationCode, value, "AuthorisationCode") Then RaisePropertyChanged("AuthorisationCode")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("AuthorisationCode", objOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AuthorisationCode_Label As String
        Get
            Dim objValue As String = ""
            ' Same label lookup as the other fields, defaulting to 'Authorisation Code' when no
            ' user label is defined.
            If UserGetLabelDsc("AuthorisationCode", objValue) = False Then
                objValue = XperiosLanguage.GetLanguageString("AuthorisationCode", "Authorisation Code")
            End If

            Return (objValue)
        End Get
    End Property

    Public ReadOnly Property AuthorisationCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisationCode")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PresentationViewModeEnum.View Then
                        ' The empty-string test is also True for Nothing, so in View mode a
                        ' missing or blank code is hidden.
                        Return (If(AuthorisationCode = "", False, True))
                    Else
                        Return (True)
                    End If
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property AuthorisationCode_ToolTip As String
        Get
            Dim strToolTip = UserDefinedToolTip("AuthorisationCode")
            ' Falls back to the language string when user code supplies no tooltip.
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("AuthorisationCode_ToolTip", "Enter Authorisation Code")

            Return (strToolTip)
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim objValue As String = ""
            If UserGetFormattedValue("Bursary1Amt", objValue) = False Then
                ' Without user-supplied formatting, the 'c' format renders the amount as currency
                ' in the current culture. For example, 1234.5 becomes '$1,234.50' under en-US.
                objValue = String.Format("{0:c}", Me.Bursary1Amt)
            End If
            Return (objValue)
        End Get
    End Property

    <VSEditor("tblPaymentVehicle", "Bursary1Amt")>
    Public Property Bursary1Amt As Decimal
        Get
            ' Design mode returns 1 so the designer shows a non-zero amount.
            If Bootstrapper.IsDesignMode Then Return (1)
            ' 0 is returned while no model is present, which also makes the field count as empty
            ' for View-mode visibility.
            Return (If(ItemModel Is Nothing, 0, ItemModel.Bursary1Amt))
        End Get
        Set(value As Decimal)
            ' A Decimal cannot be Nothing, so only a missing model blocks the write.
            If ItemModel IsNot Nothing Then
                Dim objOldValue = ItemModel.Bursary1Amt
                If ChangePropertyValue(ItemModel.Bursary1Amt, value, "Bursary1Amt") Then
                    RaisePropertyChanged("Bursary1Amt")

                    ' The formatted text is recomputed on each read, so it is notified together
                    ' with the value whenever the amount changes.
                    RaisePropertyChanged("Bursary1Amt_Formatted")

                End If
                ' As with the other setters, the record is flagged modified even if the same
                ' amount was assigned again.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("Bursary1Amt", objOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim objValue As String = ""
            ' Defaults to 'Bursary 1 Amt' when no user-defined label exists.
            If UserGetLabelDsc("Bursary1Amt", objValue) = False Then
                objValue = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If

            Return (objValue)
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1Amt")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PresentationViewModeEnum.View Then
                        ' Zero counts as empty. In View mode an amount of 0 is hidden, while any
                        ' non-zero amount, including a negative one, is shown.
                        Return (If(Me.Bursary1Amt = 0, False, True))
                    Else
                        Return (True)
                    End If
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            Dim strToolTip = UserDefinedToolTip("Bursary1Amt")
            ' An empty user tooltip falls back to 'Enter Bursary 1 Amt' via the language lookup.
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("Bursary1Amt_ToolTip", "Enter Bursary 1 Amt")

            Return (strToolTip)
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim objValue As String = ""
            If UserGetFormattedValue("Bursary2Amt", objValue) = False Then
                ' Same currency formatting as Bursary1Amt_Formatted; for example, 0 renders as
                ' '$0.00' under en-US.
                objValue = String.Format("{0:c}", Me.Bursary2Amt)
            End If
            Return (objValue)
        End Get
    End Property

    <VSEditor("tblPaymentVehicle", "Bursary2Amt")>
    Public Property Bursary2Amt As Decimal
        Get
            ' Design-time placeholder amount of 1.
            If Bootstrapper.IsDesignMode Then Return (1)
            ' Returns 0 when no model is present.
            Return (If(ItemModel Is Nothing, 0, ItemModel.Bursary2Amt))
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim objOldValue = ItemModel.Bursary2Amt
                ' Notifies both the value and its formatted text only when ChangePropertyValue
                ' reports a change.
                If ChangePropertyValue(ItemModel.Bursary2Amt, value, "Bursary2Amt") Then
                    RaisePropertyChanged("Bursary2Amt")

                    RaisePropertyChanged("Bursary2Amt_Formatted")

                End If
                ItemModel.MarkAsModified()
                ' Flags the attached collection so it knows one of its items was edited.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Reports the amount held before the write.
                Me.PropertyModified("Bursary2Amt", objOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim objValue As String = ""
            If UserGetLabelDsc("Bursary2Amt", objValue) = False Then
                ' Defaults to 'Bursary 2 Amt' when no user-defined label exists.
                objValue = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If

            Return (objValue)
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PresentationViewModeEnum.View Then
                        ' In View mode an amount of 0 is hidden; in other modes the field is
                        ' always shown.
                        Return (If(Me.Bursary2Amt = 0, False, True))
                    Else
                        Return (True)
                    End If
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            Dim strToolTip = UserDefinedToolTip("Bursary2Amt")
            ' Falls back to the language string when no user tooltip is defined.
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("Bursary2Amt_ToolTip", "Enter Bursary 2 Amt")

            Return (strToolTip)
        End Get
    End Property


    ''' <summary>
    ''' The largest MaxLength in this class, 10000, is declared for this free-text field.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "CalcDesc", MaxLength:=10000)>
    Public Property CalcDesc As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(CalcDesc Value)")
            ' Nothing is returned while no model is present.
            Return (If(ItemModel Is Nothing, Nothing, ItemModel.CalcDesc))
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so this text can be emptied only by assigning an empty
            ' string.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim objOldValue = ItemModel.CalcDesc
                ' The value notification depends on an actual change; the flags below are set
                ' regardless.
                If ChangePropertyValue(ItemModel.CalcDesc, value, "CalcDesc") Then RaisePropertyChanged("CalcDesc")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("CalcDesc", objOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CalcDesc_Label As String
        Get
            Dim objValue As String = ""
            If UserGetLabelDsc("CalcDesc", objValue) = False Then
                ' Defaults to 'Calc Desc' when no user-defined label exists.
                objValue = XperiosLanguage.GetLanguageString("CalcDesc", "Calc Desc")
            End If

            Return (objValue)
        End Get
    End Property

    Public ReadOnly Property CalcDesc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CalcDesc")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PresentationViewModeEnum.View Then
                        ' In View mode a Nothing or empty description is hidden, since both
                        ' compare equal to an empty string.
                        Return (If(CalcDesc = "", False, True))
                    Else
                        Return (True)
                    End If
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property CalcDesc_ToolTip As String
        Get
            Dim strToolTip = UserDefinedToolTip("CalcDesc")
            ' Falls back to the language string when no user tooltip is defined.
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("CalcDesc_ToolTip", "Enter Calc Desc")

            Return (strToolTip)
        End Get
    End Property


    ''' <summary>
    ''' MaxLength of 30 is declared for this name field on the attribute.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "CardFirstName", MaxLength:=30)>
    Public Property CardFirstName As String
        Get
            ' Design-time placeholder text.
            If Bootstrapper.IsDesignMode Then Return ("(CardFirstName Value)")
            Return (If(ItemModel Is Nothing, Nothing, ItemModel.CardFirstName))
        End Get
        Set(value As String)
            ' Both a Nothing value and a missing model leave the model unchanged.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim objOldValue = ItemModel.CardFirstName
                If ChangePropertyValue(ItemModel.CardFirstName, value, "CardFirstName") Then RaisePropertyChanged("CardFirstName")
                ItemModel.MarkAsModified()
                ' Flags the parent collection only while this item is attached.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Reports the name held before the write.
                Me.PropertyModified("CardFirstName", objOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CardFirstName_Label As String
        Get
            Dim objValue As String = ""
            If UserGetLabelDsc("CardFirstName", objValue) = False Then
                ' Defaults to 'Card First Name' when no user-defined label exists.
                objValue = XperiosLanguage.GetLanguageString("CardFirstName", "Card First Name")
            End If

            Return (objValue)
        End Get
    End Property

    Public ReadOnly Property CardFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardFirstName")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PresentationViewModeEnum.View Then
                        ' In View mode a blank or Nothing first name is hidden.
                        Return (If(CardFirstName = "", False, True))
                    Else
                        Return (True)
                    End If
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property CardFirstName_ToolTip As String
        Get
            Dim strToolTip = UserDefinedToolTip("CardFirstName")
            ' Falls back to the language string when no user tooltip is defined.
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("CardFirstName_ToolTip", "Enter Card First Name")

            Return (strToolTip)
        End Get
    End Property


    ''' <summary>
    ''' MaxLength of 30 is declared for this name field, matching CardFirstName.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "CardLastName", MaxLength:=30)>
    Public Property CardLastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(CardLastName Value)")
            Return (If(ItemModel Is Nothing, Nothing, ItemModel.CardLastName))
        End Get
        Set(value As String)
            ' Both a Nothing value and a missing model leave the model unchanged.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim objOldValue = ItemModel.CardLastName
                ' The value notification depends on an actual change; the flags below are set
                ' regardless.
                If ChangePropertyValue(ItemModel.CardLastName, value, "CardLastName") Then RaisePropertyChanged("CardLastName")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("CardLastName", objOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CardLastName_Label As String
        Get
            Dim objValue As String = ""
            If UserGetLabelDsc("CardLastName", objValue) = False Then
                ' Defaults to 'Card Last Name' when no user-defined label exists.
                objValue = XperiosLanguage.GetLanguageString("CardLastName", "Card Last Name")
            End If

            Return (objValue)
        End Get
    End Property

    Public ReadOnly Property CardLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardLastName")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PresentationViewModeEnum.View Then
                        ' In View mode a blank or Nothing last name is hidden.
                        Return (If(CardLastName = "", False, True))
                    Else
                        Return (True)
                    End If
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property CardLastName_ToolTip As String
        Get
            Dim strToolTip = UserDefinedToolTip("CardLastName")
            ' Falls back to the language string when no user tooltip is defined.
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("CardLastName_ToolTip", "Enter Card Last Name")

            Return (strToolTip)
        End Get
    End Property


    ''' <summary>
    ''' MaxLength of 50 is declared for this field on the attribute.
    ''' </summary>
    <VSEditor("tblPaymentVehicle", "CardType", MaxLength:=50)>
    Public Property CardType As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(CardType Value)")
            Return (If(ItemModel Is Nothing, Nothing, ItemModel.CardType))
        End Get
        Set(value As String)
            ' Both a Nothing value and a missing model leave the model unchanged.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim objOldValue = ItemModel.CardType
                If ChangePropertyValue(ItemModel.CardType, value, "CardType") Then RaisePropertyChanged("CardType")
                ' Marks the model modified even when the value was unchanged.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("CardType", objOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CardType_Label As String
        Get
            Dim objValue As String = ""
            If UserGetLabelDsc("CardType", objValue) = False Then
                ' Defaults to 'Card Type' when no user-defined label exists.
                objValue = XperiosLanguage.GetLanguageString("CardType", "Card Type")
            End If

            Return (objValue)
        End Get
    End Property

    Public ReadOnly Property CardType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardType")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PresentationViewModeEnum.View Then
                        ' In View mode a blank or Nothing card type is hidden.
                        Return (If(CardType = "", False, True))
                    Else
                        Return (True)
                    End If
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property CardType_ToolTip As String
        Get
            Dim strToolTip = UserDefinedToolTip("CardType")
            ' Falls back to the language string when no user tooltip is defined.
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("CardType_ToolTip", "Enter Card Type")

            Return (strToolTip)
        End Get
    End Property

    Public ReadOnly Property DeliveryAmt_Formatted As String
        Get
            Dim objValue As String = ""
            If UserGetFormattedValue("DeliveryAmt", objValue) = False Then
                ' Uses the current culture's currency format unless user code supplies formatted
                ' text.
                objValue = String.Format("{0:c}", Me.DeliveryAmt)
            End If
            Return (objValue)
        End Get
    End Property

    <VSEditor("tblPaymentVehicle", "DeliveryAmt")>
    Public Property DeliveryAmt As Decimal
        Get
            ' Design-time placeholder amount of 1.
            If Bootstrapper.IsDesignMode Then Return (1)
            Return (If(ItemModel Is Nothing, 0, ItemModel.DeliveryAmt))
        End Get
        Set(value As Decimal)
            ' Only a missing model blocks the write; any decimal, including 0 or a negative, is
            ' accepted.
            If ItemModel IsNot Nothing Then
                Dim objOldValue = ItemModel.DeliveryAmt
                If ChangePropertyValue(ItemModel.DeliveryAmt, value, "DeliveryAmt") Then
                    RaisePropertyChanged("DeliveryAmt")

                    ' Keeps the formatted text in step with the value.
                    RaisePropertyChanged("DeliveryAmt_Formatted")

                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Reports the amount held before the write.
                Me.PropertyModified("DeliveryAmt", objOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DeliveryAmt_Label As String
        Get
            Dim objValue As String = ""
            If UserGetLabelDsc("DeliveryAmt", objValue) = False Then
                ' Defaults to 'Delivery Amt' when no user-defined label exists.
                objValue = XperiosLanguage.GetLanguageString("DeliveryAmt", "Delivery Amt")
            End If

            Return (objValue)
        End Get
    End Property

    Public ReadOnly Property DeliveryAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DeliveryAmt")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PresentationViewModeEnum.View Then
                        ' In View mode a delivery amount of 0 is hidden, and any other amount is
                        ' shown.
                        Return (If(Me.DeliveryAmt = 0, False, True))
                    Else
                        Return (True)
                    End If
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property DeliveryAmt_ToolTip As String
        Get
            Dim strToolTip = UserDefinedToolTip("DeliveryAmt")
            ' Falls back to the language string when no user tooltip is defined.
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("DeliveryAmt_ToolTip", "Enter Delivery Amt")

            Return (strToolTip)
        End Get
    End Property

    Public ReadOnly Property DepositAmt_Formatted As String
        Get
            Dim objValue As String = ""
            If UserGetFormattedValue("DepositAmt", objValue) = False Then
                ' Uses the current culture's currency format unless user code supplies formatted
                ' text.
                objValue = String.Format("{0:c}", Me.DepositAmt)
            End If
            Return (objValue)
        End Get
    End Property

    <VSEditor("tblPaymentVehicle", "DepositAmt")>
    Public Property DepositAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return (1)
            ' Returns 0 when no model is present.
            Return (If(ItemModel Is Nothing, 0, ItemModel.DepositAmt))
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim objOldValue = ItemModel.DepositAmt
                ' Notifies the value and formatted text only on an actual change.
                If ChangePropertyValue(ItemModel.DepositAmt, value, "DepositAmt") Then
                    RaisePropertyChanged("DepositAmt")

                    RaisePropertyChanged("DepositAmt_Formatted")

                End If
                ItemModel.MarkAsModified()
                ' Flags the parent collection only while this item is attached.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified("DepositAmt", objOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DepositAmt_Label As String
        Get
            Dim objValue As String = ""
            If UserGetLabelDsc("DepositAmt", objValue) = False Then
                ' Defaults to 'Deposit Amt' when no user-defined label exists.
                objValue = XperiosLanguage.GetLanguageString("DepositAmt", "Deposit Amt")
            End If

            Return (objValue)
        End Get
    End Property

    Public ReadOnly Property DepositAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DepositAmt")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PresentationViewModeEnum.View Then
                        ' In View mode a deposit of 0 is hidden, and any other amount is shown.
                        Return (If(Me.DepositAmt = 0, False, True))
                    Else
                        Return (True)
                    End If
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property DepositAmt_ToolTip As String
        Get
            Dim strToolTip = UserDefinedToolTip("DepositAmt")
            ' Falls back to the language string when no user tooltip is defined.
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("DepositAmt_ToolTip", "Enter Deposit Amt")

            Return (strToolTip)
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            Dim objValue As String = ""
            If UserGetFormattedValue("DiscountCodeAmt", objValue) = False Then
                ' Uses the current culture's currency format unless user code supplies formatted
                ' text.
                objValue = String.Format("{0:c}", Me.DiscountCodeAmt)
            End If
            Return (objValue)
        End Get
    End Property

    <VSEditor("tblPaymentVehicle", "DiscountCodeAmt")>
    Public Property DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return (1)
            ' Returns 0 when no model is present, so an unloaded record reads as no discount.
            Return (If(ItemModel Is Nothing, 0, ItemModel.DiscountCodeAmt))
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim objOldValue = ItemModel.DiscountCodeAmt
                ' Notifies the value and formatted text only on an actual change.
                If ChangePropertyValue(ItemModel.DiscountCodeAmt, value, "DiscountCodeAmt") Then
                    RaisePropertyChanged("DiscountCodeAmt")

                    RaisePropertyChanged("DiscountCodeAmt_Formatted")

                End If
                ' Marks the model modified even when the same amount was reassigned.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Reports the amount held before the write.
                Me.PropertyModified("DiscountCodeAmt", objOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim objValue As String = ""
            If UserGetLabelDsc("DiscountCodeAmt", objValue) = False Then
                ' Defaults to 'Discount Code Amt' when no user-defined label exists.
                objValue = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If

            Return (objValue)
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiscountCodeAmt")
                Case CheckVisibilityEnum.Hide
                    Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return (True)
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = PresentationViewModeEnum.View Then
                        ' In View mode a discount of 0 is hidden, and any other amount is shown.
                        Return (If(Me.DiscountCodeAmt = 0, False, True))
                    Else
                        Return (True)
                    End If
            End Select
            Return (False)
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_ToolTip As String
        Get
            Dim strToolTip = UserDefinedToolTip("DiscountCodeAmt")
            ' Falls back to the language string when no user tooltip is defined.
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("DiscountCodeAmt_ToolTip", "Enter Discount Code Amt")

            Return (strToolTip)
        End Get
    End Property

#End Region
End Class
