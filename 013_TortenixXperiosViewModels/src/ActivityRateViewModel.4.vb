' Drives the form behaviour of an activity rate editor: which fields show, how discount
' percentages are displayed, and which dependent values and notifications follow an edit.
' UserCodeCheckVisibility decides each field's visibility from ActivityRateType,
' ActivityRateChargeBasis, ActivityPlanType and BandTimeEquivType. PropertyModified reacts when
' those same properties change, by assigning dependent values and raising "<Name>_Visible"
' notifications so bound views ask for visibility again. Toolbar buttons added in
' DefineMenuToolBar get their visibility through ShowToolBarTool, which reads
' HasActivityRateChanged. That flag is set in PropertyModified when the description changes and is
' read again by the RefreshTranslation rule.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.BaseModel
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class ActivityRateViewModel

    ''' <summary>
    ''' Maps a property name to Show, Hide or Notspecified. Most rules branch on the one-letter
    ''' ActivityRateType code, and any name not listed gets Notspecified. PropertyModified must
    ''' raise "&lt;Name&gt;_Visible" for every field whose rule here reads a property that has just
    ''' changed.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Try

            Select Case PropertyName
                Case NameOf(OfferTermBreakStart)
                    ' Break-start is hidden only for the "T" charge basis, which PropertyModified
                    ' assigns for rate types "G" and "H".
                    Return If(ActivityRateChargeBasis = "T", TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Show)
                Case NameOf(OfferDelivery), NameOf(RequestDeposit)
                    Select Case ActivityRateType
                        Case "H"
                            Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Case Else
                            Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    End Select
                Case NameOf(ActivityRateType)
                    ' Type and charge basis are shown only outside list mode, for a loaded item
                    ' that is not newly inserted. For example, a record just created and still in
                    ' the Inserted state gets Hide.
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode, TortenixCoreEnums.CheckVisibilityEnum.Hide, If(ItemModel IsNot Nothing AndAlso ItemModel.ObjectState <> ObjectStateEnum.Inserted, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide))
                Case NameOf(ActivityRateChargeBasis)
                    Return If(ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode, TortenixCoreEnums.CheckVisibilityEnum.Hide, If(ItemModel IsNot Nothing AndAlso ItemModel.ObjectState <> ObjectStateEnum.Inserted, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide))
                Case NameOf(ActivityPlanType)
                    Select Case ActivityRateType
                        Case "D"
                            Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Case Else
                            Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    End Select
                ' Duration returns Notspecified for "D" and Hide for "W", "H" and "G". Any other
                ' type falls back to the charge basis. For type "S", PropertyModified sets the
                ' basis to "H", so Duration is hidden unless the basis is changed afterwards.
                Case NameOf(Duration)
                    Select Case ActivityRateType
                        Case "D"
                            Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Case "W", "H", "G"
                            Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Case Else
                            Return If(ActivityRateChargeBasis = "H", TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Notspecified)
                    End Select
                ' The banding toggle appears only for type "D", and only when the plan type is not
                ' "I".
                Case NameOf(BandTimeEquivType)
                    Select Case ActivityRateType
                        Case "D"
                            Return If(ActivityPlanType = "I", TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Show)
                        Case Else
                            Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    End Select
                Case NameOf(ContactTimeEquiv)
                    Select Case ActivityRateType
                        Case "D"
                            Return If(ActivityPlanType = "I", TortenixCoreEnums.CheckVisibilityEnum.Show, If(BandTimeEquivType, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide))
                        Case Else
                            Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    End Select
                Case NameOf(ContactTimeBand1Pupils), NameOf(ContactTimeBand1Duration), NameOf(ContactTimeBand2Duration)
                    Select Case ActivityRateType
                        Case "D"
                            Return If(ActivityPlanType = "I", TortenixCoreEnums.CheckVisibilityEnum.Show, If(BandTimeEquivType, TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Show))
                        Case Else
                            Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    End Select
                Case NameOf(FreePeriods)
                    Select Case ActivityRateType
                        Case "W"
                            Return TortenixCoreEnums.CheckVisibilityEnum.Hide

                        Case Else
                            ' FreePeriods is hidden for charge basis "P". Changing the type to "W"
                            ' sets basis "P", so the two conditions agree for that type.
                            Return If(ActivityRateChargeBasis = "P", TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Notspecified)
                    End Select
                Case NameOf(OfferInstallments)
                    Select Case ActivityRateType
                        Case "W", "S"
                            Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Case Else
                            ' Installments can appear only when the configuration's
                            ' InstallmentOption is "N", and never for types "W" or "S".
                            Return If(CurrentConfiguration.InstallmentOption = "N", TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
                    End Select
                Case NameOf(DiscountIfPupilInGroup)
                    Select Case ActivityRateType
                        Case "W", "S", "G"
                            Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Case Else
                            Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    End Select
                Case NameOf(DiscountIfPupilInCentreTuition), NameOf(DiscountIfPupilInDirectSchoolTuition), NameOf(DiscountIfPupilInIndirectSchoolTuition)
                    Select Case ActivityRateType
                        Case "W", "S"
                            Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Case Else
                            Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    End Select
                Case NameOf(BillingMethod)
                    Select Case ActivityRateType
                        Case "S"
                            Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Case Else
                            Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    End Select
                Case Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
            End Select
        Catch ex As Exception
            ' On any exception the error is shown with the property name, and the field is hidden
            ' rather than left visible.
            DisplayErrorMessage("UserCodeCheckVisibility " & PropertyName, ex, True)
            Return TortenixCoreEnums.CheckVisibilityEnum.Hide
        End Try
    End Function

    ''' <summary>
    ''' Discounts hold whole percentage numbers. Dividing by 100 lets the "P2" format, which
    ''' multiplies by 100 again, show two decimals with a percent sign in the current culture: 12.5
    ''' becomes 0.125 and then "12.50 %". Returning True marks the name as handled; other names go
    ''' to the base implementation.
    ''' </summary>
    Public Overrides Function UserGetFormattedValue(PropertyName As String, ByRef FormattedValue As String) As Boolean

        Select Case PropertyName
            Case NameOf(DiscountIfPupilInCentreTuition)
                FormattedValue = (DiscountIfPupilInCentreTuition / 100).ToString("P2")
                Return True
            Case NameOf(DiscountIfPupilInDirectSchoolTuition)
                FormattedValue = (DiscountIfPupilInDirectSchoolTuition / 100).ToString("P2")
                Return True
            Case NameOf(DiscountIfPupilInIndirectSchoolTuition)
                FormattedValue = (DiscountIfPupilInIndirectSchoolTuition / 100).ToString("P2")
                Return True
            Case NameOf(DiscountIfPupilInGroup)
                FormattedValue = (DiscountIfPupilInGroup / 100).ToString("P2")
                Return True

            Case Else
                Return MyBase.UserGetFormattedValue(PropertyName, FormattedValue)
        End Select
    End Function

    ''' <summary>
    ''' Runs the side effects of an edit before the base PropertyModified call at the end. By the
    ''' time the base runs, dependent values such as ActivityRateChargeBasis or ContactTimeEquiv are
    ''' already updated.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        Select Case PropertyName

            Case NameOf(ActivityRateChargeBasis)
                RaisePropertyChanged("OfferTermBreakStart_Visible")
                RaisePropertyChanged("FreePeriods_Visible")
                RaisePropertyChanged("BillingMethod_Visible")
                RaisePropertyChanged("Duration_Visible")

                ' Charge basis "P" forces BillingMethod to "S". BillingMethod itself is visible
                ' only for rate type "S".
                If ActivityRateChargeBasis = "P" Then
                    BillingMethod = "S"
                End If
            Case NameOf(OfferDelivery)
                ' These three flags are passed to the charge collection rather than to this view
                ' model, so its "Show..." properties are evaluated again.
                ActivityRateChargeViewModelCollection.RaisePropertyChanged("ShowDelivery")
            Case NameOf(RequestDeposit)
                ActivityRateChargeViewModelCollection.RaisePropertyChanged("ShowDeposit")
            Case NameOf(OfferTermBreakStart)
                ActivityRateChargeViewModelCollection.RaisePropertyChanged("ShowBreakStart")
            Case NameOf(BandTimeEquivType)
                RaisePropertyChanged("ContactTimeEquiv_Visible")
                RaisePropertyChanged("ContactTimeBand1Pupils_Visible")
                RaisePropertyChanged("ContactTimeBand1Duration_Visible")
                RaisePropertyChanged("ContactTimeBand2Duration_Visible")
            Case NameOf(ActivityRateType)
                ' Each change of type overwrites the charge basis with that type's default: S→H,
                ' D→S, W→P, G→T, H→T, anything else→H. Any basis the user picked earlier is
                ' discarded.
                Select Case ActivityRateType
                    Case "S"
                        ActivityRateChargeBasis = "H"
                    Case "D"
                        ActivityRateChargeBasis = "S"
                    Case "W"
                        ActivityRateChargeBasis = "P"
                    Case "G"
                        ActivityRateChargeBasis = "T"
                    Case "H"
                        ActivityRateChargeBasis = "T"
                    Case Else
                        ActivityRateChargeBasis = "H"
                End Select


                ' Nearly every visibility rule reads ActivityRateType, so all their "_Visible"
                ' names are raised here. A new type-dependent rule in UserCodeCheckVisibility
                ' needs its name added to this list.
                RaisePropertyChanged("ActivityRateChargeBasis_Visible")
                RaisePropertyChanged("ActivityPlanType_Visible")
                RaisePropertyChanged("Duration_Visible")
                RaisePropertyChanged("ContactTimeEquiv_Visible")
                RaisePropertyChanged("ContactTimeBand1Pupils_Visible")
                RaisePropertyChanged("ContactTimeBand1Duration_Visible")
                RaisePropertyChanged("ContactTimeBand2Duration_Visible")
                RaisePropertyChanged("ChargePerTerm_Visible")
                RaisePropertyChanged("ChargePerYear_Visible")
                RaisePropertyChanged("ChargePerHour_Visible")
                RaisePropertyChanged("ChargePerSession_Visible")
                RaisePropertyChanged("ChargePerProvision_Visible")
                RaisePropertyChanged("BandTimeEquivType_Visible")
                RaisePropertyChanged("OfferInstallments_Visible")
                RaisePropertyChanged("FreePeriods_Visible")
                RaisePropertyChanged("DiscountIfPupilInCentreTuition_Visible")
                RaisePropertyChanged("DiscountIfPupilInDirectSchoolTuition_Visible")
                RaisePropertyChanged("DiscountIfPupilInIndirectSchoolTuition_Visible")
                RaisePropertyChanged("DiscountIfPupilInGroup_Visible")
                RaisePropertyChanged("OfferDelivery_Visible")
                RaisePropertyChanged("RequestDeposit_Visible")
                RaisePropertyChanged("BillingMethod_Visible")
                ActivityRateChargeViewModelCollection.RaisePropertyChanged("ShowBanding")
            Case NameOf(ActivityRateDsc)
                ' Editing the description clears HasSyncRun and sets HasActivityRateChanged. The
                ' second flag is what lets ShowToolBarTool show RefreshTranslation, and
                ' RefreshToolbarOnce makes the toolbar evaluate that again.
                HasSyncRun = False
                HasActivityRateChanged = True
                ToolbarCoordinator.RefreshToolbarOnce()
            Case NameOf(ActivityPlanType)
                ' Plan "I" turns banding off and copies Duration into ContactTimeEquiv. The
                ' Duration case below keeps the copy in step afterwards, but only while the type
                ' is "D".
                If ActivityPlanType = "I" Then
                    BandTimeEquivType = False
                    ContactTimeEquiv = Duration
                End If
                RaisePropertyChanged("BandTimeEquivType_Visible")
                RaisePropertyChanged("ContactTimeEquiv_Visible")
                RaisePropertyChanged("ContactTimeBand1Pupils_Visible")
                RaisePropertyChanged("ContactTimeBand1Duration_Visible")
                RaisePropertyChanged("ContactTimeBand2Duration_Visible")
            Case NameOf(Duration)
                If ActivityRateType = "D" AndAlso ActivityPlanType = "I" Then
                    ContactTimeEquiv = Duration
                End If

        End Select

        ' Always reached for every property name, including those with no case, and passes the
        ' original arguments through.
        MyBase.PropertyModified(Of P)(PropertyName, OldValue, SetModified)
    End Sub


    Public Overrides Sub BeforeGetItem()

        ' Sets the dependants mask to 3 before each item fetch.
        IncludeDependantsMask = &H3
    End Sub

    ''' <summary>
    ''' The base handling runs first. Then the override-translation state and the sync flag are
    ''' reset, so each view mode starts without them.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        MyBase.ViewModeChanged()
        OverrideTranslation = False
        HasSyncRun = False

    End Sub


    ''' <summary>
    ''' Chooses the icon background from the rate type: "D" and "G" each have their own contrast
    ''' colour, and every other type shares BackgroundContrast4.
    ''' </summary>
    Public ReadOnly Property IconColour As TortenixCoreEnums.StandardColoursEnum
        Get
            Select Case ActivityRateType
                Case "D"
                    Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast1
                Case "G"
                    Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast3
                Case Else
                    Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast4
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Adds nothing to the base behaviour and returns the base task unchanged.
    ''' </summary>
    Public Overrides Function AfterGetItemAsync() As Task(Of ServerReplyContext)

        Return MyBase.AfterGetItemAsync()

    End Function

    ''' <summary>
    ''' The base list is cast to NotifyingList, so a base result of any other list type throws
    ''' InvalidCastException here. Each added button's visibility delegate calls ShowToolBarTool
    ''' with its own key, so those keys must match the case labels there exactly.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ToolBarItems = CType(MyBase.DefineMenuToolBar(), NotifyingList(Of ToolBarItem))

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Sep1", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ' Tooltips come from XperiosLanguage by key, with the English text given as the fallback.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "AddCharge", .ToolBarToolTip = $"{XperiosLanguage.GetLanguageString("AddCharge_ToolTip", "Add Academic Year Charge")}", .ButtonPath = "AddItem", .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddCharge")})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "DeleteCharge", .ToolBarToolTip = $"{XperiosLanguage.GetLanguageString("DeleteCharge_ToolTip", "Delete Academic Year Charge")}", .ButtonPath = "DeleteItem", .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeleteCharge")})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Sep3", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "OverrideTranslation", .ToolBarToolTip = $"{XperiosLanguage.GetLanguageString("OverrideTranslation", "Override Translation")}", .ButtonPath = "ReplaceItem", .ToolBarItemVisibleAction = Function() ShowToolBarTool("OverrideTranslation")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "RefreshTranslation", .ToolBarToolTip = $"{XperiosLanguage.GetLanguageString("RefreshTranslations", "Refresh Translations")}", .ButtonPath = "Refresh", .ToolBarItemVisibleAction = Function() ShowToolBarTool("RefreshTranslation")})

        Return ToolBarItems
    End Function



    ''' <summary>
    ''' Returns a nullable Boolean. When an exception is caught, the empty Catch lets the function
    ''' end without a Return, so the result is Nothing. Keys not handled here go to the base class.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        Try
            Select Case ToolBarItemKey
                Case "OverrideTranslation"
                    ' Overriding a translation needs edit mode and a selected row in the language
                    ' collection.
                    Return ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso ActivityRateLanguageViewModelCollection.CurrentListViewModel IsNot Nothing

                Case "RefreshTranslation"
                    ' RefreshTranslation appears only in edit mode, for an Updated record whose
                    ' description has changed since the flag was last reset.
                    Return ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso ObjectState = ObjectStateEnum.Updated AndAlso HasActivityRateChanged

                Case "AddCharge"
                    Return ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode

                Case "DeleteCharge"
                    ' Deleting a charge needs edit mode and a selected charge row. Adding one
                    ' needs only edit mode.
                    Return ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso ActivityRateChargeViewModelCollection.CurrentListViewModel IsNot Nothing

                Case Else

                    Return MyBase.ShowToolBarTool(ToolBarItemKey)

            End Select
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Stores the ID on the instance first, because the parameterless-ID overload reads it from
    ''' there. The mask passed on is this parameter (default 0), not the member of the same name set
    ''' in BeforeGetItem.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

End Class
