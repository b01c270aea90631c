' Exposes the data fields of a DL adjustment record to bound views, together with a label,
' visibility flag, tooltip and sometimes a formatted text for each field. Each getter returns a
' placeholder in design mode. Otherwise it reads from ItemModel when one is loaded, and falls back
' to LKDLAdjustmentViewModel, looked up by column name, when ItemModel is Nothing. Setters write
' only to ItemModel, raise change notifications, and flag the item, the parent collection and this
' view model as modified before reporting the old value to PropertyModified. The companion
' properties first ask the user-customisation hooks (UserGetLabelDsc, UserCodeCheckVisibility,
' UserDefinedToolTip, UserGetFormattedValue) and use language strings or built-in defaults only
' when those hooks give nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentViewModel
    Inherits ContactLedgerViewModel

#Region " Public Properties "
#Region " Properties "
    ''' <summary>
    ''' The VSEditor attribute ties this property to the RemissionAmt column of tblDLAdjustment. In
    ''' design mode the getter returns 1 so a designer surface has a non-zero amount to show.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "RemissionAmt")>
    Public Property RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RemissionAmt
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                Return LKDLAdjustmentViewModel.GetValue(Of Decimal)("RemissionAmt")
            End If

            ' Reached only when neither ItemModel nor the lookup model is available; Nothing for a
            ' Decimal is 0, so callers see a zero amount rather than an error.
            Return Nothing
        End Get
        Set
            Dim oldValue As Decimal

            ' Without a loaded ItemModel the assignment is dropped silently, even when the getter
            ' is reading from the lookup model, so lookup-backed values are read-only through this
            ' property.
            If ItemModel Is Nothing Then Return

            ' The prior value is taken before ChangePropertyValue runs so PropertyModified can be
            ' told what the field held before this assignment.
            oldValue = ItemModel.RemissionAmt
            ' Change notifications are raised only when ChangePropertyValue reports a change. The
            ' formatted companion is notified as well so displays bound to the currency text
            ' refresh with the amount.
            If ChangePropertyValue(ItemModel.RemissionAmt, Value, "RemissionAmt") Then
                RaisePropertyChanged("RemissionAmt")
                RaisePropertyChanged("RemissionAmt_Formatted")
            End If

            ' The marking steps below run whether or not the value actually changed, so assigning
            ' the same amount still flags the record and its owner as modified.
            ItemModel.MarkAsModified()
            ' ParentCollection is only touched while Attached is true, which keeps a detached view
            ' model from reaching a collection it no longer belongs to.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("RemissionAmt", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property RemissionAmt_Label As String
        Get
            Dim label As String = ""

            ' UserGetLabelDsc returns False when no user-defined label exists, and the language
            ' string keyed by the field name is used, with the default English text. When it
            ' returns True, label holds whatever that call left in it.
            If UserGetLabelDsc("RemissionAmt", label) = False Then
                Return XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If

            Return label
        End Get
    End Property
    Public ReadOnly Property RemissionAmt_Visible As Boolean
        Get
            ' User code decides first: Hide and Show are final. Only Notspecified falls through to
            ' the built-in rule, and any other enum value reaches the False at the end.
            Select Case UserCodeCheckVisibility("RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Tortenix.Xperios.Core.ViewTypes.ViewModeEnum.Read Then
                        ' In read mode a zero amount is hidden. For example, 0 gives False and
                        ' 12.50 gives True. In edit modes the field is always shown so it can be
                        ' filled in.
                        Return RemissionAmt <> 0
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property RemissionAmt_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("RemissionAmt")
            ' A Nothing tooltip also passes this test, because VB string equality treats Nothing
            ' as equal to "". Either way the language-file tooltip is used.
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("RemissionAmt_ToolTip", "Enter Remission Amt")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Bound to the ServiceType column of tblDLAdjustment. Unlike the amounts, the design-mode
    ''' value here is a fixed Guid parsed from a literal.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceType
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                Return LKDLAdjustmentViewModel.GetValue(Of Guid)("ServiceType")
            End If

            ' Nothing for a Guid yields the type's default value, so the getter never returns a
            ' null reference.
            Return Nothing
        End Get
        Set
            Dim oldValue As Guid

            If ItemModel Is Nothing Then Return

            oldValue = ItemModel.ServiceType
            If ChangePropertyValue(ItemModel.ServiceType, Value, "ServiceType") Then
                RaisePropertyChanged("ServiceType")
                ' ServiceType_ServiceTypeLK is notified alongside the raw Guid so a display of the
                ' looked-up service type follows the new key.
                RaisePropertyChanged("ServiceType_ServiceTypeLK")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ServiceType", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("ServiceType", label) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return label
        End Get
    End Property
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            ' Hide and Show from user code are final. An unspecified setting shows the field in
            ' every view mode, because both branches below return True.
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Tortenix.Xperios.Core.ViewTypes.ViewModeEnum.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("ServiceType")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Used for display only. A user-supplied format wins; otherwise the "c" specifier renders
    ''' SiblingDiscount with the current culture's currency pattern, so the same value can read
    ''' differently on machines with different regional settings.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount_Formatted As String
        Get
            Dim formatstring As String = ""

            If UserGetFormattedValue("SiblingDiscount", formatstring) = False Then
                formatstring = String.Format("{0:c}", SiblingDiscount)
            End If

            Return formatstring
        End Get
    End Property
    <VSEditor("tblDLAdjustment", "SiblingDiscount")>
    Public Property SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder amount, matching RemissionAmt.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SiblingDiscount
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                Return LKDLAdjustmentViewModel.GetValue(Of Decimal)("SiblingDiscount")
            End If

            Return Nothing
        End Get
        Set
            Dim oldValue As Decimal

            If ItemModel Is Nothing Then Return

            oldValue = ItemModel.SiblingDiscount
            If ChangePropertyValue(ItemModel.SiblingDiscount, Value, "SiblingDiscount") Then
                RaisePropertyChanged("SiblingDiscount")
                ' Raising SiblingDiscount_Formatted keeps the currency text above in step with the
                ' stored amount.
                RaisePropertyChanged("SiblingDiscount_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("SiblingDiscount", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property SiblingDiscount_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("SiblingDiscount", label) = False Then
                Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If

            Return label
        End Get
    End Property
    Public ReadOnly Property SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Tortenix.Xperios.Core.ViewTypes.ViewModeEnum.Read Then
                        ' Same read-mode rule as RemissionAmt: a zero discount is hidden when
                        ' viewing and always shown when editing.
                        Return SiblingDiscount <> 0
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property SiblingDiscount_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("SiblingDiscount")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "Enter Sibling Discount")
            End If
            Return tip
        End Get
    End Property

    <VSEditor("tblDLAdjustment", "SourceID")>
    Public Property SourceID As Guid?
        Get
            ' SourceID is nullable, so design mode still returns a concrete Guid to give the
            ' designer something to display.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' When ItemModel exists but has no SourceID, the getter returns Nothing directly.
                ' It does not fall through to the lookup model, so an empty source on a loaded
                ' item stays empty.
                If ItemModel.SourceID.HasValue Then
                    Return ItemModel.SourceID
                End If

                Return Nothing
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                Return LKDLAdjustmentViewModel.GetValue(Of Guid?)("SourceID")
            End If

            Return Nothing
        End Get
        Set
            Dim oldValue As Guid?

            If ItemModel Is Nothing Then Return

            oldValue = ItemModel.SourceID
            If ChangePropertyValue(ItemModel.SourceID, Value, "SourceID") Then
                RaisePropertyChanged("SourceID")
                ' SourceID_Visible is notified because its read-mode result depends on whether
                ' SourceID has a value.
                RaisePropertyChanged("SourceID_Visible")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("SourceID", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property SourceID_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("SourceID", label) = False Then
                Return XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If

            Return label
        End Get
    End Property
    ''' <summary>
    ''' A checkbox view of whether a source is set. Unchecking clears SourceID through its own
    ''' setter, which also marks the record modified. Checking assigns nothing, so with SourceID =
    ''' Nothing, setting this to True leaves the getter returning False until a SourceID is
    ''' supplied.
    ''' </summary>
    Public Property SourceID_IsChecked As Boolean
        Get
            Return SourceID.HasValue
        End Get
        Set
            ' The previous checked state is derived from SourceID before any clearing, so
            ' PropertyModified receives the state the user saw.
            Dim oldValue = SourceID.HasValue

            If Value = False Then
                SourceID = Nothing
            End If

            RaisePropertyChanged("SourceID_IsChecked")
            ' Visibility is re-evaluated along with the checkbox, since clearing SourceID can hide
            ' the field in read mode.
            RaisePropertyChanged("SourceID_Visible")
            PropertyModified("SourceID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = Tortenix.Xperios.Core.ViewTypes.ViewModeEnum.Read Then
                        ' In read mode the field appears only when a source is recorded; otherwise
                        ' it is always available for entry.
                        Return SourceID.HasValue
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property SourceID_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("SourceID")
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("SourceID_ToolTip", "Enter Source ID")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' A user-supplied format takes priority. Otherwise each known source type maps to fixed
    ''' English text rather than a language string. When SourceType is Nothing, each nullable
    ''' comparison yields Nothing, which If treats as False, so the chain ends at the empty string,
    ''' as it does for any unlisted byte value.
    ''' </summary>
    Public ReadOnly Property SourceType_Formatted As String
        Get
            Dim formatstring As String = ""

            If UserGetFormattedValue("SourceType", formatstring) = False Then
                ' Tried in order; the first match sets the text. For example, a SourceType equal
                ' to DLAdjustmentSourceTypeEL.EventCharge falls past the first three tests and
                ' yields "Event Charge".
                If SourceType = DLAdjustmentSourceTypeEL.Manual Then
                    formatstring = "Manual"
                ElseIf SourceType = DLAdjustmentSourceTypeEL.TuitionCharge Then
                    formatstring = "Tuition Charge"
                ElseIf SourceType = DLAdjustmentSourceTypeEL.Audition Then
                    formatstring = "Audition"
                ElseIf SourceType = DLAdjustmentSourceTypeEL.EventCharge Then
                    formatstring = "Event Charge"
                ElseIf SourceType = DLAdjustmentSourceTypeEL.StudyCharge Then
                    formatstring = "Study Charge"
                ElseIf SourceType = DLAdjustmentSourceTypeEL.ExamSessionCharge Then
                    formatstring = "Exam Session Charge"
                ElseIf SourceType = DLAdjustmentSourceTypeEL.GroupMembershipExtra Then
                    formatstring = "Group Membership Extra"
                ElseIf SourceType = DLAdjustmentSourceTypeEL.EventExtra Then
                    formatstring = "Event Extra"
                ElseIf SourceType = DLAdjustmentSourceTypeEL.ExamSessionAccompanist Then
                    formatstring = "Exam Session Accompanist"
                ElseIf SourceType = DLAdjustmentSourceTypeEL.DeliveryCharge Then
                    formatstring = "Delivery Charge"
                ElseIf SourceType = DLAdjustmentSourceTypeEL.GroupMembership Then
                    formatstring = "Group Membership"
                ElseIf SourceType = DLAdjustmentSourceTypeEL.HireCharge Then
                    formatstring = "Hire Charge"
                ElseIf SourceType = DLAdjustmentSourceTypeEL.SchoolContract Then
                    formatstring = "School Contract"
                ElseIf SourceType = DLAdjustmentSourceTypeEL.TuitionSubsidy Then
                    formatstring = "Tuition Subsidy"
                ElseIf SourceType = DLAdjustmentSourceTypeEL.HireSubsidy Then
                    formatstring = "Hire Subsidy"
                ElseIf SourceType = DLAdjustmentSourceTypeEL.SLA Then
                    ' SLA is shown exactly as the enum member reads, with no expansion.
                    formatstring = "SLA"
                Else
                    formatstring = ""
                End If
            End If

            Return formatstring
        End Get
    End Property
    ''' <summary>
    ''' The column is a nullable Byte holding a DLAdjustmentSourceTypeEL value. In design mode the
    ''' getter reports Manual.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "SourceType")>
    Public Property SourceType As Byte?
        Get
            If Bootstrapper.IsDesignMode Then
                Return DLAdjustmentSourceTypeEL.Manual
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SourceType
            ElseIf LKDLAdjustmentViewModel IsNot Nothing Then
                Return LKDLAdjustmentViewModel.GetValue(Of Byte?)("SourceType")
            End If

            Return Nothing
        End Get
        Set
            ' Assigning Nothing is ignored, so once a source type is stored it cannot be cleared
            ' through this property, only replaced.
            If Value Is Nothing Then Return

            Dim oldValue As Byte?

            If ItemModel Is Nothing Then Return

            oldValue = ItemModel.SourceType
            ' Value.Value unwraps the nullable byte, which is safe here only because of the
            ' Nothing check at the top of the setter.
            If ChangePropertyValue(ItemModel.SourceType, Value.Value, "SourceType") Then
                RaisePropertyChanged("SourceType")
                RaisePropertyChanged("SourceType_Formatted")
            End If

            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' oldValue is kept nullable so the change log can record an item that had no source
            ' type before this assignment.
            PropertyModified("SourceType", oldValue, True)
        End Set
    End Property
    Public ReadOnly Property SourceType_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("SourceType", label) = False Then
                Return XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If

            Return label
        End Get
    End Property
    Public ReadOnly Property SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so the source type is shown in every view mode
                    ' unless user code hides it.
                    If ViewMode = Tortenix.Xperios.Core.ViewTypes.ViewModeEnum.Read Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Each source-type option has its own visibility key of the form SourceType_&lt;member&gt;.
    ''' User code can hide individual choices, while an unspecified setting leaves the option shown
    ''' regardless of view mode.
    ''' </summary>
    Public ReadOnly Property SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same per-option rule for the tuition-charge choice. Only an explicit Hide from user code
    ''' removes it.
    ''' </summary>
    Public ReadOnly Property SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The event-charge option follows the same per-option rule; values outside Hide, Show and
    ''' Notspecified fall to False below.
    ''' </summary>
    Public ReadOnly Property SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The group-membership-extra option is controlled by its own key, independently of the plain
    ''' group-membership option further down.
    ''' </summary>
    Public ReadOnly Property SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property SourceType_EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The exam-session-accompanist option is shown unless user code returns Hide for its key.
    ''' </summary>
    Public ReadOnly Property SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_ExamSessionAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The delivery-charge option follows the same per-option rule.
    ''' </summary>
    Public ReadOnly Property SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' The group-membership option is controlled independently of the group-membership-extra option
    ''' above. Hiding one leaves the other as user code or the default decides.
    ''' </summary>
    Public ReadOnly Property SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#End Region

End Class
