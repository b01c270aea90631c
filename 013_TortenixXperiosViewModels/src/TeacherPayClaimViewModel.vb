' Backs one teacher pay claim row for editing and display. Each editable field property reads from
' the TeacherPayClaimModel held in ItemModelBase. When there is no model it reads the same-named
' value from LKTeacherPayClaimViewModel, and in design mode it returns a fixed value. Writes go
' only to the model, then mark the model, the item and, when Attached, the parent collection as
' modified, and pass the old value to PropertyModified. Each editable field has _Label, _ToolTip
' and _Visible companions, and some have _Formatted or _IsChecked. These first ask the
' user-override hooks (UserGetLabelDsc, UserDefinedToolTip, UserCodeCheckVisibility,
' UserGetFormattedValue) and then fall back to XperiosLanguage text or a built-in format.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.TeacherPayClaimModel


Partial Public Class TeacherPayClaimViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Builds the source type pick list from CoreFunctions.GetEnumList and sorts it by display
    ''' text, not by enum value. The LINQ query is deferred, so sorting happens when a binding
    ''' enumerates it. Each read of this property calls GetEnumList again and returns a new query.
    ''' </summary>
    Public ReadOnly Property SourceTypeEnums As IEnumerable(Of KeyValuePair(Of SourceTypeEnum, String))
        Get
            Dim lst As List(Of KeyValuePair(Of SourceTypeEnum, String)) = CoreFunctions.GetEnumList(Of SourceTypeEnum)()
            Return From x In lst
                   Order By x.Value
        End Get
    End Property
    ''' <summary>
    ''' Finds the entry whose enum value, converted with CInt, equals SourceType. If SourceType has
    ''' no value or nothing matches, FirstOrDefault returns the default KeyValuePair: its Value is
    ''' Nothing and its Key is the enum's zero value. Each read rebuilds and re-sorts the list
    ''' through SourceTypeEnums.
    ''' </summary>
    Public ReadOnly Property SelectedSourceType As KeyValuePair(Of SourceTypeEnum, String)
        Get
            Return (From x In SourceTypeEnums
                    Where SourceType.HasValue AndAlso CInt(x.Key) = SourceType.Value).FirstOrDefault
        End Get
    End Property


#Region " Parent "

    ''' <summary>
    ''' Specifies the parent collection that this item belongs to
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection() As TeacherPayClaimViewModelCollection
        Get
            ' Typed view of the base ParentListCollection. CType throws InvalidCastException if
            ' the parent is a different collection type. The field setters read this only when
            ' Attached is True.
            Return CType(Me.ParentListCollection, TeacherPayClaimViewModelCollection)
        End Get
    End Property

#End Region

#Region "      Pick List Storage         "

    Private m_PayScaleLK As List(Of LKPayScaleViewModel)
    Private m_TaskResultLK As List(Of LKTaskResultViewModel)
    Private m_TeacherLK As List(Of LKTeacherViewModel)
    Private m_TeacherContractLK As List(Of LKTeacherContractViewModel)

#End Region

#Region "      Linked Members            "
    Private m_ActivityPlanYear_ActivityPlanYearLK As LKActivityPlanYearViewModel
    Private m_DiaryID_DiaryLK As LKDiaryViewModel
    Private m_PayScale_PayScaleLK As LKPayScaleViewModel
    Private m_TaskResult_TaskResultLK As LKTaskResultViewModel
    Private m_TeacherID_TeacherLK As LKTeacherViewModel
    Private m_TeacherContract_TeacherContractLK As LKTeacherContractViewModel
#End Region

#Region " Public Properties "

    '''<summary>
    '''Gets or sets the ItemModel for this ViewModel 
    '''</summary>
    Public Shadows Property ItemModel() As TeacherPayClaimModel
        Get
            ' Casts the base ItemModelBase, so this property and the base class share one model
            ' reference; the setter stores into ItemModelBase. Every field getter and setter below
            ' tests this for Nothing before anything else.
            Return CType(MyBase.ItemModelBase, TeacherPayClaimModel)
        End Get
        Set(value As TeacherPayClaimModel)
            ItemModelBase = value
        End Set
    End Property
