' Exposes one study member item to the UI: read-only fields copied from its linked Subsidy lookup
' record, a label and a visibility flag for each of those fields, derived charge totals, and
' asynchronous loading of the item. Subsidy values all come from Subsidy_SubsidyLK and fall back
' to defaults in design mode or when no subsidy is linked. Editing a discount or bursary amount
' runs Calculate, which rewrites GoodsValue and VATValue and raises change notifications up to the
' root view model. Loading goes through GetItemAsync, which fetches the model through a proxy,
' then loads linked tables and finally clears Modified.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class StudyMemberItemViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"

#Region "Linked properties"

#Region "Subsidy_"

    ''' <summary>
    ''' A user-code check decides first: Hide gives False and Show gives True. Notspecified falls
    ''' through an empty ViewMode selection and so always gives True. Any other enum value gives
    ''' False. Every _Visible property in this region follows the same pattern.
    ''' </summary>
    Public ReadOnly Property Subsidy_SubsidyCoversOutOfSchoolActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyCoversOutOfSchoolActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Select has no cases, so ViewMode has no effect at present; a rule for a
                    ' particular mode would go here, before the default True below.
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The value is read through from the linked subsidy lookup, and the property has no setter. In
    ''' design mode it returns False, and with no linked subsidy it also returns False.
    ''' </summary>
    <VSEditor("tblSubsidy", "SubsidyCoversTuition")>
    Public ReadOnly Property Subsidy_SubsidyCoversTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Subsidy_SubsidyLK Is Nothing Then Return False
            Return Subsidy_SubsidyLK.SubsidyCoversTuition
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Label As String
        Get
            Dim oRV As String = ""
            ' A user-defined label wins: when UserGetLabelDsc returns True, the text it left in
            ' oRV is returned. Otherwise the language string for the key is used, with the English
            ' text as its default.
            If UserGetLabelDsc("Subsidy_SubsidyCoversTuition", oRV) = True Then Return oRV
            Return XperiosLanguage.GetLanguageString("SubsidyCoversTuition", "Subsidy Covers Tuition")
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyCoversTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSubsidy", "SubsidyCoversHire")>
    Public ReadOnly Property Subsidy_SubsidyCoversHire As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Subsidy_SubsidyLK Is Nothing Then Return False
            Return Subsidy_SubsidyLK.SubsidyCoversHire
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversHire_Label As String
        Get
            Dim oRV As String = ""
            If UserGetLabelDsc("Subsidy_SubsidyCoversHire", oRV) = True Then Return oRV
            Return XperiosLanguage.GetLanguageString("SubsidyCoversHire", "Subsidy Covers Hire")
        End Get
    End Property
    Public ReadOnly Property Subsidy_SubsidyCoversHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_SubsidyCoversHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSubsidy", "FromSchoolYear")>
    Public ReadOnly Property Subsidy_FromSchoolYear As Byte
        Get
            ' The designer gets 1 rather than 0 as a sample year. At run time a missing subsidy
            ' gives 0.
            If Bootstrapper.IsDesignMode Then Return 1
            If Subsidy_SubsidyLK Is Nothing Then Return 0
            Return Subsidy_SubsidyLK.FromSchoolYear
        End Get
    End Property
    Public ReadOnly Property Subsidy_FromSchoolYear_Label As String
        Get
            Dim oRV As String = ""
            If UserGetLabelDsc("Subsidy_FromSchoolYear", oRV) = True Then Return oRV
            Return XperiosLanguage.GetLanguageString("FromSchoolYear", "From School Year")
        End Get
    End Property
    Public ReadOnly Property Subsidy_FromSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_FromSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSubsidy", "ToSchoolYear")>
    Public ReadOnly Property Subsidy_ToSchoolYear As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If Subsidy_SubsidyLK Is Nothing Then Return 0
            Return Subsidy_SubsidyLK.ToSchoolYear
        End Get
    End Property
    Public ReadOnly Property Subsidy_ToSchoolYear_Label As String
        Get
            Dim oRV As String = ""
            If UserGetLabelDsc("Subsidy_ToSchoolYear", oRV) = True Then Return oRV
            Return XperiosLanguage.GetLanguageString("ToSchoolYear", "To School Year")
        End Get
    End Property
    Public ReadOnly Property Subsidy_ToSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_ToSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSubsidy", "LimitToOne")>
    Public ReadOnly Property Subsidy_LimitToOne As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Nothing converted to Boolean is False, so this behaves like the False returns in the
            ' sibling properties.
            If Subsidy_SubsidyLK Is Nothing Then Return Nothing
            Return Subsidy_SubsidyLK.LimitToOne
        End Get
    End Property
    Public ReadOnly Property Subsidy_LimitToOne_Label As String
        Get
            Dim oRV As String = ""
            If UserGetLabelDsc("Subsidy_LimitToOne", oRV) = True Then Return oRV
            Return XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")
        End Get
    End Property
    Public ReadOnly Property Subsidy_LimitToOne_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_LimitToOne")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSubsidy", "OfferApplicants")>
    Public ReadOnly Property Subsidy_OfferApplicants As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Subsidy_SubsidyLK Is Nothing Then Return False
            Return Subsidy_SubsidyLK.OfferApplicants
        End Get
    End Property
    Public ReadOnly Property Subsidy_OfferApplicants_Label As String
        Get
            Dim oRV As String = ""
            If UserGetLabelDsc("Subsidy_OfferApplicants", oRV) = True Then Return oRV
            Return XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")
        End Get
    End Property
    Public ReadOnly Property Subsidy_OfferApplicants_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_OfferApplicants")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive has only a label and a visibility flag here; no value property reads it from the
    ''' subsidy lookup.
    ''' </summary>
    Public ReadOnly Property Subsidy_Archive_Label As String
        Get
            Dim oRV As String = ""
            If UserGetLabelDsc("Subsidy_Archive", oRV) = True Then Return oRV
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
    Public ReadOnly Property Subsidy_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "String properties"

    ''' <summary>
    ''' The base class records the change first. Only the four amount properties below then trigger
    ''' a recalculation, and the edit screen that owns this collection is marked as modified, if
    ''' there is one.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            Case "DiscountCodeAmt", "Bursary1Amt", "Bursary2Amt", "OtherDiscount"
                ' Calculate assigns GoodsValue, and that setter raises the TotalDiscount and
                ' TotalCharge notifications, so the grid and the root totals refresh from here.
                Calculate()
                If ParentCollection.StudyMemberEditViewModel IsNot Nothing Then ParentCollection.StudyMemberEditViewModel.Modified = True
        End Select
    End Sub


    Public ReadOnly Property StudyItemDsc As String
        Get
            ' With no matching study item, an empty string is shown instead of Nothing.
            If StudyItemViewModel Is Nothing Then
                Return ""
            Else
                Return StudyItemViewModel.StudyItemDsc
            End If
        End Get
    End Property

    Public ReadOnly Property StudyItemViewModel As StudyItemViewModel
        Get
            ' The parent view model must be a StudyMemberViewModel, or CType throws an
            ' InvalidCastException. The search happens in that parent's own collection, one level
            ' up.
            With CType(ParentCollection.ParentViewModel, StudyMemberViewModel).ParentCollection
                If .StudyItemViewModelCollection IsNot Nothing Then
                    ' The first study item whose StudyItem key equals this item's key is returned.
                    ' If none matches, FirstOrDefault gives Nothing.
                    Return .StudyItemViewModelCollection.VmList.Where(Function(x) x.StudyItem = StudyItem).FirstOrDefault()
                Else
                    Return Nothing
                End If
            End With
        End Get
    End Property

#End Region

#End Region

    Public Property GoodsValue As Decimal
        Get
            Return m_GoodsValue
        End Get
        Set(value As Decimal)
            ' Notifications fire only when ChangePropertyValue reports a change, so setting the
            ' same amount again raises nothing. TotalDiscount and TotalCharge are raised as well
            ' because both are derived and have no setters of their own.
            If ChangePropertyValue(m_GoodsValue, value) Then
                RaisePropertyChanged("GoodsValue")
                RaisePropertyChanged("TotalDiscount")
                RaisePropertyChanged("TotalCharge")
                ' The root view model's formatted totals are refreshed too, so that a summary over
                ' all items stays current.
                ParentCollection.RootViewModel.RaisePropertyChanged("TotalCharge_Formatted")
                ParentCollection.RootViewModel.RaisePropertyChanged("TotalDiscount_Formatted")
            End If
        End Set
    End Property
    Public Property VATValue As Decimal
        Get
            Return m_VATValue
        End Get
        Set(value As Decimal)
            If ChangePropertyValue(m_VATValue, value) Then
                RaisePropertyChanged("VATValue")
            End If
        End Set
    End Property

    Public ReadOnly Property TotalDiscount As Decimal
        Get
            ' Discount is added here, not DiscountCodeAmt; DiscountCodeAmt affects the totals only
            ' by triggering Calculate in PropertyModified.
            Return Bursary1Amt + Bursary2Amt + Discount
        End Get
    End Property

    Public ReadOnly Property TotalCharge As Decimal
        Get
            ' For example, GoodsValue 85 and VATValue 0 give a TotalCharge of 85.
            Return GoodsValue + VATValue
        End Get
    End Property

    ''' <summary>
    ''' For example, with Cost 100, Bursary1Amt 10, Bursary2Amt 5 and Discount 0, TotalDiscount is
    ''' 15, GoodsValue becomes 85 and VATValue 0, so TotalCharge is 85. A discount larger than Cost
    ''' gives a negative GoodsValue, because nothing clamps it.
    ''' </summary>
    Public Sub Calculate()
        GoodsValue = Cost - TotalDiscount
        ' VAT is always set to zero here, whatever the cost.
        VATValue = 0
    End Sub


