Option Explicit On
Option Strict On
Option Infer Off

Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel

    'Members/Properties etc

    ''' <summary>
    ''' Get or set the SiblingDiscountType
    ''' </summary>
    Public Overrides Property SiblingDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SiblingDiscountType Value)"
            If Not ItemModel Is Nothing Then
                Return ItemModel.SiblingDiscountType
            ElseIf Not LKHireViewModel Is Nothing Then
                Return LKHireViewModel.GetValue(Of String)("SiblingDiscountType")
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Exit Property
            If Not ItemModel Is Nothing Then
                Dim oldValue As String = ItemModel.SiblingDiscountType
                If ChangePropertyValue(Of String)(ItemModel.SiblingDiscountType, value, "SiblingDiscountType") Then
                    RaisePropertyChanged("SiblingDiscountType")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("SiblingDiscountType", oldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Your new label for the property SiblingDiscountType
    ''' </summary>
    Public Overrides ReadOnly Property SiblingDiscountType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SiblingDiscountType", result) Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscountType",
                                                    "Sibling Discount Type")
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' The property SiblingDiscountType visibility
    ''' </summary>
    Public Overrides ReadOnly Property SiblingDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SiblingDiscountType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Standard
                    If ViewMode = ViewModeEnum.Design Then
                        If SiblingDiscountType = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public Overrides ReadOnly Property SiblingDiscountType_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("SiblingDiscountType")
            If result = "" Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscountType_ToolTip",
                                                    "")
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Formatted versions of the SiblingDiscountValue property
    ''' </summary>
    Public ReadOnly Property SiblingDiscountValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("SiblingDiscountValue", result) Then
                result = String.Format("{0}", SiblingDiscountValue)
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Get or set the SiblingDiscountValue
    ''' </summary>
    Public Overrides Property SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If Not ItemModel Is Nothing Then
                Return ItemModel.SiblingDiscountValue
            ElseIf Not LKHireViewModel Is Nothing Then
                Return LKHireViewModel.GetValue(Of Single)("SiblingDiscountValue")
            End If
            Return 0
        End Get
        Set(value As Single)
            If Not ItemModel Is Nothing Then
                Dim oldValue As Single = ItemModel.SiblingDiscountValue
                If ChangePropertyValue(Of Single)(ItemModel.SiblingDiscountValue, value, "SiblingDiscountValue") Then
                    RaisePropertyChanged("SiblingDiscountValue")
                    RaisePropertyChanged("SiblingDiscountValue_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Single)("SiblingDiscountValue", oldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Your new label for the property SiblingDiscountValue
    ''' </summary>
    Public Overrides ReadOnly Property SiblingDiscountValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SiblingDiscountValue", result) Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscountValue",
                                                    "Sibling Discount Value")
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' The property SiblingDiscountValue visibility
    ''' </summary>
    Public Overrides ReadOnly Property SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SiblingDiscountValue")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Standard
                    If ViewMode = ViewModeEnum.Design Then
                        If SiblingDiscountValue = CType(0, Single) Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    Public Overrides ReadOnly Property SiblingDiscountValue_ToolTip As String
        Get
            Dim result As String = UserDefinedToolTip("SiblingDiscountValue")
            If result = "" Then
                result = ""
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Formatted versions of the StartDate property
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("StartDate", result) Then
                If StartDate.HasValue Then result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If
            Return result
        End Get
    End Property






    ''' <summary>
    ''' Set StartDate_IsChecked to Checked or Unchecked
    ''' </summary>
    Public Overrides Property StartDate_IsChecked As Boolean
        Get
            Return StartDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldChecked As Boolean = StartDate.HasValue
            If value Then
                StartDate = CDate(Now.Date)
            Else
                StartDate = Nothing
            End If
            RaisePropertyChanged("StartDate_IsChecked")
            RaisePropertyChanged("StartDate_Visible")
            PropertyModified(Of Boolean)("StartDate_IsChecked", oldChecked, True)
        End Set
    End Property


    ''' <summary>
    ''' The property StartDate visibility
    ''' </summary>
    Public Overrides ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Standard
                    If ViewMode = ViewModeEnum.Design Then
                        If Not StartDate.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property




    ''' <summary>
    ''' Formatted versions of the Status property
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Status", result) Then
                If Status Is Nothing Then
                    result = ""
                Else
                    Select Case Status
                        Case "A"
                            result = "Active"
                        Case "C"
                            result = "Cancelled Application"
                        Case "D"
                            result = "Offer Declined"
                        Case "E"
                            result = "Evaluating"
                        Case "M"
                            result = "Modification Requested"
                        Case "O"
                            result = "Offered"
                        Case "R"
                            result = "RequestedCancellation"
                        Case "V"
                            result = "Validation Required"
                        Case "W"
                            result = "Waiting List"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property






    ''' <summary>
    ''' The property Status visibility
    ''' </summary>
    Public Overrides ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Standard
                    If ViewMode = ViewModeEnum.Design Then
                        If Status = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


























    ''' <summary>
    ''' Set Subsidy_IsChecked to Checked or Unchecked
    ''' </summary>
    Public Overrides Property Subsidy_IsChecked As Boolean
        Get
            Return Subsidy.HasValue
        End Get
        Set(value As Boolean)
            Dim oldChecked As Boolean = Subsidy.HasValue
            If value Then
                If AvailableSubsidyLK.Count = 0 Then
                    'There are no possible values to set the property to!
                    'Inform the user, and abort setting Subisdy_IsChecked
                    BaseViewModel.DisplayMessage("Select " & Subsidy_Label,
                                                  "No 'Subsidys' found. Please close this form and define at least one 'Subsidy' in order to select this option")
                Else
                    Subsidy_SubsidyLK = AvailableSubsidyLK(0)
                    RaisePropertyChanged("Subsidy_SubsidyLK")
                End If
            Else
                Subsidy = Nothing
            End If
            RaisePropertyChanged("Subsidy_IsChecked")
            RaisePropertyChanged("Subsidy_Visible")
            PropertyModified(Of Boolean)("Subsidy_IsChecked", oldChecked, True)
        End Set
    End Property


    ''' <summary>
    ''' The property Subsidy visibility
    ''' </summary>
    Public Overrides ReadOnly Property Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subsidy")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Standard
                    If ViewMode = ViewModeEnum.Design Then
                        If Not Subsidy.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property




    ''' <summary>
    ''' Formatted versions of the SubsidyAmt property
    ''' </summary>
    Public ReadOnly Property SubsidyAmt_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("SubsidyAmt", result) Then
                result = String.Format("{0:c}", SubsidyAmt)
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Get or set the SubsidyAmt
    ''' </summary>
    Public Overrides Property SubsidyAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return CType(1, Decimal)
            If Not ItemModel Is Nothing Then
                Return ItemModel.SubsidyAmt
            ElseIf Not LKHireViewModel Is Nothing Then
                Return LKHireViewModel.GetValue(Of Decimal)("SubsidyAmt")
            End If
            Return Nothing
        End Get
        Set(value As Decimal)
            If Not ItemModel Is Nothing Then
                Dim oldValue As Decimal = ItemModel.SubsidyAmt
                If ChangePropertyValue(Of Decimal)(ItemModel.SubsidyAmt, value, "SubsidyAmt") Then
                    RaisePropertyChanged("SubsidyAmt")
                    RaisePropertyChanged("SubsidyAmt_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of Decimal)("SubsidyAmt", oldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Your new label for the property SubsidyAmt
    ''' </summary>
    Public Overrides ReadOnly Property SubsidyAmt_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("SubsidyAmt", result) Then
                result = XperiosLanguage.GetLanguageString("SubsidyAmt",
                                                    "Subsidy Amt")
            End If
            Return result
        End Get
    End Property


End Class
