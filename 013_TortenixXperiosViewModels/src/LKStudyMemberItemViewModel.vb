' Wraps a study member item model so views can bind to it. Each field of the model is exposed as a
' value property with a Label and a Visible companion, and money fields also get a Formatted
' companion. The model sits in the base class's LKBaseModel slot and is either assigned directly
' or fetched by EnsureItemLoadedAsync through StudyMemberItemProxy. Until a model is present, or
' while Bootstrapper reports design mode, the value properties return fixed placeholders instead.
' Labels, visibility and formatting first ask the inherited user hooks by field key, then fall
' back to the language table, the field's own value or currency formatting.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Every key string passed to the base hooks matches its property name. Renaming a property without
''' its key string changes which user label, format or visibility rule applies to it.
''' </summary>
Public Class LKStudyMemberItemViewModel
    Inherits LKBaseViewModel
    Implements ILKStudyMemberItemViewModel


#Region " CONSTRUCTORS "
    ''' <summary>
    ''' No model is attached here, so every value property returns its placeholder until the model
    ''' is assigned or EnsureItemLoadedAsync succeeds.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
#End Region


#Region " PROPERTIES "
    ''' <summary>
    ''' Typed view of the base model slot. Reading and writing go through MyBase.LKBaseModel, so the
    ''' base class and this class always see the same object.
    ''' </summary>
    Public Property LKStudyMemberItemModel As LKStudyMemberItemModel Implements ILKStudyMemberItemViewModel.LKStudyMemberItemModel
        Get
            ' CType on a reference type passes Nothing through unchanged, so an empty slot reads
            ' as Nothing. It throws an InvalidCastException if the slot holds a model of another
            ' type.
            Return CType(MyBase.LKBaseModel, LKStudyMemberItemModel)
        End Get
        Set(value As LKStudyMemberItemModel)
            MyBase.LKBaseModel = value
            ' Only this one property name is raised. Bindings on the derived properties (Cost,
            ' Narrative_Visible and so on) are notified only if the base or the view reacts to
            ' this name.
            Me.RaisePropertyChanged("LKStudyMemberItemModel")
        End Set
    End Property

    ''' <summary>
    ''' Same guard as the other key fields: in design mode or before a model is loaded, the fixed
    ''' placeholder Guid is returned, so binding never touches a missing model.
    ''' </summary>
    Public Overrides ReadOnly Property ID As System.Guid
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKStudyMemberItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Me.LKStudyMemberItemModel.ID
        End Get
    End Property

#Region "Property: StudyMemberItem"
    ''' <summary>
    ''' Label pattern used for every field: a user-supplied label for the key wins, otherwise the
    ''' language table is asked with the key and a fallback text.
    ''' </summary>
    Public ReadOnly Property StudyMemberItem_Label As String
        Get
            Dim sLabel As String = ""
            ' UserGetLabelDsc fills sLabel through its second argument and returns True when it
            ' supplied a label. On False, sLabel is replaced entirely, so any partial value it
            ' wrote is discarded.
            If Not Me.UserGetLabelDsc("StudyMemberItem", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("StudyMemberItem", "Study Member Item")
            End If

            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility pattern used for every field: an explicit Hide or Show from the user hook
    ''' decides; Notspecified leaves the choice to this property.
    ''' </summary>
    Public ReadOnly Property StudyMemberItem_Visible As Boolean
        Get
            Dim eState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("StudyMemberItem")
            Select Case eState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' For this key field Notspecified means shown, because a non-nullable Guid has no
                ' empty state to test.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            ' Reached only for an enum value not listed above, which is treated as hidden.
            Return False
        End Get
    End Property
#End Region

#Region "Property: StudyMember"
    ''' <summary>
    ''' Required link field, returned as a plain Guid. It has no empty state, so its Visible
    ''' property never hides it by content.
    ''' </summary>
    Public ReadOnly Property StudyMember As System.Guid Implements ILKStudyMemberItemViewModel.StudyMember
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKStudyMemberItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Me.LKStudyMemberItemModel.StudyMember
        End Get
    End Property

    Public ReadOnly Property StudyMember_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("StudyMember", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("StudyMember", "Study Member")
            End If

            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Same rule as StudyMemberItem_Visible: only an explicit Hide hides this field.
    ''' </summary>
    Public ReadOnly Property StudyMember_Visible As Boolean
        Get
            Dim eState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("StudyMember")
            Select Case eState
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

