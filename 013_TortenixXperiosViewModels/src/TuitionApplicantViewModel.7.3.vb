' Exposes an applicant's remission and sibling-discount fields as bindable properties, each with
' companion label, visibility, tooltip and formatted-text properties. Value getters read from
' ItemModel when one is loaded, otherwise from LKTuitionApplicantViewModel by field name, and
' return a fixed placeholder in design mode. Setters write only to ItemModel, raise change
' notifications, flag the model, the view model and an attached parent collection as modified, and
' then report through PropertyModified. Label, tooltip, formatting and visibility each ask a user
' hook first and fall back to language strings, currency formatting or view-mode rules.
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

#Region "Base Properties"





    ''' <summary>
    ''' The checked state is not stored anywhere: it is true exactly when Remission has a value.
    ''' Clearing the box sets Remission to Nothing, and checking it selects the first available
    ''' remission as the default.
    ''' </summary>
    Public Overrides Property Remission_IsChecked As Boolean
        Get
            Return Me.Remission.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim _oldValue As Boolean = Me.Remission.HasValue
            If Not value Then
                Me.Remission = Nothing
            Else
                ' With no remissions defined, only a message is shown and Remission keeps its
                ' previous value, so the getter can still return False after the box is checked.
                If Me.AvailableRemissionLK.Count = 0 Then
                    BaseViewModel.DisplayMessage($"Select {Remission_Label}", $"No 'Remissions' found. Please close this form and define at least one 'Remission' in order to select this option")
                Else
                    Me.Remission_RemissionLK = Me.AvailableRemissionLK(0)
                    RaisePropertyChanged(NameOf(Remission_RemissionLK))
                End If
            End If
            ' These notifications are raised on every path, even when nothing changed, so bindings
            ' re-read the getter and show the real state of Remission.
            RaisePropertyChanged(NameOf(Remission_IsChecked))
            RaisePropertyChanged(NameOf(Remission_Visible))
            PropertyModified(NameOf(Remission_IsChecked), _oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' A user hook can force the field hidden or visible. In Auto mode it is hidden only in View
    ''' mode when no remission is selected, and any other hook result hides it.
    ''' </summary>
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

    ''' <summary>
    ''' A user hook may supply the text. Otherwise the amount is shown as currency in the current
    ''' culture, so 150.5 becomes "$150.50" under en-US.
    ''' </summary>
    Public ReadOnly Property RemissionAmt_Formatted As String
        Get
            Dim formattedStr = ""
            If Not UserGetFormattedValue(NameOf(RemissionAmt), formattedStr) Then
                formattedStr = String.Format("{0:c}", RemissionAmt)
            End If
            Return formattedStr
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1 so the designer has a value to preview. A loaded ItemModel takes
    ''' precedence over the lookup view model, and with neither present, Nothing yields 0 for a
    ''' Decimal.
    ''' </summary>
    <VSEditor("tblPupilActivity", "RemissionAmt")>
    Public Overrides Property RemissionAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing = True Then
                Return ItemModel.RemissionAmt
            ElseIf LKTuitionApplicantViewModel IsNot Nothing = True Then
                Return LKTuitionApplicantViewModel.GetValue(Of Decimal)("RemissionAmt")
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Decimal)
            ' Only a loaded ItemModel accepts writes, so assignments made while the value comes
            ' from the lookup view model are ignored.
            If ItemModel IsNot Nothing = True Then
                Dim _oldValue As Decimal = ItemModel.RemissionAmt
                ' Notifications for the value and its formatted text are raised only when
                ' ChangePropertyValue returns True.
                If ChangePropertyValue(ItemModel.RemissionAmt, value, NameOf(RemissionAmt)) = True Then
                    RaisePropertyChanged(NameOf(RemissionAmt))

                    RaisePropertyChanged(NameOf(RemissionAmt_Formatted))
                End If
                ' Modification flags are set even when the assigned value equals the old one, so
                ' re-assigning the same amount still marks the record modified.
                ItemModel.MarkAsModified()
                ' The parent collection is flagged only while this item is attached to it.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(RemissionAmt), _oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A user-defined label wins. Otherwise the language table is looked up by property name, with
    ''' an English default.
    ''' </summary>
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
    ''' <summary>
    ''' In View mode under Auto, a zero amount is hidden: 0 hides the field and 25 shows it. In edit
    ''' modes it is always shown.
    ''' </summary>
    Public Overrides ReadOnly Property RemissionAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(RemissionAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
    ''' <summary>
    ''' Only user-defined tooltip text is used here, with no language-table fallback, so the result
    ''' is empty when no hook text exists.
    ''' </summary>
    Public Overrides ReadOnly Property RemissionAmt_ToolTip As String
        Get
            Dim tips As String = UserDefinedToolTip(NameOf(RemissionAmt))
            If tips = "" Then tips = ""
            Return tips
        End Get
    End Property


    ''' <summary>
    ''' Uses the same hook-then-currency rule as the remission amount, e.g. 40 becomes "$40.00"
    ''' under en-US.
    ''' </summary>
    Public ReadOnly Property SiblingDiscount_Formatted As String
        Get
            Dim formattedStr = ""
            If Not UserGetFormattedValue(NameOf(SiblingDiscount), formattedStr) Then
                formattedStr = String.Format("{0:c}", SiblingDiscount)
            End If
            Return formattedStr
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes follow the RemissionAmt pattern: design mode gives 1, then ItemModel, then
    ''' the lookup view model, then 0.
    ''' </summary>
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

                    RaisePropertyChanged(NameOf(SiblingDiscount_Formatted))
                End If
                ItemModel.MarkAsModified()
                ' Only an attached item propagates the modified flag to its parent collection.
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
                        ' Under Auto in View mode, a zero discount hides the field and any
                        ' non-zero discount shows it.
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
    ''' <summary>
    ''' When no user tooltip exists, the language table is consulted under the key
    ''' "SiblingDiscount_ToolTip", with an empty default.
    ''' </summary>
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
            ' A readable placeholder stands in for the value in the designer.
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
            ' Nothing is rejected outright, so this property cannot set the type back to Nothing.
            ' It can still be set to an empty string, which also runs the modification steps.
            If Not value Is Nothing AndAlso ItemModel IsNot Nothing = True Then
                Dim _oldValue As String = ItemModel.SiblingDiscountType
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
                        ' Visual Basic's string equality treats Nothing as equal to "", so both a
                        ' missing and an empty type hide the field in View mode.
                        If SiblingDiscountType = "" Then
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
            ' This falls back to the language table under "SiblingDiscountType_ToolTip" when no
            ' user-defined tooltip is present.
            If tips = "" Then tips = XperiosLanguage.GetLanguageString(NameOf(SiblingDiscountType_ToolTip), "")
            Return tips
        End Get
    End Property

#End Region

End Class