#Region "  ActivityPlanYear                  "
    ''' <summary>
    ''' Reads in a fixed order: design mode first, then ItemModel, then LKTeacherPayClaimViewModel,
    ''' then Nothing. If a model exists but holds no value, the getter returns Nothing and never
    ''' falls through to LKTeacherPayClaimViewModel.
    ''' </summary>
    <VSEditor("tblTeacherPayClaim", "ActivityPlanYear")>
    Public Property ActivityPlanYear() As Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a Guid parsed from a fixed literal, so the designer has a
                ' value without any model.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ActivityPlanYear.HasValue Then Return ItemModel.ActivityPlanYear
                Return Nothing
            ElseIf LKTeacherPayClaimViewModel IsNot Nothing Then
                ' Reads the column of the same name as a nullable Guid, matching the property's
                ' type.
                Return LKTeacherPayClaimViewModel.GetValue(Of Nullable(Of Guid))("ActivityPlanYear")
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Guid))
            ' Writes are accepted only when ItemModel exists. Without a model the assigned value
            ' is dropped, although the getter may still show a value from
            ' LKTeacherPayClaimViewModel.
            If ItemModel IsNot Nothing Then
                ' OldVal is captured before ChangePropertyValue runs, so PropertyModified receives
                ' the prior value.
                Dim OldVal As Nullable(Of Guid) = ItemModel.ActivityPlanYear
                Dim PropChanged As Boolean = ChangePropertyValue(ItemModel.ActivityPlanYear, value, "ActivityPlanYear")
                ' Notifications fire only when ChangePropertyValue reports a change. _Visible is
                ' included because View-mode visibility depends on whether a value is present.
                If PropChanged Then
                    RaisePropertyChanged("ActivityPlanYear")
                    RaisePropertyChanged("ActivityPlanYear_Visible")
                    RaisePropertyChanged("ActivityPlanYear_ActivityPlanYearLK")
                End If
                ' These four steps run whether or not the value changed. Assigning the same value
                ' therefore still marks the model and the item as modified, sets
                ' ParentCollection.Modified when Attached, and calls PropertyModified.
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Nullable(Of Guid))("ActivityPlanYear", OldVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityPlanYear_Label() As String
        Get
            Dim strLabel As String = ""
            ' UserGetLabelDsc gets the first chance to fill strLabel. Only when it returns False
            ' does the text come from XperiosLanguage, keyed by the field name, with the readable
            ' text passed alongside.
            If UserGetLabelDsc("ActivityPlanYear", strLabel) = False Then strLabel = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view of the optional Guid. Unchecking clears the value through the ActivityPlanYear
    ''' setter, which also marks the item modified. Checking leaves the value untouched, because
    ''' there is no Guid to supply, but still raises notifications and calls PropertyModified with
    ''' the old checked state. The ActivityPlanYear setter raises _Visible but not _IsChecked; this
    ''' setter raises both.
    ''' </summary>
    Public Property ActivityPlanYear_IsChecked() As Boolean
        Get
            Return ActivityPlanYear.HasValue
        End Get
        Set(value As Boolean)
            Dim OldVal As Boolean = ActivityPlanYear.HasValue
            If value = False Then ActivityPlanYear = Nothing
            RaisePropertyChanged("ActivityPlanYear_IsChecked")
            RaisePropertyChanged("ActivityPlanYear_Visible")
            Me.PropertyModified(Of Boolean)("ActivityPlanYear_IsChecked", OldVal, True)
        End Set
    End Property
    Public ReadOnly Property ActivityPlanYear_Visible() As Boolean
        Get
            ' User code can force Hide or Show. With Notspecified, the view mode decides: in View
            ' mode the field shows only when it holds a value, and in every other mode it shows.
            ' Any other result from UserCodeCheckVisibility reaches the final Return False.
            Select Case UserCodeCheckVisibility("ActivityPlanYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case ListItemViewMode.View
                            Return ActivityPlanYear.HasValue


                        Case Else
                            Return True

                    End Select
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property ActivityPlanYear_ToolTip() As String
        Get
            ' A user-defined tooltip wins. When UserDefinedToolTip gives an empty string, the text
            ' comes from XperiosLanguage under the field name plus "_ToolTip".
            Dim strToolTip As String = UserDefinedToolTip("ActivityPlanYear")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("ActivityPlanYear_ToolTip", "Enter Activity Plan Year")
            End If
            Return strToolTip
        End Get
    End Property
#End Region
#Region "  BackPay                           "
    ''' <summary>
    ''' Same read order as the other fields. Design mode and the no-source case both give False, so
    ''' an item with neither a model nor LKTeacherPayClaimViewModel reads as False.
    ''' </summary>
    <VSEditor("tblTeacherPayClaim", "BackPay")>
    Public Property BackPay() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.BackPay
            ElseIf LKTeacherPayClaimViewModel IsNot Nothing Then
                Return LKTeacherPayClaimViewModel.GetValue(Of Boolean)("BackPay")
            End If
            Return False
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim OldVal As Boolean = ItemModel.BackPay
                ' Only BackPay is re-raised on change, because BackPay_Visible does not depend on
                ' the value.
                Dim PropChanged As Boolean = ChangePropertyValue(ItemModel.BackPay, value, "BackPay")
                If PropChanged Then
                    RaisePropertyChanged("BackPay")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Boolean)("BackPay", OldVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property BackPay_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("BackPay", strLabel) = False Then strLabel = XperiosLanguage.GetLanguageString("BackPay", "Back Pay")

            Return strLabel
        End Get
    End Property
    Public ReadOnly Property BackPay_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("BackPay")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified there is only a Case Else, so BackPay shows in every view
                    ' mode, including View with a False value. The nullable and numeric fields
                    ' instead hide empty values in View mode.
                    Select Case Me.ViewMode

                        Case Else
                            Return True

                    End Select
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property BackPay_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("BackPay")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("BackPay_ToolTip", "Enter Back Pay")
            End If
            Return strToolTip
        End Get
    End Property
#End Region
#Region "  DiaryID                           "
    ''' <summary>
    ''' Follows the same pattern as ActivityPlanYear: a nullable Guid, the same read order, and
    ''' writes dropped when there is no ItemModel.
    ''' </summary>
    <VSEditor("tblTeacherPayClaim", "DiaryID")>
    Public Property DiaryID() As Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.DiaryID.HasValue Then Return ItemModel.DiaryID
                Return Nothing
            ElseIf LKTeacherPayClaimViewModel IsNot Nothing Then
                Return LKTeacherPayClaimViewModel.GetValue(Of Nullable(Of Guid))("DiaryID")
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                Dim OldVal As Nullable(Of Guid) = ItemModel.DiaryID
                Dim PropChanged As Boolean = ChangePropertyValue(ItemModel.DiaryID, value, "DiaryID")
                If PropChanged Then
                    RaisePropertyChanged("DiaryID")
                    RaisePropertyChanged("DiaryID_Visible")
                    RaisePropertyChanged("DiaryID_DiaryIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Nullable(Of Guid))("DiaryID", OldVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DiaryID_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("DiaryID", strLabel) = False Then strLabel = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Unchecking clears DiaryID through its setter. Checking assigns nothing, so the box reads
    ''' True only once a DiaryID is set by other means.
    ''' </summary>
    Public Property DiaryID_IsChecked() As Boolean
        Get
            Return DiaryID.HasValue
        End Get
        Set(value As Boolean)
            Dim OldVal As Boolean = DiaryID.HasValue
            If value = False Then DiaryID = Nothing
            RaisePropertyChanged("DiaryID_IsChecked")
            RaisePropertyChanged("DiaryID_Visible")
            Me.PropertyModified(Of Boolean)("DiaryID_IsChecked", OldVal, True)
        End Set
    End Property
    Public ReadOnly Property DiaryID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case ListItemViewMode.View
                            ' In View mode the field is hidden until a DiaryID is present.
                            Return DiaryID.HasValue


                        Case Else
                            Return True

                    End Select
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property DiaryID_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("DiaryID")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("DiaryID_ToolTip", "Enter Diary ID")
            End If
            Return strToolTip
        End Get
    End Property
#End Region
#Region "  Duration                          "
    ''' <summary>
    ''' Design mode returns 1 and the no-source case returns 0. View-mode visibility tests Duration
    ''' &lt;&gt; 0, so a stored zero looks the same as no value and is hidden.
    ''' </summary>
    <VSEditor("tblTeacherPayClaim", "Duration")>
    Public Property Duration() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Duration
            ElseIf LKTeacherPayClaimViewModel IsNot Nothing Then
                Return LKTeacherPayClaimViewModel.GetValue(Of Integer)("Duration")
            End If
            Return 0
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldVal As Integer = ItemModel.Duration
                Dim PropChanged As Boolean = ChangePropertyValue(ItemModel.Duration, value, "Duration")
                If PropChanged Then
                    RaisePropertyChanged("Duration")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Integer)("Duration", OldVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Duration_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Duration", strLabel) = False Then strLabel = XperiosLanguage.GetLanguageString("Duration", "Duration")

            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Duration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case ListItemViewMode.View
                            ' For example, Duration 0 in View mode gives False, while Duration 0
                            ' in any other mode gives True through Case Else.
                            Return Duration <> 0


                        Case Else
                            Return True

                    End Select
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property Duration_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Duration")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("Duration_ToolTip", "Enter Duration")
            End If
            Return strToolTip
        End Get
    End Property
#End Region
#Region "  Income                            "
    ''' <summary>
    ''' UserGetFormattedValue may supply the text. Otherwise "{0:c}" formats Income as currency. No
    ''' provider is passed, so String.Format uses the thread's CurrentCulture, whereas the date
    ''' fields pass CurrentUICulture. For example, 1234.5 gives £1,234.50 under en-GB and $1,234.50
    ''' under en-US.
    ''' </summary>
    Public ReadOnly Property Income_Formatted() As String
        Get
            Dim strRet As String = ""
            If UserGetFormattedValue("Income", strRet) = False Then
                strRet = String.Format("{0:c}", Income)
            End If
            Return strRet
        End Get
    End Property
    <VSEditor("tblTeacherPayClaim", "Income")>
    Public Property Income() As Decimal
        Get
            ' Design mode shows 1 so the currency format has a non-zero amount to render.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Income
            ElseIf LKTeacherPayClaimViewModel IsNot Nothing Then
                Return LKTeacherPayClaimViewModel.GetValue(Of Decimal)("Income")
            End If
            Return 0
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OldVal As Decimal = ItemModel.Income
                Dim PropChanged As Boolean = ChangePropertyValue(ItemModel.Income, value, "Income")
                ' Income_Formatted is raised together with Income, so bound currency text
                ' refreshes when the amount changes.
                If PropChanged Then
                    RaisePropertyChanged("Income")
                    RaisePropertyChanged("Income_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Decimal)("Income", OldVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Income_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Income", strLabel) = False Then strLabel = XperiosLanguage.GetLanguageString("Income", "Income")

            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Income_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Income")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case ListItemViewMode.View
                            ' Only an exact zero is hidden in View mode; negative amounts still
                            ' show.
                            Return Income <> 0


                        Case Else
                            Return True

                    End Select
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property Income_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Income")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("Income_ToolTip", "Enter Income")
            End If
            Return strToolTip
        End Get
    End Property
#End Region
#Region "  PayAmount                         "
    ''' <summary>
    ''' Formats PayAmount the same way as Income: a user override first, then currency text in the
    ''' current culture.
    ''' </summary>
    Public ReadOnly Property PayAmount_Formatted() As String
        Get
            Dim strRet As String = ""
            If UserGetFormattedValue("PayAmount", strRet) = False Then
                strRet = String.Format("{0:c}", PayAmount)
            End If
            Return strRet
        End Get
    End Property
    ''' <summary>
    ''' Mirrors Income: a Decimal, 1 in design mode, and 0 when there is neither a model nor
    ''' LKTeacherPayClaimViewModel.
    ''' </summary>
    <VSEditor("tblTeacherPayClaim", "PayAmount")>
    Public Property PayAmount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PayAmount
            ElseIf LKTeacherPayClaimViewModel IsNot Nothing Then
                Return LKTeacherPayClaimViewModel.GetValue(Of Decimal)("PayAmount")
            End If
            Return 0
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim OldVal As Decimal = ItemModel.PayAmount
                Dim PropChanged As Boolean = ChangePropertyValue(ItemModel.PayAmount, value, "PayAmount")
                If PropChanged Then
                    RaisePropertyChanged("PayAmount")
                    RaisePropertyChanged("PayAmount_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Decimal)("PayAmount", OldVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PayAmount_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("PayAmount", strLabel) = False Then strLabel = XperiosLanguage.GetLanguageString("PayAmount", "Pay Amount")

            Return strLabel
        End Get
    End Property
    Public ReadOnly Property PayAmount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case ListItemViewMode.View
                            ' As with Income, a zero PayAmount is hidden in View mode.
                            Return PayAmount <> 0


                        Case Else
                            Return True

                    End Select
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property PayAmount_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("PayAmount")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("PayAmount_ToolTip", "Enter Pay Amount")
            End If
            Return strToolTip
        End Get
    End Property
#End Region
#Region "  PayClaimDate                      "
    ''' <summary>
    ''' Unless overridden, "dd-MMM-yy" gives a two-digit day, the month abbreviation and a two-digit
    ''' year. Because CurrentUICulture is passed, the month name follows the UI language. An unset
    ''' date is still formatted (as Date's default value), unlike PayClaimProcessed_Formatted, which
    ''' returns an empty string.
    ''' </summary>
    Public ReadOnly Property PayClaimDate_Formatted() As String
        Get
            Dim strRet As String = ""
            If UserGetFormattedValue("PayClaimDate", strRet) = False Then
                strRet = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PayClaimDate)
            End If
            Return strRet
        End Get
    End Property
    ''' <summary>
    ''' A non-nullable Date. Return Nothing yields Date's default value, DateTime.MinValue. In
    ''' design mode CDate parses a fixed literal using the current culture.
    ''' </summary>
    <VSEditor("tblTeacherPayClaim", "PayClaimDate")>
    Public Property PayClaimDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PayClaimDate
            ElseIf LKTeacherPayClaimViewModel IsNot Nothing Then
                Return LKTeacherPayClaimViewModel.GetValue(Of Date)("PayClaimDate")
            End If
            Return Nothing
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim OldVal As Date = ItemModel.PayClaimDate
                Dim PropChanged As Boolean = ChangePropertyValue(ItemModel.PayClaimDate, value, "PayClaimDate")
                If PropChanged Then
                    RaisePropertyChanged("PayClaimDate")
                    RaisePropertyChanged("PayClaimDate_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Date)("PayClaimDate", OldVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PayClaimDate_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("PayClaimDate", strLabel) = False Then strLabel = XperiosLanguage.GetLanguageString("PayClaimDate", "Pay Claim Date")

            Return strLabel
        End Get
    End Property
    Public ReadOnly Property PayClaimDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayClaimDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case ListItemViewMode.View
                            ' Comparing with Nothing compares with Date's default value, so an
                            ' unset PayClaimDate is hidden in View mode.
                            Return PayClaimDate <> Nothing


                        Case Else
                            Return True

                    End Select
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property PayClaimDate_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("PayClaimDate")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("PayClaimDate_ToolTip", "Enter Pay Claim Date")
            End If
            Return strToolTip
        End Get
    End Property
#End Region
#Region "  PayClaimProcessed                 "
    ''' <summary>
    ''' Formats only when a value exists, so an unprocessed claim gives an empty string rather than
    ''' a default date.
    ''' </summary>
    Public ReadOnly Property PayClaimProcessed_Formatted() As String
        Get
            Dim strRet As String = ""
            If UserGetFormattedValue("PayClaimProcessed", strRet) = False Then
                If PayClaimProcessed.HasValue Then
                    strRet = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PayClaimProcessed)
                End If
            End If
            Return strRet
        End Get
    End Property
    ''' <summary>
    ''' A nullable Date. It follows the same read order and writes as the other fields, and design
    ''' mode parses a fixed literal with CDate.
    ''' </summary>
    <VSEditor("tblTeacherPayClaim", "PayClaimProcessed")>
    Public Property PayClaimProcessed() As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.PayClaimProcessed.HasValue Then Return ItemModel.PayClaimProcessed
                Return Nothing
            ElseIf LKTeacherPayClaimViewModel IsNot Nothing Then
                Return LKTeacherPayClaimViewModel.GetValue(Of Nullable(Of Date))("PayClaimProcessed")
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Date))
            If ItemModel IsNot Nothing Then
                Dim OldVal As Nullable(Of Date) = ItemModel.PayClaimProcessed
                Dim PropChanged As Boolean = ChangePropertyValue(ItemModel.PayClaimProcessed, value, "PayClaimProcessed")
                ' _Formatted and _Visible are both raised because each depends on whether a date
                ' is present.
                If PropChanged Then
                    RaisePropertyChanged("PayClaimProcessed")
                    RaisePropertyChanged("PayClaimProcessed_Formatted")
                    RaisePropertyChanged("PayClaimProcessed_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                Me.PropertyModified(Of Nullable(Of Date))("PayClaimProcessed", OldVal, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PayClaimProcessed_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("PayClaimProcessed", strLabel) = False Then strLabel = XperiosLanguage.GetLanguageString("PayClaimProcessed", "Pay Claim Processed")

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Bound to a checkbox whose checked state is whether PayClaimProcessed has a value.
    ''' </summary>
    Public Property PayClaimProcessed_IsChecked() As Boolean
        Get
            Return PayClaimProcessed.HasValue
        End Get
        Set(value As Boolean)
            Dim OldVal As Boolean = PayClaimProcessed.HasValue
            ' Checking stamps DateTime.Now.Date (today at local midnight), replacing any date
            ' already set. Unchecking clears the value. Both paths go through the
            ' PayClaimProcessed setter, so the item is marked modified.
            If value Then PayClaimProcessed = DateTime.Now.Date() Else PayClaimProcessed = Nothing
            RaisePropertyChanged("PayClaimProcessed_IsChecked")
            RaisePropertyChanged("PayClaimProcessed_Visible")
            Me.PropertyModified(Of Boolean)("PayClaimProcessed_IsChecked", OldVal, True)
        End Set
    End Property
    Public ReadOnly Property PayClaimProcessed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PayClaimProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case ListItemViewMode.View
                            Return PayClaimProcessed.HasValue


                        Case Else
                            Return True

                    End Select
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property PayClaimProcessed_ToolTip() As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("PayClaimProcessed")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("PayClaimProcessed_ToolTip", "Enter Pay Claim Processed")
            End If
            Return strToolTip
        End Get
    End Property
#End Region
#Region " PaymentType "
    ''' <summary>
    ''' Once UserGetFormattedValue declines, maps the stored code to display text: "A" becomes
    ''' "Adhoc Payment", "C" becomes "Contract", and anything else becomes an empty string. These
    ''' texts do not go through XperiosLanguage, unlike the labels and tooltips.
    ''' </summary>
    Public ReadOnly Property PaymentType_Formatted As String
        Get
            Dim strRet As String = ""
            If UserGetFormattedValue("PaymentType", strRet) = False Then
                Select Case PaymentType
                    ' Select Case on a string uses VB string equality, under which Nothing and an
                    ' empty string compare equal, so both match this case.
                    Case Nothing
                        strRet = ""
                    Case "A" : strRet = "Adhoc Payment"
                    Case "C" : strRet = "Contract"
                    Case Else : strRet = ""
                End Select

            End If
            Return strRet
        End Get
    End Property

#End Region

#End Region


#Region " Drill Down Into Child Properties "

#End Region

End Class
