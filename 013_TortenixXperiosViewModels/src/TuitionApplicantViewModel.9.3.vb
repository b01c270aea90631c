' Supplies the field-level view properties of the tuition applicant view model for binding:
' visibility flags, check-box toggles for nullable fields, and the VAT rate and VAT value with
' their formatted text, labels and tooltips. Each _Visible getter passes a field name to
' UserCodeCheckVisibility and uses the view mode only when that call returns VisibleUserCheck,
' hiding empty fields in list views. VATRate and VATValue read from ItemModel when it exists,
' otherwise from LKTuitionApplicantViewModel, otherwise zero, and their setters write only through
' ItemModel. The setters raise change notifications for the dependent _Formatted, _Visible and
' _IsChecked properties and then report the edit through PropertyModified.
Option Strict On
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel





#Region "View properties"

#Region "Term4InvoiceLineID"
    ''' <summary>
    ''' A VisibleFalse or VisibleTrue result from user code decides outright. VisibleUserCheck shows
    ''' the field in every view mode except ViewInLists, where it shows only when Term4InvoiceLineID
    ''' holds a value. Any other result hides the field.
    ''' </summary>
    Public Overrides ReadOnly Property Term4InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUserCheck
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewInLists
                            If Term4InvoiceLineID.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Term5InvoiceLineID"
    ''' <summary>
    ''' The checked state has no backing field of its own and is read from
    ''' Term5InvoiceLineID.HasValue, so the box follows whatever value the ID currently holds.
    ''' </summary>
    Public Overrides Property Term5InvoiceLineID_IsChecked As Boolean
        Get
            Return Term5InvoiceLineID.HasValue
        End Get
        Set(value As Boolean)
            ' Read before the ID is touched, so PropertyModified receives the state the user
            ' toggled away from.
            Dim oldValue As Boolean = Term5InvoiceLineID.HasValue
            If Not value Then
                Term5InvoiceLineID = Nothing
            Else
                Term5InvoiceLineID = Nothing
            End If
            RaisePropertyChanged("Term5InvoiceLineID_IsChecked")
            ' _Visible is raised again because, in list view, its result depends on the same
            ' HasValue that this setter can change.
            RaisePropertyChanged("Term5InvoiceLineID_Visible")
            Me.PropertyModified(Of Boolean)("Term5InvoiceLineID_IsChecked", oldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property Term5InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUserCheck
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewInLists
                            If Term5InvoiceLineID.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Term6InvoiceLineID"
    ''' <summary>
    ''' Works like the Term5 pair: the checked state is Term6InvoiceLineID.HasValue, and the old
    ''' state is captured before the ID is assigned.
    ''' </summary>
    Public Overrides Property Term6InvoiceLineID_IsChecked As Boolean
        Get
            Return Term6InvoiceLineID.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Term6InvoiceLineID.HasValue
            If Not value Then
                Term6InvoiceLineID = Nothing
            Else
                Term6InvoiceLineID = Nothing
            End If
            RaisePropertyChanged("Term6InvoiceLineID_IsChecked")
            RaisePropertyChanged("Term6InvoiceLineID_Visible")
            Me.PropertyModified(Of Boolean)("Term6InvoiceLineID_IsChecked", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Uses the same decision as the other _Visible getters, here keyed on "Term6InvoiceLineID" and
    ''' on that ID's HasValue in list view.
    ''' </summary>
    Public Overrides ReadOnly Property Term6InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUserCheck
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewInLists
                            If Term6InvoiceLineID.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "TransferedFrom"
    ''' <summary>
    ''' Unchecking clears TransferedFrom. Checking leaves the current value as it is, so the getter
    ''' reports True only once a value has been assigned elsewhere.
    ''' </summary>
    Public Overrides Property TransferedFrom_IsChecked As Boolean
        Get
            Return TransferedFrom.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = TransferedFrom.HasValue
            If Not value Then
                TransferedFrom = Nothing
            End If
            RaisePropertyChanged("TransferedFrom_IsChecked")
            RaisePropertyChanged("TransferedFrom_Visible")
            Me.PropertyModified(Of Boolean)("TransferedFrom_IsChecked", oldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property TransferedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUserCheck
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewInLists
                            If TransferedFrom.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "TuitionApplicant"
#End Region

#Region "VATCode"
    ''' <summary>
    ''' Checking needs a selectable code: the first entry of AvailableVATCodeLK is assigned through
    ''' VATCode_VATCodeLK, or the user gets a message when the lookup list is empty.
    ''' </summary>
    Public Overrides Property VATCode_IsChecked As Boolean
        Get
            Return VATCode.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = VATCode.HasValue
            If Not value Then
                VATCode = Nothing
            ElseIf AvailableVATCodeLK.Count = 0 Then
                ' With no codes available nothing is assigned, so VATCode keeps its value and the
                ' getter's HasValue result is unaffected.
                DisplayMessage("Select " & VATCode_Label, "No 'VATCodes' found. Please close this form and define at least one 'VATCode' in order to select this option")
            Else
                ' Defaults to the first available code. VATCode_VATCodeLK is raised explicitly so
                ' a bound selector shows the chosen entry.
                VATCode_VATCodeLK = AvailableVATCodeLK(0)
                RaisePropertyChanged("VATCode_VATCodeLK")
            End If
            RaisePropertyChanged("VATCode_IsChecked")
            RaisePropertyChanged("VATCode_Visible")
            Me.PropertyModified(Of Boolean)("VATCode_IsChecked", oldValue, True)
        End Set
    End Property
    Public Overrides ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUserCheck
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewInLists
                            If VATCode.HasValue Then Return True Else Return False
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "VATRate"
    ''' <summary>
    ''' A result from UserGetFormattedValue takes precedence. Otherwise the Single is printed with
    ''' no format specifier, so a rate of 0.2 appears as "0.2" in a culture with a dot decimal
    ''' separator.
    ''' </summary>
    Public ReadOnly Property VATRate_Formatted As String
        Get
            Dim sValue As String = ""
            If Not UserGetFormattedValue("VATRate", sValue) Then
                sValue = String.Format("{0}", VATRate)
            End If
            Return sValue
        End Get
    End Property
    ''' <summary>
    ''' Returns 1 in design mode. Otherwise the live ItemModel wins, then the VATRate stored on
    ''' LKTuitionApplicantViewModel, and 0 when neither is present.
    ''' </summary>
    Public Overrides Property VATRate As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VATRate
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                Return Me.LKTuitionApplicantViewModel.GetValue(Of Single)("VATRate")
            Else
                Return 0
            End If
        End Get
        Set(value As Single)
            ' When there is no ItemModel the assignment does nothing, because the lookup fallback
            ' used by the getter is never written here.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Single = ItemModel.VATRate
                ' VATRate and VATRate_Formatted are raised only when ChangePropertyValue returns
                ' True.
                If Me.ChangePropertyValue(Of Single)(ItemModel.VATRate, value, "VATRate") Then
                    RaisePropertyChanged("VATRate")
                    RaisePropertyChanged("VATRate_Formatted")
                End If
                ' The model, the parent collection (only while attached) and this view model are
                ' marked modified whether or not ChangePropertyValue reported a change.
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Single)("VATRate", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A label from UserGetLabelDsc wins. Otherwise the text comes from XperiosLanguage with
    ''' "VATRate" passed as both arguments.
    ''' </summary>
    Public Overrides ReadOnly Property VATRate_Label As String
        Get
            Dim sValue As String = ""
            If Not UserGetLabelDsc("VATRate", sValue) Then
                sValue = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return sValue
        End Get
    End Property
    Public Overrides ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUserCheck
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewInLists
                            ' VATRate is a plain Single with no empty state, so in list view zero
                            ' counts as empty: a rate of 0 hides the column cell, while 0.2 shows
                            ' it.
                            If VATRate = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property VATRate_ToolTip As String
        Get
            ' Returns whatever UserDefinedToolTip supplies for "VATRate". An empty result is
            ' returned as an empty string.
            Dim sValue As String = UserDefinedToolTip("VATRate")
            If sValue = "" Then
                sValue = ""
            End If
            Return sValue
        End Get
    End Property

#End Region

#Region "VATValue"
    ''' <summary>
    ''' Falls back to the "c" currency format of the current culture, so 12.5 becomes "$12.50" under
    ''' en-US, unless UserGetFormattedValue supplies text first.
    ''' </summary>
    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim sValue As String = ""
            If Not UserGetFormattedValue("VATValue", sValue) Then
                sValue = String.Format("{0:c}", VATValue)
            End If
            Return sValue
        End Get
    End Property
    ''' <summary>
    ''' Uses the same source order as VATRate: 1D in design mode, then ItemModel, then
    ''' LKTuitionApplicantViewModel, then 0D.
    ''' </summary>
    Public Overrides Property VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VATValue
            ElseIf Me.LKTuitionApplicantViewModel IsNot Nothing Then
                Return Me.LKTuitionApplicantViewModel.GetValue(Of Decimal)("VATValue")
            Else
                Return 0D
            End If
        End Get
        Set(value As Decimal)
            ' Writes only through ItemModel. The old value is captured before ChangePropertyValue
            ' runs, so PropertyModified gets the previous amount.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.VATValue
                If Me.ChangePropertyValue(Of Decimal)(ItemModel.VATValue, value, "VATValue") Then
                    RaisePropertyChanged("VATValue")
                    RaisePropertyChanged("VATValue_Formatted")
                End If
                ' The modified flags are set on every call that has an ItemModel, including calls
                ' that assign an equal value.
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Decimal)("VATValue", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A user-supplied label wins. Otherwise the text comes from XperiosLanguage keyed by
    ''' "VATValue".
    ''' </summary>
    Public Overrides ReadOnly Property VATValue_Label As String
        Get
            Dim sValue As String = ""
            If Not UserGetLabelDsc("VATValue", sValue) Then
                sValue = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return sValue
        End Get
    End Property
    Public Overrides ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleUserCheck
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewInLists
                            ' In list view a VAT value of exactly 0 hides the field, and any
                            ' non-zero amount, negative included, shows it.
                            If VATValue = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property VATValue_ToolTip As String
        Get
            ' Returns the user-defined tooltip for "VATValue". No default text is substituted when
            ' it is empty.
            Dim sValue As String = UserDefinedToolTip("VATValue")
            If sValue = "" Then
                sValue = ""
            End If
            Return sValue
        End Get
    End Property

#End Region

#Region "VenueContactID"
#End Region

#End Region


End Class