#Region "Load data items"

    ''' <summary>
    ''' The item is loaded only when no model is present yet. If a model already exists, an empty
    ''' reply is returned and no server call is made.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        End If
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' The item's own StudyMemberItem value serves as the ID to fetch.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(StudyMemberItem, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored on the instance before any check, so later steps, such as loading
        ' linked tables, can read it.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' If UpdateRequiredAsync says no reload is needed, an empty reply is returned and the
        ' current model is kept.
        If Not Await UpdateRequiredAsync() Then Return New ServerReplyContext()
        If ParentCollection Is Nothing Then
            ' Lookups are loaded only for a standalone item. An item inside a collection relies on
            ' its collection for lookups.
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        BeforeGetItem()
        Dim oRV As ServerModelReplyContext(Of StudyMemberItemModel) = Await New StudyMemberItemProxy(UseMaster, False).GetStudyMemberItemModelAsync(ID)
        If oRV.Success Then
            ' A call that succeeds but returns no model is turned into a failure with a not-found
            ' error, so callers only need to test Success.
            If oRV.Model Is Nothing Then
                oRV.ResultInformation = ""
                oRV.Success = False
                oRV.ErrorContext = New ErrorContext(String.Format("StudyMemberItem with ID {0} not found", ID), "", "")
                Return oRV.ToServerReplyContext()
            End If
            ' Order matters: linked tables and AfterGetItemAsync need ItemModel in place. Modified
            ' is cleared last, so changes raised while loading do not leave the item marked as
            ' edited.
            ItemModel = oRV.Model
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            Modified = False
        End If
        ' A server failure skips all the assignments above and returns the proxy's own reply
        ' unchanged.
        Return oRV.ToServerReplyContext()
    End Function

#End Region

End Class
