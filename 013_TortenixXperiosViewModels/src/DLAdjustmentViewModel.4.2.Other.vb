Imports System.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel

    Public ReadOnly Property SiblingDiscountType_Formatted As String
        Get
            Dim displayReference As String = ""
            ' A user-defined format for the type takes precedence over the built-in text.
            If Not Me.UserGetFormattedValue("SiblingDiscountType", displayReference) Then
                If Me.SiblingDiscountType Is Nothing Then
                    displayReference = ""
                Else
                    Select Case Me.SiblingDiscountType
                        Case Else
                            displayReference = ""

                    End Select
                End If

            End If
            Return displayReference

        End Get

    End Property

    ''' <summary>
    ''' MaxLength 1 limits the stored type to a single character.
    ''' </summary>
    <VSEditor("tblDLAdjustment", "SiblingDiscountType", MaxLength:=1)>
    Public Property SiblingDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SiblingDiscountType Value)"
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.SiblingDiscountType
            If Me.LKDLAdjustmentViewModel IsNot Nothing Then
                Return Me.LKDLAdjustmentViewModel.GetValue(Of String)("SiblingDiscountType")
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As String)
            ' Nothing is ignored, so the type can be emptied only by assigning "".
            If value Is Nothing Then Exit Property
            If Me.ItemModel Is Nothing Then Exit Property
            Dim origValue As String = Me.ItemModel.SiblingDiscountType
            If Me.ChangePropertyValue(Of String)(Me.ItemModel.SiblingDiscountType, value, "SiblingDiscountType") Then
                Me.RaisePropertyChanged("SiblingDiscountType")
                Me.RaisePropertyChanged("SiblingDiscountType_Formatted")

            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Call PropertyModified(Of String)("SiblingDiscountType", origValue, True)
        End Set
    End Property

    Public ReadOnly Property SiblingDiscountType_Label As String
        Get
            Dim displayLabel As String = ""
            If Not Me.UserGetLabelDsc("SiblingDiscountType", displayLabel) Then
                displayLabel = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return displayLabel
        End Get
    End Property

    Public ReadOnly Property SiblingDiscountType_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case Me.UserCodeCheckVisibility("SiblingDiscountType")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.autoDontShow
                    retVal = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.autoShowIfNotNothing
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode_View Then
                        ' Nothing and "" compare equal here, so an unset type hides the field
                        ' just like an empty one.
                        If Me.SiblingDiscountType = "" Then retVal = False Else retVal = True

                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property SiblingDiscountType_ToolTip As String
        Get
            Dim displayTip As String = Me.UserDefinedToolTip("SiblingDiscountType")
            ' When no user tooltip is set, this falls back to the language entry keyed
            ' "SiblingDiscountType_ToolTip".
            If displayTip = "" Then displayTip = XperiosLanguage.GetLanguageString("SiblingDiscountType_ToolTip", "")
            Return displayTip
        End Get

    End Property

    Public ReadOnly Property SiblingDiscountValue_Formatted As String
        Get
            Dim displayAmt As String = ""
            ' No currency format is applied here. The Single is shown with general formatting,
            ' e.g. 0.5 gives "0.5", using the current culture's decimal separator.
            If Not Me.UserGetFormattedValue("SiblingDiscountValue", displayAmt) Then displayAmt = String.Format("{0}", Me.SiblingDiscountValue)
            Return displayAmt

        End Get

    End Property

    <VSEditor("tblDLAdjustment", "SiblingDiscountValue")>
    Public Property SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.SiblingDiscountValue
            If Me.LKDLAdjustmentViewModel IsNot Nothing Then
                Return Me.LKDLAdjustmentViewModel.GetValue(Of Single)("SiblingDiscountValue")
            Else
                ' Nothing assigned to a Single is 0, so with no source the value reads as
                ' zero.
                Return Nothing
            End If

        End Get
        Set(ByVal value As Single)
            If Me.ItemModel Is Nothing Then Exit Property
            Dim origValue As Single = Me.ItemModel.SiblingDiscountValue
            If Me.ChangePropertyValue(Of Single)(Me.ItemModel.SiblingDiscountValue, value, "SiblingDiscountValue") Then
                Me.RaisePropertyChanged("SiblingDiscountValue")
                Me.RaisePropertyChanged("SiblingDiscountValue_Formatted")

            End If
            Me.ItemModel.MarkAsModified()
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            Call PropertyModified(Of Single)("SiblingDiscountValue", origValue, True)
        End Set
    End Property

    Public ReadOnly Property SiblingDiscountValue_Label As String
        Get
            Dim displayLabel As String = ""
            If Not Me.UserGetLabelDsc("SiblingDiscountValue", displayLabel) Then
                displayLabel = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return displayLabel
        End Get
    End Property

    Public ReadOnly Property SiblingDiscountValue_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case Me.UserCodeCheckVisibility("SiblingDiscountValue")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.autoDontShow
                    retVal = False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    retVal = True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.autoShowIfNotNothing
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode_View Then
                        ' This is an exact comparison with 0. Any nonzero Single, however
                        ' small, keeps the field visible.
                        If Me.SiblingDiscountValue = 0 Then retVal = False Else retVal = True

                    Else
                        retVal = True
                    End If
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property SiblingDiscountValue_ToolTip As String
        Get
            Dim displayTip As String = Me.UserDefinedToolTip("SiblingDiscountValue")
            If displayTip = "" Then displayTip = ""
            Return displayTip
        End Get

    End Property

End Class