#Region "Property: StudyItem"
    ''' <summary>
    ''' Second required link field; design mode and an unloaded model both yield the placeholder
    ''' Guid.
    ''' </summary>
    Public ReadOnly Property StudyItem As System.Guid Implements ILKStudyMemberItemViewModel.StudyItem
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKStudyMemberItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Me.LKStudyMemberItemModel.StudyItem
        End Get
    End Property

    Public ReadOnly Property StudyItem_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("StudyItem", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("StudyItem", "Study Item")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property StudyItem_Visible As Boolean
        Get
            Dim eState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("StudyItem")
            Select Case eState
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

#Region "Property: Narrative"
    ''' <summary>
    ''' Design mode and the unloaded state return the literal text "(Narrative Value)". That text is
    ''' non-empty, so Narrative_Visible shows the field there unless a hook says Hide.
    ''' </summary>
    Public ReadOnly Property Narrative As String Implements ILKStudyMemberItemViewModel.Narrative
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKStudyMemberItemModel Is Nothing Then
                Return "(Narrative Value)"
            End If

            Return Me.LKStudyMemberItemModel.Narrative
        End Get
    End Property

    Public ReadOnly Property Narrative_Label As String
        Get
            Dim sLabel As String = ""
            ' The fallback text is the same as the key here; the language table may still map it
            ' differently.
            If Not Me.UserGetLabelDsc("Narrative", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Narrative_Visible As Boolean
        Get
            Dim eState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Narrative")
            Select Case eState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visual Basic string equality treats Nothing as equal to "", so a null
                    ' narrative from the model hides the field just as an empty one does.
                    If Me.Narrative = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Property: Cost"
    ''' <summary>
    ''' Placeholder 1.0D is non-zero, so Cost_Visible shows the field in design mode under
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property Cost As Decimal Implements ILKStudyMemberItemViewModel.Cost
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKStudyMemberItemModel Is Nothing Then
                Return 1.0D
            End If

            Return Me.LKStudyMemberItemModel.Cost
        End Get
    End Property

    ''' <summary>
    ''' A user hook may supply the whole display string for the key; otherwise the raw value is
    ''' formatted as currency.
    ''' </summary>
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim sVal As String = ""
            If Not Me.UserGetFormattedValue("Cost", sVal) Then
                ' "{0:c}" uses the current culture. For example, 1234.5D gives "$1,234.50" under
                ' en-US and "1.234,50 €" under de-DE.
                Return String.Format("{0:c}", Me.Cost)
            End If

            Return sVal
        End Get
    End Property

    Public ReadOnly Property Cost_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("Cost", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Dim eState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Cost")
            Select Case eState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Decimal comparison ignores scale, so 0D and 0.00D both hide the field.
                    ' Negative costs are non-zero and stay visible.
                    If Me.Cost = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Property: Bursary1"
    ''' <summary>
    ''' Optional link returned as a nullable Guid. In design mode or with no model it returns a
    ''' placeholder Guid that HasValue, not Nothing, so Bursary1_Visible shows it there.
    ''' </summary>
    Public ReadOnly Property Bursary1 As System.Nullable(Of System.Guid) Implements ILKStudyMemberItemViewModel.Bursary1
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKStudyMemberItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Not Me.LKStudyMemberItemModel Is Nothing Then
                If Me.LKStudyMemberItemModel.Bursary1.HasValue Then
                    ' The model's nullable value is passed through as it is, keeping HasValue
                    ' True.
                    Return Me.LKStudyMemberItemModel.Bursary1
                End If
            End If

            ' Returning Nothing from a Nullable(Of Guid) property yields an empty nullable
            ' (HasValue False), which is what Bursary1_Visible tests.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Bursary1_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("Bursary1", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Dim eState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Bursary1")
            Select Case eState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified follows presence of the link: with no bursary linked the field
                    ' is hidden, and any linked Guid shows it.
                    If Not Me.Bursary1.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Property: Bursary2"
    ''' <summary>
    ''' Same shape as Bursary1: a placeholder with a value in design mode or with no model,
    ''' otherwise the model's value or an empty nullable.
    ''' </summary>
    Public ReadOnly Property Bursary2 As System.Nullable(Of System.Guid) Implements ILKStudyMemberItemViewModel.Bursary2
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKStudyMemberItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Not Me.LKStudyMemberItemModel Is Nothing Then
                If Me.LKStudyMemberItemModel.Bursary2.HasValue Then
                    Return Me.LKStudyMemberItemModel.Bursary2
                End If
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Bursary2_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("Bursary2", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            Dim eState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Bursary2")
            Select Case eState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified only when no second bursary is linked.
                    If Not Me.Bursary2.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Property: Bursary1Amt"
    ''' <summary>
    ''' Amount paired with Bursary1. It is read separately from the model, so a linked bursary with
    ''' a zero amount hides this field while Bursary1 stays visible.
    ''' </summary>
    Public ReadOnly Property Bursary1Amt As Decimal Implements ILKStudyMemberItemViewModel.Bursary1Amt
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKStudyMemberItemModel Is Nothing Then
                Return 1.0D
            End If

            Return Me.LKStudyMemberItemModel.Bursary1Amt
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim sVal As String = ""
            ' A hook-supplied string is returned as is, with no currency formatting applied on
            ' top.
            If Not Me.UserGetFormattedValue("Bursary1Amt", sVal) Then
                Return String.Format("{0:c}", Me.Bursary1Amt)
            End If

            Return sVal
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("Bursary1Amt", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Dim eState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Bursary1Amt")
            Select Case eState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: Bursary1Amt = 0.00D with Notspecified returns False; 25D returns
                    ' True.
                    If Me.Bursary1Amt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Property: Bursary2Amt"
    ''' <summary>
    ''' Amount paired with Bursary2, with the same design-mode placeholder 1.0D as the other money
    ''' fields.
    ''' </summary>
    Public ReadOnly Property Bursary2Amt As Decimal Implements ILKStudyMemberItemViewModel.Bursary2Amt
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKStudyMemberItemModel Is Nothing Then
                Return 1.0D
            End If

            Return Me.LKStudyMemberItemModel.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim sVal As String = ""
            If Not Me.UserGetFormattedValue("Bursary2Amt", sVal) Then
                Return String.Format("{0:c}", Me.Bursary2Amt)
            End If

            Return sVal
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("Bursary2Amt", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Dim eState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Bursary2Amt")
            Select Case eState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero amount hides under Notspecified; any non-zero value, including a
                    ' negative one, shows.
                    If Me.Bursary2Amt = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Property: ActivityPlan"
    ''' <summary>
    ''' Optional activity plan link, following the nullable pattern of the bursary links.
    ''' </summary>
    Public ReadOnly Property ActivityPlan As System.Nullable(Of System.Guid) Implements ILKStudyMemberItemViewModel.ActivityPlan
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKStudyMemberItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Not Me.LKStudyMemberItemModel Is Nothing Then
                If Me.LKStudyMemberItemModel.ActivityPlan.HasValue Then
                    Return Me.LKStudyMemberItemModel.ActivityPlan
                End If
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("ActivityPlan", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            Dim eState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlan")
            Select Case eState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no plan linked and no explicit Show, the field is hidden.
                    If Not Me.ActivityPlan.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Property: Remission"
    ''' <summary>
    ''' Optional remission link; returns the placeholder with a value in design mode or with no
    ''' model, else the model's value or an empty nullable.
    ''' </summary>
    Public ReadOnly Property Remission As System.Nullable(Of System.Guid) Implements ILKStudyMemberItemViewModel.Remission
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKStudyMemberItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Not Me.LKStudyMemberItemModel Is Nothing Then
                If Me.LKStudyMemberItemModel.Remission.HasValue Then
                    Return Me.LKStudyMemberItemModel.Remission
                End If
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Remission_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("Remission", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Remission_Visible As Boolean
        Get
            Dim eState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Remission")
            Select Case eState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Not Me.Remission.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Property: Subsidy"
    ''' <summary>
    ''' Optional subsidy link, following the same nullable pattern as Remission.
    ''' </summary>
    Public ReadOnly Property Subsidy As System.Nullable(Of System.Guid) Implements ILKStudyMemberItemViewModel.Subsidy
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKStudyMemberItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Not Me.LKStudyMemberItemModel Is Nothing Then
                If Me.LKStudyMemberItemModel.Subsidy.HasValue Then
                    Return Me.LKStudyMemberItemModel.Subsidy
                End If
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Subsidy_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("Subsidy", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Subsidy_Visible As Boolean
        Get
            Dim eState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Subsidy")
            Select Case eState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visible under Notspecified only when a subsidy is linked.
                    If Not Me.Subsidy.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Property: DiscountDsc"
    ''' <summary>
    ''' Text describing the discount, kept separate from the Discount amount; each has its own
    ''' visibility rule.
    ''' </summary>
    Public ReadOnly Property DiscountDsc As String Implements ILKStudyMemberItemViewModel.DiscountDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKStudyMemberItemModel Is Nothing Then
                Return "(DiscountDsc Value)"
            End If

            Return Me.LKStudyMemberItemModel.DiscountDsc
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("DiscountDsc", sLabel) Then
                ' The fallback text matches Discount_Label's, so both fields show the same caption
                ' unless the user hook or the language table tells the two keys apart.
                sLabel = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Dim eState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("DiscountDsc")
            Select Case eState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with Narrative, both Nothing and "" count as empty here and hide the
                    ' description.
                    If Me.DiscountDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Property: Discount"
    ''' <summary>
    ''' Discount amount. Its placeholder 1.0D makes it visible in design mode under Notspecified.
    ''' </summary>
    Public ReadOnly Property Discount As Decimal Implements ILKStudyMemberItemViewModel.Discount
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKStudyMemberItemModel Is Nothing Then
                Return 1.0D
            End If

            Return Me.LKStudyMemberItemModel.Discount
        End Get
    End Property

    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim sVal As String = ""
            If Not Me.UserGetFormattedValue("Discount", sVal) Then
                ' Formatted like Cost, using the current culture's currency format when no hook
                ' value is given.
                Return String.Format("{0:c}", Me.Discount)
            End If

            Return sVal
        End Get
    End Property

    Public ReadOnly Property Discount_Label As String
        Get
            Dim sLabel As String = ""
            If Not Me.UserGetLabelDsc("Discount", sLabel) Then
                sLabel = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property Discount_Visible As Boolean
        Get
            Dim eState As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Discount")
            Select Case eState
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero discount is hidden under Notspecified even when DiscountDsc has text,
                    ' because the two visibility checks are independent.
                    If Me.Discount = 0 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
#End Region

    ''' <summary>
    ''' The display name comes wholly from the base class's GetDisplayName.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return MyBase.GetDisplayName()
        End Get
    End Property
#End Region


#Region " METHODS "
    ''' <summary>
    ''' Loads the model from the server once. An already-set model makes later calls return success
    ''' at once without a server call, whatever ID is passed.
    ''' </summary>
    Public Overloads Async Function EnsureItemLoadedAsync(ID As Guid) As System.Threading.Tasks.Task(Of ServerReplyContext)
        ' A new, default ServerReplyContext is what callers receive as the result on both success
        ' paths.
        If Not Me.LKStudyMemberItemModel Is Nothing Then
            Return New ServerReplyContext()
        End If

        ' A new proxy is created for each load; no proxy state is kept between calls.
        Dim cProxy As New StudyMemberItemProxy
        Dim cReply As ServerLKModelReplyContext(Of LKStudyMemberItemModel) = Await cProxy.StudyMemberItemLookupItemAsync(ID)
        ' On failure the typed reply is converted to the plain reply type and returned, leaving
        ' the model unset so a later call will try again.
        If cReply.Success = False Then
            Return cReply.ToServerReplyContext
        End If

        ' Assigning through the property stores the model in the base slot and raises
        ' PropertyChanged, so bound views refresh from placeholders to real values.
        Me.LKStudyMemberItemModel = cReply.Model
        Return New ServerReplyContext()
    End Function
#End Region

End Class
