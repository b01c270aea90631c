Imports Azure.AI.OpenAI
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.OpenAI
Imports Tortenix.Xperios.Shared.ViewModels

Imports System.Drawing
Imports System.Net.Mail
Imports Tortenix.Xperios.Shared.DataProxy

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Base Properties"

    ''' <summary>
    ''' Every field in this region follows one pattern: a value property reading from ItemModel or
    ''' else LKTuitionApplicantViewModel, plus _Label, _Visible and _ToolTip properties that consult
    ''' user code first. The VSEditor attribute names the table and column behind each field.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilLastName", MaxLength:=30)>
    Public Overloads Property PupilLastName() As String
        Get
            ' In the designer a placeholder naming the field is shown instead of reading data.
            If Bootstrapper.IsDesignMode Then Return $"(PupilLastName Value)"
            ' ItemModel takes precedence. LKTuitionApplicantViewModel is read by column name, so
            ' the string passed to GetValue must match the field name exactly.
            If ItemModel IsNot Nothing = True Then
                Return ItemModel.PupilLastName
            ElseIf LKTuitionApplicantViewModel IsNot Nothing = True Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("PupilLastName")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, so the field is not cleared and the record is
            ' not marked modified. An empty string is stored as given. When ItemModel is Nothing
            ' and values come from LKTuitionApplicantViewModel, edits are dropped.
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing = True Then
                ' The value is captured before ChangePropertyValue so that PropertyModified
                ' receives the value from before the edit.
                Dim _oldValue As String = ItemModel.PupilLastName
                If ChangePropertyValue(ItemModel.PupilLastName, value, NameOf(PupilLastName)) = True Then
                    RaisePropertyChanged(NameOf(PupilLastName))
                End If
                ' These steps run whether or not ChangePropertyValue reported a change, so
                ' assigning the same value still marks the item, the collection and this view
                ' model as modified.
                ItemModel.MarkAsModified()
                ' ParentCollection is only touched when Attached is True.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(PupilLastName), _oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim dsc As String = ""
            ' A user-defined label, returned through dsc, wins. Otherwise the language lookup is
            ' used, keyed by the property name, with the English text as its default.
            If UserGetLabelDsc(NameOf(PupilLastName), dsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(PupilLastName), "Pupil Last Name")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public ReadOnly Property PupilLastName_Visible() As Boolean
        Get
            ' Hidden and Visible from user code override everything else. Auto hides the field
            ' only in View mode when it has no value, so it stays editable in other modes. Any
            ' other result hides it.
            Select Case UserCodeCheckVisibility(NameOf(PupilLastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB a string compared with "" is also equal when it is Nothing, so
                        ' both a missing and an empty surname hide the field in View mode.
                        If PupilLastName = "" Then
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
    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            ' A user-defined tooltip wins, and an empty one falls through to the language string.
            Dim tips As String = UserDefinedToolTip(NameOf(PupilLastName))
            If tips = "" Then tips = XperiosLanguage.GetLanguageString(NameOf(PupilLastName_ToolTip), "Used when no PupilID")
            Return tips
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "PupilSchoolClass", MaxLength:=20)>
    Public Overloads Property PupilSchoolClass() As String
        Get
            If Bootstrapper.IsDesignMode Then Return $"(PupilSchoolClass Value)"
            If ItemModel IsNot Nothing = True Then
                Return ItemModel.PupilSchoolClass
            ElseIf LKTuitionApplicantViewModel IsNot Nothing = True Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("PupilSchoolClass")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing = True Then
                Dim _oldValue As String = ItemModel.PupilSchoolClass
                If ChangePropertyValue(ItemModel.PupilSchoolClass, value, NameOf(PupilSchoolClass)) = True Then
                    RaisePropertyChanged(NameOf(PupilSchoolClass))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(PupilSchoolClass), _oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PupilSchoolClass_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(PupilSchoolClass), dsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(PupilSchoolClass), "Pupil School Class")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public ReadOnly Property PupilSchoolClass_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilSchoolClass))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilSchoolClass = "" Then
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
    Public ReadOnly Property PupilSchoolClass_ToolTip As String
        Get
            Dim tips As String = UserDefinedToolTip(NameOf(PupilSchoolClass))
            If tips = "" Then tips = ""
            Return tips
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "PupilSchoolYear", MaxLength:=10)>
    Public Overloads Property PupilSchoolYear() As String
        Get
            If Bootstrapper.IsDesignMode Then Return $"(PupilSchoolYear Value)"
            If ItemModel IsNot Nothing = True Then
                Return ItemModel.PupilSchoolYear
            ElseIf LKTuitionApplicantViewModel IsNot Nothing = True Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("PupilSchoolYear")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing = True Then
                Dim _oldValue As String = ItemModel.PupilSchoolYear
                If ChangePropertyValue(ItemModel.PupilSchoolYear, value, NameOf(PupilSchoolYear)) = True Then
                    RaisePropertyChanged(NameOf(PupilSchoolYear))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(PupilSchoolYear), _oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PupilSchoolYear_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(PupilSchoolYear), dsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(PupilSchoolYear), "Pupil School Year")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public ReadOnly Property PupilSchoolYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilSchoolYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilSchoolYear = "" Then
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
    Public ReadOnly Property PupilSchoolYear_ToolTip As String
        Get
            Dim tips As String = UserDefinedToolTip(NameOf(PupilSchoolYear))
            If tips = "" Then tips = XperiosLanguage.GetLanguageString(NameOf(PupilSchoolYear_ToolTip), "Used when no PupilID")
            Return tips
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "RejectionDetails", MaxLength:=1000)>
    Public Overloads Property RejectionDetails() As String
        Get
            If Bootstrapper.IsDesignMode Then Return $"(RejectionDetails Value)"
            If ItemModel IsNot Nothing = True Then
                Return ItemModel.RejectionDetails
            ElseIf LKTuitionApplicantViewModel IsNot Nothing = True Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("RejectionDetails")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing = True Then
                Dim _oldValue As String = ItemModel.RejectionDetails
                If ChangePropertyValue(ItemModel.RejectionDetails, value, NameOf(RejectionDetails)) = True Then
                    RaisePropertyChanged(NameOf(RejectionDetails))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(RejectionDetails), _oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property RejectionDetails_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(RejectionDetails), dsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(RejectionDetails), "Rejection Details")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public ReadOnly Property RejectionDetails_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(RejectionDetails))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If RejectionDetails = "" Then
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
    Public ReadOnly Property RejectionDetails_ToolTip As String
        Get
            Dim tips As String = UserDefinedToolTip(NameOf(RejectionDetails))
            If tips = "" Then tips = ""
            Return tips
        End Get
    End Property

    ''' <summary>
    ''' Remission and the fields after it belong to tblPupilActivity and override members of
    ''' PupilActivityViewModel. The four text fields above belong to tblTuitionApplicant.
    ''' </summary>
    <VSEditor("tblPupilActivity", "Remission")>
    Public Overrides Property Remission() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing = True Then
                Return ItemModel.Remission
            ElseIf LKTuitionApplicantViewModel IsNot Nothing = True Then
                Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Remission")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of Guid))
            ' Unlike the string setters, Nothing is accepted here, because clearing Remission is
            ' how the remission option is switched off.
            If ItemModel IsNot Nothing = True Then
                Dim _oldValue As System.Nullable(Of Guid) = ItemModel.Remission
                If ChangePropertyValue(ItemModel.Remission, value, NameOf(Remission)) = True Then
                    RaisePropertyChanged(NameOf(Remission))

                    ' Auto visibility in View mode depends on Remission.HasValue, and the lookup
                    ' selection mirrors the stored value, so both must be refreshed whenever the
                    ' value changes.
                    RaisePropertyChanged(NameOf(Remission_Visible))
                    RaisePropertyChanged(NameOf(Remission_RemissionLK))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Remission), _oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A user-defined label wins; otherwise the language lookup for Remission is used.
    ''' </summary>
    Public Overrides ReadOnly Property Remission_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(Remission), dsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(Remission), "Remission")
            Else
                Return dsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' IsChecked keeps no value of its own; it is derived from Remission.HasValue on every read.
    ''' </summary>
    Public Overrides Property Remission_IsChecked As Boolean
        Get
            Return Me.Remission.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The old checked state is read before anything changes. Clearing or setting Remission
            ' below alters HasValue, and PropertyModified must receive the state from before the
            ' click.
            Dim _oldValue As Boolean = Me.Remission.HasValue
            ' Only the False case clears Remission, so checking an already checked box re-selects
            ' the first available remission.
            If Not value Then
                ' Unchecking clears Remission through its own setter. When ItemModel is set, that
                ' setter marks the record modified, and on an actual change it raises the
                ' Remission, Remission_Visible and lookup notifications.
                Me.Remission = Nothing
            Else
                ' With no remission entries there is nothing to pick, so Remission stays Nothing.
                ' The IsChecked notification after this block makes a bound checkbox read HasValue
                ' again and drop the tick the user just set.
                If Me.AvailableRemissionLK.Count = 0 Then
                    BaseViewModel.DisplayMessage($"Select {Remission_Label}", $"No 'Remissions' found. Please close this form and define at least one 'Remission' in order to select this option")
                Else
                    ' Checking the box selects the first entry of AvailableRemissionLK, so the
                    ' order of that list decides the default remission.
                    Me.Remission_RemissionLK = Me.AvailableRemissionLK(0)
                    RaisePropertyChanged(NameOf(Remission_RemissionLK))
                End If
            End If
            ' These notifications are raised on every path, including the empty-list case above,
            ' so the bound checkbox and the field's visibility are always re-read.
            RaisePropertyChanged(NameOf(Remission_IsChecked))
            RaisePropertyChanged(NameOf(Remission_Visible))
            PropertyModified(NameOf(Remission_IsChecked), _oldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property Remission_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Remission))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Remission.HasValue = False Then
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
    Public Overrides ReadOnly Property Remission_ToolTip As String
        Get
            Dim tips As String = UserDefinedToolTip(NameOf(Remission))
            If tips = "" Then tips = ""
            Return tips
        End Get
    End Property

    Public ReadOnly Property RemissionAmt_Formatted As String
        Get
            Dim formattedStr = ""
            ' UserGetFormattedValue returns False when user code supplies no formatting, and only
            ' then is the culture currency format applied.
            If Not UserGetFormattedValue(NameOf(RemissionAmt), formattedStr) Then
                ' "{0:c}" uses the current culture's currency format. For example, 12.5 gives
                ' "£12.50" under en-GB or "$12.50" under en-US. A formatted value supplied by user
                ' code takes precedence.
                formattedStr = String.Format("{0:c}", RemissionAmt)
            End If
            Return formattedStr
        End Get
    End Property

    <VSEditor("tblPupilActivity", "RemissionAmt")>
    Public Overrides Property RemissionAmt() As Decimal
        Get
            ' In the designer a fixed amount of 1 is shown so the formatted and visibility
            ' bindings have a non-zero value to display.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing = True Then
                Return ItemModel.RemissionAmt
            ElseIf LKTuitionApplicantViewModel IsNot Nothing = True Then
                Return LKTuitionApplicantViewModel.GetValue(Of Decimal)("RemissionAmt")
            Else
                ' Nothing converts to 0 for a Decimal, so with no source the amount reads as zero,
                ' and in View mode Auto visibility then hides it.
                Return Nothing
            End If
        End Get
        Set(value As System.Decimal)
            If ItemModel IsNot Nothing = True Then
                Dim _oldValue As Decimal = ItemModel.RemissionAmt
                If ChangePropertyValue(ItemModel.RemissionAmt, value, NameOf(RemissionAmt)) = True Then
                    RaisePropertyChanged(NameOf(RemissionAmt))

                    ' RemissionAmt_Formatted derives from RemissionAmt, so bindings to it need
                    ' their own notification when the amount changes.
                    RaisePropertyChanged(NameOf(RemissionAmt_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(RemissionAmt), _oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property RemissionAmt_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(RemissionAmt), dsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(RemissionAmt), "Remission Amt")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property RemissionAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(RemissionAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as no value here, so a remission amount of exactly 0 is
                        ' hidden in View mode.
                        If Me.RemissionAmt = 0 Then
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
    Public Overrides ReadOnly Property RemissionAmt_ToolTip As String
        Get
            Dim tips As String = UserDefinedToolTip(NameOf(RemissionAmt))
            If tips = "" Then tips = ""
            Return tips
        End Get
    End Property

    <VSEditor("tblPupilActivity", "ServiceType")>
    Public Overrides Property ServiceType() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' ItemModel is read first, and only when it is Nothing is the LK view model consulted
            ' by the column name "ServiceType".
            If ItemModel IsNot Nothing = True Then
                Return ItemModel.ServiceType.Value
            ElseIf LKTuitionApplicantViewModel IsNot Nothing = True Then
                Return LKTuitionApplicantViewModel.GetValue(Of Guid)("ServiceType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            If ItemModel IsNot Nothing = True Then
                Dim _oldValue As Guid = ItemModel.ServiceType.Value
                If ChangePropertyValue(ItemModel.ServiceType, value, NameOf(ServiceType)) = True Then
                    RaisePropertyChanged(NameOf(ServiceType))

                    ' The ServiceType lookup selection mirrors the stored value and is refreshed
                    ' with it.
                    RaisePropertyChanged(NameOf(ServiceType_ServiceTypeLK))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(ServiceType), _oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property ServiceType_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(ServiceType), dsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(ServiceType), "Service Type")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' ServiceType has no emptiness test, so under Auto it is shown in every mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim tips As String = UserDefinedToolTip(NameOf(ServiceType))
            If tips = "" Then tips = XperiosLanguage.GetLanguageString(NameOf(ServiceType_ToolTip), "")
            Return tips
        End Get
    End Property

    Public ReadOnly Property SiblingDiscount_Formatted As String
        Get
            Dim formattedStr = ""
            ' The same rule applies as for RemissionAmt_Formatted: a user format first, otherwise
            ' the current culture's currency format.
            If Not UserGetFormattedValue(NameOf(SiblingDiscount), formattedStr) Then
                formattedStr = String.Format("{0:c}", SiblingDiscount)
            End If
            Return formattedStr
        End Get
    End Property

    <VSEditor("tblPupilActivity", "SiblingDiscount")>
    Public Overrides Property SiblingDiscount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing = True Then
                Return ItemModel.SiblingDiscount
            ElseIf LKTuitionApplicantViewModel IsNot Nothing = True Then
                Return LKTuitionApplicantViewModel.GetValue(Of Decimal)("SiblingDiscount")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Decimal)
            If ItemModel IsNot Nothing = True Then
                Dim _oldValue As Decimal = ItemModel.SiblingDiscount
                If ChangePropertyValue(ItemModel.SiblingDiscount, value, NameOf(SiblingDiscount)) = True Then
                    RaisePropertyChanged(NameOf(SiblingDiscount))

                    ' SiblingDiscount_Formatted derives from SiblingDiscount and needs its own
                    ' notification for the same reason.
                    RaisePropertyChanged(NameOf(SiblingDiscount_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(SiblingDiscount), _oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property SiblingDiscount_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(SiblingDiscount), dsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(SiblingDiscount), "Sibling Discount")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property SiblingDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SiblingDiscount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with RemissionAmt, a sibling discount of exactly 0 is hidden in View
                        ' mode.
                        If Me.SiblingDiscount = 0 Then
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
    Public Overrides ReadOnly Property SiblingDiscount_ToolTip As String
        Get
            Dim tips As String = UserDefinedToolTip(NameOf(SiblingDiscount))
            If tips = "" Then tips = XperiosLanguage.GetLanguageString(NameOf(SiblingDiscount_ToolTip), "")
            Return tips
        End Get
    End Property

    <VSEditor("tblPupilActivity", "SiblingDiscountType")>
    Public Overrides Property SiblingDiscountType() As String
        Get
            If Bootstrapper.IsDesignMode Then Return $"(SiblingDiscountType Value)"
            If ItemModel IsNot Nothing = True Then
                Return ItemModel.SiblingDiscountType
            ElseIf LKTuitionApplicantViewModel IsNot Nothing = True Then
                Return LKTuitionApplicantViewModel.GetValue(Of String)("SiblingDiscountType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Like the other text setters, Nothing is ignored here and an empty string is stored.
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing = True Then
                Dim _oldValue As String = ItemModel.SiblingDiscountType
                ' The old value is captured above so PropertyModified receives the text from
                ' before the edit even when ChangePropertyValue reports no change.
                If ChangePropertyValue(ItemModel.SiblingDiscountType, value, NameOf(SiblingDiscountType)) = True Then
                    RaisePropertyChanged(NameOf(SiblingDiscountType))
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(SiblingDiscountType), _oldValue, True)
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property SiblingDiscountType_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc(NameOf(SiblingDiscountType), dsc) = False Then
                Return XperiosLanguage.GetLanguageString(NameOf(SiblingDiscountType), "Sibling Discount Type")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property SiblingDiscountType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(SiblingDiscountType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If SiblingDiscountType = "" Then
                            ' A SiblingDiscountType that is Nothing or empty is hidden in View
                            ' mode and shown in every other mode.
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
    Public Overrides ReadOnly Property SiblingDiscountType_ToolTip As String
        Get
            Dim tips As String = UserDefinedToolTip(NameOf(SiblingDiscountType))
            If tips = "" Then tips = XperiosLanguage.GetLanguageString(NameOf(SiblingDiscountType_ToolTip), "")
            Return tips
        End Get
    End Property

#End Region

End Class
