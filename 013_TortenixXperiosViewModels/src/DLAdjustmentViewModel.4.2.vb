' Exposes adjustment fields of the bound item (remission amount, service type, sibling discount)
' to the view, plus the narrative's visibility, each with label, tooltip, visibility and, for the
' discount, formatted-text companions. Getters read from ItemModel when present, otherwise from
' LKDLAdjustmentViewModel by field name. Setters write only into ItemModel, raise change notices
' for the field and its dependent properties, then flag the item, its parent collection and this
' view model as modified. Visibility for every field runs through UserCodeCheckVisibility, so user
' code can override the default per field name.
#If NETCOREAPP Or NETSTANDARD Then
#Else
Imports System.ObjectModel
#End If
Imports Tortenix.Core
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class DLAdjustmentViewModel

#Region "ViewModel Properties"


    Public Overrides ReadOnly Property Narrative_Visible As Boolean
        Get
            ' Any CheckVisibility value not matched below falls to Case Else and hides the field.
            Dim retVal As Boolean
            Select Case Me.UserCodeCheckVisibility("Narrative")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.autoDontShow
                    retVal = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                ' autoShowIfNotNothing hides an empty narrative only when viewing; in edit modes
                ' the field always shows so it can be filled. In VB, a Nothing string compares
                ' equal to "", so a Nothing narrative is hidden too.
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.autoShowIfNotNothing
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode_View Then
                        If Me.Narrative = "" Then retVal = False Else retVal = True

                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

















    <VSEditor("tblDLAdjustment", "RemissionAmt")>
    Public Property RemissionAmt As Decimal
        Get
            ' Returns a fixed sample value in the designer so bound controls show something
            ' without a model.
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.RemissionAmt
            ' With no ItemModel, the value comes from the lookup view model by the field name
            ' string, which must match the column name. With neither source, Nothing yields the
            ' type's default, 0 for a Decimal.
            If Me.LKDLAdjustmentViewModel IsNot Nothing Then
                Return Me.LKDLAdjustmentViewModel.GetValue(Of Decimal)("RemissionAmt")
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As Decimal)
            ' Without an ItemModel the assignment is silently dropped; the lookup source is never
            ' written.
            If Me.ItemModel Is Nothing Then Exit Property
            Dim origValue As Decimal = Me.ItemModel.RemissionAmt
            ' Dependent properties are re-notified only when ChangePropertyValue reports a change.
            If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.RemissionAmt, value, "RemissionAmt") Then
                Me.RaisePropertyChanged("RemissionAmt")
                Me.RaisePropertyChanged("RemissionAmt_Formatted")

            End If
            ' These modified flags and the PropertyModified call run even when the new value
            ' equals the old one, so assigning the same amount still marks the item as modified.
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' origValue was captured before ChangePropertyValue so the handler receives the value
            ' as it was before the write.
            Call PropertyModified(Of Decimal)("RemissionAmt", origValue, True)
        End Set
    End Property

    Public ReadOnly Property RemissionAmt_Label As String
        Get
            Dim displayLabel As String = ""
            ' UserGetLabelDsc fills displayLabel and returns True when user code supplies a label;
            ' otherwise the language table is asked, with the English text as its fallback.
            If Not Me.UserGetLabelDsc("RemissionAmt", displayLabel) Then
                displayLabel = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return displayLabel
        End Get
    End Property

    Public ReadOnly Property RemissionAmt_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case Me.UserCodeCheckVisibility("RemissionAmt")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.autoDontShow
                    retVal = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                ' An amount of exactly 0 counts as empty: in view mode, 0 hides the field and 0.01
                ' shows it.
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.autoShowIfNotNothing
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode_View Then
                        If Me.RemissionAmt = 0 Then retVal = False Else retVal = True

                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property RemissionAmt_ToolTip As String
        Get
            ' A user-defined tooltip takes precedence; an empty result means none was supplied.
            Dim displayTip As String = Me.UserDefinedToolTip("RemissionAmt")
            If displayTip = "" Then displayTip = ""
            Return displayTip
        End Get
    End Property

    <VSEditor("tblDLAdjustment", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            ' The design-time value is a parsed Guid, so designer bindings get a well-formed
            ' value.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.ServiceType
            If Me.LKDLAdjustmentViewModel IsNot Nothing Then
                Return Me.LKDLAdjustmentViewModel.GetValue(Of Guid)("ServiceType")
            Else
                ' Nothing here yields the default Guid value.
                Return Nothing
            End If

        End Get
        Set(ByVal value As Guid)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim origValue As Guid = Me.ItemModel.ServiceType
            If Me.ChangePropertyValue(Of Guid)(Me.ItemModel.ServiceType, value, "ServiceType") Then
                Me.RaisePropertyChanged("ServiceType")
                ' ServiceType_ServiceTypeLK is re-notified alongside the raw Guid so bindings on
                ' that dependent property refresh when the service type changes.
                Me.RaisePropertyChanged("ServiceType_ServiceTypeLK")

            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Call PropertyModified(Of Guid)("ServiceType", origValue, True)
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim displayLabel As String = ""
            If Not Me.UserGetLabelDsc("ServiceType", displayLabel) Then
                displayLabel = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return displayLabel
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case Me.UserCodeCheckVisibility("ServiceType")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.autoDontShow
                    retVal = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                ' Under autoShowIfNotNothing both branches return True, so the service type shows
                ' in every view mode whatever its value.
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.autoShowIfNotNothing
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode_View Then
                        retVal = True

                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim displayTip As String = Me.UserDefinedToolTip("ServiceType")
            ' With no user tooltip, the language table is consulted under the "_ToolTip" key, with
            ' an empty default.
            If displayTip = "" Then displayTip = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "")
            Return displayTip
        End Get

    End Property

    Public ReadOnly Property SiblingDiscount_Formatted As String
        Get
            Dim displayAmt As String = ""
            ' User formatting wins; otherwise the "c" format applies the current culture's
            ' currency pattern, e.g. 12.5 becomes "$12.50" under en-US.
            If Not Me.UserGetFormattedValue("SiblingDiscount", displayAmt) Then displayAmt = String.Format("{0:c}", Me.SiblingDiscount)
            Return displayAmt

        End Get

    End Property

    <VSEditor("tblDLAdjustment", "SiblingDiscount")>
    Public Property SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.SiblingDiscount
            If Me.LKDLAdjustmentViewModel IsNot Nothing Then
                ' Same fallback order as RemissionAmt: designer sample, then ItemModel, then
                ' lookup by name, then 0.
                Return Me.LKDLAdjustmentViewModel.GetValue(Of Decimal)("SiblingDiscount")
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim origValue As Decimal = Me.ItemModel.SiblingDiscount
            If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.SiblingDiscount, value, "SiblingDiscount") Then
                Me.RaisePropertyChanged("SiblingDiscount")
                ' The formatted text depends on the raw value, so both notices are raised
                ' together.
                Me.RaisePropertyChanged("SiblingDiscount_Formatted")

            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            ' PropertyModified receives the field name, the prior discount and True after all
            ' modified flags are already set.
            Call PropertyModified(Of Decimal)("SiblingDiscount", origValue, True)
        End Set
    End Property

    Public ReadOnly Property SiblingDiscount_Label As String
        Get
            Dim displayLabel As String = ""
            If Not Me.UserGetLabelDsc("SiblingDiscount", displayLabel) Then
                displayLabel = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return displayLabel
        End Get
    End Property

    Public ReadOnly Property SiblingDiscount_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case Me.UserCodeCheckVisibility("SiblingDiscount")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.autoDontShow
                    retVal = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.autoShowIfNotNothing
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode_View Then
                        ' As with the remission amount, a zero discount is hidden only while
                        ' viewing.
                        If Me.SiblingDiscount = 0 Then retVal = False Else retVal = True

                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property SiblingDiscount_ToolTip As String
        Get
            Dim displayTip As String = Me.UserDefinedToolTip("SiblingDiscount")
            ' The tooltip key is the field name plus "_ToolTip"; an empty language entry leaves
            ' the tooltip empty.
            If displayTip = "" Then displayTip = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "")
            Return displayTip
        End Get

    End Property

#End Region
End Class
