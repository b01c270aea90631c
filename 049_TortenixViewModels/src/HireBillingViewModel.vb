' Exposes one hire billing record as bindable properties, each with companion label, visibility,
' tooltip and, where relevant, formatted-text or checkbox properties. Reads go to ItemModel first
' and fall back to LKHireBillingViewModel when no item model is loaded; in design mode, fixed
' sample values are returned instead. Writes go into ItemModel through ChangePropertyValue, raise
' change notifications, then flag the item model, the parent collection (when attached) and this
' view model as modified before calling PropertyModified. ItemModel must be set before any setter
' runs, and ParentCollection must be set before an attached item is edited. Captions, visibility,
' tooltips and formatting defer first to user hooks and fall back to built-in defaults.
Imports System.Collections.ObjectModel
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels

Partial Public Class HireBillingViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Backing store for ParentCollection, whose Modified flag every field setter raises while
    ''' Attached is True, so it has to be assigned before an attached row is edited.
    ''' </summary>
    Private m_ParentCollection As HireBillingViewModelCollection

#Region " VMs for LKs "

    'The following Lookup lists contain LookupValue ViewModels that can be selected to create Foreign Key links from the current Table.
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private m_BursaryLK As List(Of LKBursaryViewModel)

    'The following are Externaly Link Wizard QueueName Lookup List that will be of type ViewModel (not LookupValue ViewModel) 
    Private m_RemissionLK As List(Of LKRemissionViewModel)
    ''' <summary>
    ''' Unlike the other lookup fields in this region, this holds a single LKHireViewModel rather
    ''' than a list.
    ''' </summary>
    Private m_HireID_HireLK As LKHireViewModel

    'The following are LookupValues that will be refering to the LKLookupViewModel Lists
    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
    ''' <summary>
    ''' Bursary1 and Bursary2 each keep their own selected-value field, so the two slots can point
    ''' at different LKBursaryViewModel entries.
    ''' </summary>
    Private m_Bursary1_BursaryLK As LKBursaryViewModel
    Private m_Bursary2_BursaryLK As LKBursaryViewModel

    Private m_Remission_RemissionLK As LKRemissionViewModel

    Private m_Package_PackageLK As LKPackageViewModel

    Private m_DLInvoiceViewModelCollection As DLInvoiceViewModelCollection

#End Region

#Region " Properties "

    Public Property ParentCollection As HireBillingViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(ByVal value As HireBillingViewModelCollection)
            ' The notification and the base reference are updated only when ChangePropertyValue
            ' reports a different collection, so assigning the same collection again leaves both
            ' untouched.
            If ChangePropertyValue(Of HireBillingViewModelCollection)(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                ' This keeps the base class's ParentListCollection pointing at the same object as
                ' m_ParentCollection, so base-class code and this class see the same parent.
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Typed view of ItemModelBase that every field property below reads and writes through. CType
    ''' returns Nothing when the base holds Nothing, and throws InvalidCastException if the base
    ''' holds a model of another type.
    ''' </summary>
    Public Property ItemModel As HireBillingModel
        Get
            Return CType(ItemModelBase, HireBillingModel)
        End Get
        Set(ByVal value As HireBillingModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The getter tries sources in a fixed order: design mode sample, then the loaded item model,
    ''' then the lookup view model, then the default value.
    ''' </summary>
    <VSEditor("tblHireBilling", "HireBilling")> _
    Public Property HireBilling As Guid
        Get
            If Bootstrapper.isDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.HireBilling
            ElseIf Me.LKHireBillingViewModel IsNot Nothing Then
                ' With no item model loaded, the key is read from the lookup's "ID" column, not
                ' from a column named after this property.
                Return Me.LKHireBillingViewModel.GetValue(Of Guid)("ID")
            Else
                ' Returning Nothing from a Guid property yields Guid.Empty, the default value of
                ' the structure, not a null.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' The old value is captured before ChangePropertyValue runs so PropertyModified
            ' receives the pre-change key. Reading ItemModel here means the setter needs a loaded
            ' item model; the lookup fallback that the getter uses is not available to writes.
            Dim oldValue As Guid = ItemModel.HireBilling
            Dim raisePropertyChange As Boolean = ChangePropertyValue(Of Guid)(ItemModel.HireBilling, value, "HireBilling")
            ' PropertyChanged is raised only when ChangePropertyValue reports an actual change, so
            ' writing back the same Guid raises no notification.
            If raisePropertyChange = True Then
                'At this stage we know that the property has actually been changed and everything's been setup for storing the changes in the database...       
                RaisePropertyChanged("HireBilling")
            End If
            ' Everything from here down runs whether or not the value changed, so assigning the
            ' current value still marks the item model, the parent and this view model as
            ' modified.
            ItemModel.MarkAsModified()
            ' Attached gates the parent update; while it is True, ParentCollection must be
            ' non-null or this line throws.
            If Me.Attached Then
                'Mark parent collection as modified
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            ' PropertyModified comes last so anything it triggers already sees every modified flag
            ' set.
            PropertyModified(Of Guid)("HireBilling", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property HireBilling_Label As String
        Get
            Dim label As String = ""
            ' When UserGetLabelDsc reports no user caption, the caption comes from GetTextString
            ' using the field key and the built-in default text.
            If Not Me.UserGetLabelDsc("HireBilling", label) Then label = EnsembleViewModel.GetTextString("HireBilling", "Hire Billing")
            Return label
        End Get
    End Property

    Public ReadOnly Property HireBilling_Visible As Boolean
        Get
            ' Hide and any unrecognised result return False, and Show returns True. Under
            ' UseDefault, this key field is visible in every view mode.
            Select Case Me.UserCodeCheckVisibility("HireBilling")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' In View mode the key stays visible, the same result as outside View mode.
                    ' The nullable and amount fields below instead hide empty values in View mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HireBilling_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("HireBilling")
            ' VB's string equality treats Nothing as equal to "", so both a null and an empty user
            ' tooltip fall back to the default text.
            If toolTip = "" Then toolTip = "Enter HireBilling"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Same read order as HireBilling, but the lookup fallback reads the "HireID" column.
    ''' </summary>
    <VSEditor("tblHireBilling", "HireID")> _
    Public Property HireID As Guid
        Get
            If Bootstrapper.isDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.HireID
            ElseIf Me.LKHireBillingViewModel IsNot Nothing Then
                Return Me.LKHireBillingViewModel.GetValue(Of Guid)("HireID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' Same write sequence as HireBilling: capture the old value, change, notify, flag as
            ' modified, then report. ItemModel must be non-null here.
            Dim oldValue As Guid = ItemModel.HireID
            Dim raisePropertyChange As Boolean = ChangePropertyValue(Of Guid)(ItemModel.HireID, value, "HireID")
            If raisePropertyChange = True Then
                'At this stage we know that the property has actually been changed and everything's been setup for storing the changes in the database...       
                RaisePropertyChanged("HireID")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                'Mark parent collection as modified
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(Of Guid)("HireID", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property HireID_Label As String
        Get
            Dim label As String = ""
            ' Falls back to "Hire ID" when no user caption is defined for the key.
            If Not Me.UserGetLabelDsc("HireID", label) Then label = EnsembleViewModel.GetTextString("HireID", "Hire ID")
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HireID_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("HireID")
            If toolTip = "" Then toolTip = "Enter HireID"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Nullable foreign key: a null here means no academic year is selected, which
    ''' AcademicYear_IsChecked and AcademicYear_Visible both depend on.
    ''' </summary>
    <VSEditor("tblHireBilling", "AcademicYear")> _
    Public Property AcademicYear As Guid?
        Get
            If Bootstrapper.isDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A null in the item model passes through as Nothing, so the getter returns a null
                ' Guid? rather than Guid.Empty.
                If ItemModel.AcademicYear.HasValue = True Then
                    Return ItemModel.AcademicYear
                Else
                    Return Nothing
                End If
            ElseIf Me.LKHireBillingViewModel IsNot Nothing Then
                ' Read as Guid? so a missing year in the lookup stays null instead of becoming an
                ' empty Guid.
                Return Me.LKHireBillingViewModel.GetValue(Of Guid?)("AcademicYear")
            Else
                ' Because the property type is nullable, Return Nothing here gives a null Guid?,
                ' unlike the non-nullable Guid properties above.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' The old value may be null; PropertyModified receives it unchanged.
            Dim oldValue As Guid? = ItemModel.AcademicYear
            Dim raisePropertyChange As Boolean = ChangePropertyValue(Of Guid?)(ItemModel.AcademicYear, value, "AcademicYear")
            If raisePropertyChange = True Then
                'At this stage we know that the property has actually been changed and everything's been setup for storing the changes in the database...       
                RaisePropertyChanged("AcademicYear")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                'Mark parent collection as modified
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(Of Guid?)("AcademicYear", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("AcademicYear", label) Then label = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checkbox state derived entirely from AcademicYear, with no backing field, so it can never
    ''' disagree with the stored value.
    ''' </summary>
    Public Property AcademicYear_IsChecked As Boolean
        Get
            Return AcademicYear.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = AcademicYear.HasValue
            ' Unchecking clears the year through the AcademicYear setter, which raises that
            ' property's own notifications and marks the record modified.
            If Not value Then
                AcademicYear = Nothing
            Else
                ' Ticking the box when no academic years are available only shows a message;
                ' AcademicYear stays null, so the getter still reports False.
                If AvailableAcademicYearLK Is Nothing OrElse AvailableAcademicYearLK.Count = 0 Then
                    DisplayMessage("Select " & AcademicYear_Label, "No 'Academic Years' found. Please close this form and define at least one 'Academic Year' in order to select this option")
                Else
                    ' The first available entry becomes the default selection when the box is
                    ' ticked.
                    AcademicYear_AcademicYearLK = AvailableAcademicYearLK(0)
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
            End If
            ' These notifications run on every path, so a checkbox ticked while no years exist is
            ' re-read from the getter and reverts to unchecked. Visible is refreshed because in
            ' View mode it depends on HasValue.
            RaisePropertyChanged("AcademicYear_IsChecked")
            RaisePropertyChanged("AcademicYear_Visible")
            ' oldValue is the state from before the set, so a refused tick is still reported with
            ' an old value of False.
            PropertyModified(Of Boolean)("AcademicYear_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, an unset year is hidden; outside View mode it stays shown
                        ' so it can be ticked and chosen.
                        If Not AcademicYear.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("AcademicYear")
            ' Same fallback as the other tooltips: a null or empty user tooltip becomes "Enter
            ' AcademicYear".
            If toolTip = "" Then toolTip = "Enter AcademicYear"
            Return toolTip
        End Get
    End Property

    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim formatted As String = ""
            ' A user formatting hook wins; otherwise "{0:c}" applies the current culture's
            ' currency format. For example, 1234.5 under en-US gives "$1,234.50", and the
            ' design-mode sample 1D gives "$1.00".
            If Not Me.UserGetFormattedValue("Cost", formatted) Then formatted = String.Format("{0:c}", Cost)
            Return formatted
        End Get
    End Property

    <VSEditor("tblHireBilling", "Cost")> _
    Public Property Cost As Decimal
        Get
            If Bootstrapper.isDesignMode = True Then
                ' The design-mode sample is nonzero, so Cost_Visible keeps the field shown even
                ' under View mode rules.
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Cost
            ElseIf Me.LKHireBillingViewModel IsNot Nothing Then
                Return Me.LKHireBillingViewModel.GetValue(Of Decimal)("Cost")
            Else
                ' Return Nothing from a Decimal property yields 0D, which Cost_Visible then treats
                ' as empty in View mode.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Decimal)
            Dim oldValue As Decimal = ItemModel.Cost
            ' Same write sequence as the other fields, and it likewise needs ItemModel to be
            ' loaded.
            Dim raisePropertyChange As Boolean = ChangePropertyValue(Of Decimal)(ItemModel.Cost, value, "Cost")
            If raisePropertyChange = True Then
                'At this stage we know that the property has actually been changed and everything's been setup for storing the changes in the database...       
                RaisePropertyChanged("Cost")
                ' Cost_Formatted is derived from Cost, so it is re-announced with it; without
                ' this, bound formatted text would stay stale.
                RaisePropertyChanged("Cost_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                'Mark parent collection as modified
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(Of Decimal)("Cost", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Cost_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Cost", label) Then label = EnsembleViewModel.GetTextString("Cost", "Cost")
            Return label
        End Get
    End Property

    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a zero cost is hidden. This also covers the case where no
                        ' item model or lookup is loaded, because the getter then returns 0D.
                        If Cost = 0D Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Cost_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("Cost")
            If toolTip = "" Then toolTip = "Enter Cost"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' First of two independent bursary slots. Its amount lives separately in Bursary1Amt.
    ''' </summary>
    <VSEditor("tblHireBilling", "Bursary1")> _
    Public Property Bursary1 As Guid?
        Get
            If Bootstrapper.isDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A null passes through as Nothing, so an unselected bursary reads as a null
                ' Guid?.
                If ItemModel.Bursary1.HasValue = True Then
                    Return ItemModel.Bursary1
                Else
                    Return Nothing
                End If
            ElseIf Me.LKHireBillingViewModel IsNot Nothing Then
                Return Me.LKHireBillingViewModel.GetValue(Of Guid?)("Bursary1")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            Dim oldValue As Guid? = ItemModel.Bursary1
            ' Same write sequence; ItemModel must be non-null.
            Dim raisePropertyChange As Boolean = ChangePropertyValue(Of Guid?)(ItemModel.Bursary1, value, "Bursary1")
            If raisePropertyChange = True Then
                'At this stage we know that the property has actually been changed and everything's been setup for storing the changes in the database...       
                RaisePropertyChanged("Bursary1")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                'Mark parent collection as modified
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(Of Guid?)("Bursary1", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Bursary1", label) Then label = EnsembleViewModel.GetTextString("Bursary1", "Bursary 1")
            Return label
        End Get
    End Property

    Public Property Bursary1_IsChecked As Boolean
        Get
            ' True exactly when Bursary1 holds a value.
            Return Bursary1.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = Bursary1.HasValue
            If Not value Then
                ' Unchecking clears Bursary1 through its setter. Bursary1Amt is left as it is.
                Bursary1 = Nothing
            Else
                ' AvailableBursaryLK is shared with Bursary2, so an empty list blocks ticking
                ' either slot.
                If AvailableBursaryLK Is Nothing OrElse AvailableBursaryLK.Count = 0 Then
                    DisplayMessage("Select " & Bursary1_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    ' Both slots default to the first available bursary, so ticking both starts
                    ' them on the same entry until one is changed.
                    Bursary1_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged("Bursary1_BursaryLK")
                End If
            End If
            ' Raised on every path, so a refused tick is re-read as False and Bursary1_Visible
            ' re-evaluates.
            RaisePropertyChanged("Bursary1_IsChecked")
            RaisePropertyChanged("Bursary1_Visible")
            PropertyModified(Of Boolean)("Bursary1_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, an unselected first bursary is hidden.
                        If Not Bursary1.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Bursary1_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("Bursary1")
            If toolTip = "" Then toolTip = "Enter Bursary1"
            Return toolTip
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim formatted As String = ""
            ' User format first, otherwise current-culture currency; for example, 250 under en-US
            ' gives "$250.00".
            If Not Me.UserGetFormattedValue("Bursary1Amt", formatted) Then formatted = String.Format("{0:c}", Bursary1Amt)
            Return formatted
        End Get
    End Property

    <VSEditor("tblHireBilling", "Bursary1Amt")> _
    Public Property Bursary1Amt As Decimal
        Get
            If Bootstrapper.isDesignMode = True Then
                ' Nonzero design sample, so the amount stays visible in designer previews under
                ' View mode rules.
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Bursary1Amt
            ElseIf Me.LKHireBillingViewModel IsNot Nothing Then
                Return Me.LKHireBillingViewModel.GetValue(Of Decimal)("Bursary1Amt")
            Else
                ' Yields 0D when no source is loaded.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Decimal)
            Dim oldValue As Decimal = ItemModel.Bursary1Amt
            ' Same write sequence as Cost, including re-announcing the formatted text when the
            ' value changes.
            Dim raisePropertyChange As Boolean = ChangePropertyValue(Of Decimal)(ItemModel.Bursary1Amt, value, "Bursary1Amt")
            If raisePropertyChange = True Then
                'At this stage we know that the property has actually been changed and everything's been setup for storing the changes in the database...       
                RaisePropertyChanged("Bursary1Amt")
                ' Keeps Bursary1Amt_Formatted in step with the amount.
                RaisePropertyChanged("Bursary1Amt_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                'Mark parent collection as modified
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(Of Decimal)("Bursary1Amt", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim label As String = ""
            ' The built-in caption is "Bursary 1Amt" when no user caption is defined.
            If Not Me.UserGetLabelDsc("Bursary1Amt", label) Then label = EnsembleViewModel.GetTextString("Bursary1Amt", "Bursary 1Amt")
            Return label
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode only when the amount is zero. This is independent of
                        ' Bursary1, so an amount can show without a selected bursary and the
                        ' reverse.
                        If Bursary1Amt = 0D Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("Bursary1Amt")
            If toolTip = "" Then toolTip = "Enter Bursary1Amt"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Second bursary slot, handled the same way as Bursary1 but stored separately in the item
    ''' model.
    ''' </summary>
    <VSEditor("tblHireBilling", "Bursary2")> _
    Public Property Bursary2 As Guid?
        Get
            If Bootstrapper.isDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A null passes through, so an unselected second bursary reads as a null Guid?.
                If ItemModel.Bursary2.HasValue = True Then
                    Return ItemModel.Bursary2
                Else
                    Return Nothing
                End If
            ElseIf Me.LKHireBillingViewModel IsNot Nothing Then
                Return Me.LKHireBillingViewModel.GetValue(Of Guid?)("Bursary2")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            Dim oldValue As Guid? = ItemModel.Bursary2
            ' Same write sequence; the modified flags are set even when the value is unchanged.
            Dim raisePropertyChange As Boolean = ChangePropertyValue(Of Guid?)(ItemModel.Bursary2, value, "Bursary2")
            If raisePropertyChange = True Then
                'At this stage we know that the property has actually been changed and everything's been setup for storing the changes in the database...       
                RaisePropertyChanged("Bursary2")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                'Mark parent collection as modified
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(Of Guid?)("Bursary2", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary2_Label As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Bursary2", label) Then label = EnsembleViewModel.GetTextString("Bursary2", "Bursary 2")
            Return label
        End Get
    End Property

    Public Property Bursary2_IsChecked As Boolean
        Get
            ' True exactly when Bursary2 holds a value.
            Return Bursary2.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = Bursary2.HasValue
            If Not value Then
                Bursary2 = Nothing
            Else
                ' Uses the same AvailableBursaryLK as Bursary1_IsChecked, so both slots see the
                ' same empty-list message.
                If AvailableBursaryLK Is Nothing OrElse AvailableBursaryLK.Count = 0 Then
                    DisplayMessage("Select " & Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
                Else
                    ' Defaults to the first available entry, the same one Bursary1 would get.
                    Bursary2_BursaryLK = AvailableBursaryLK(0)
                    RaisePropertyChanged("Bursary2_BursaryLK")
                End If
            End If
            ' Raised on every path so the checkbox and visibility re-read the real state after a
            ' refused tick.
            RaisePropertyChanged("Bursary2_IsChecked")
            RaisePropertyChanged("Bursary2_Visible")
            PropertyModified(Of Boolean)("Bursary2_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, an unselected second bursary is hidden.
                        If Not Bursary2.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Bursary2_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("Bursary2")
            If toolTip = "" Then toolTip = "Enter Bursary2"
            Return toolTip
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim formatted As String = ""
            ' User format first, otherwise current-culture currency text of Bursary2Amt.
            If Not Me.UserGetFormattedValue("Bursary2Amt", formatted) Then formatted = String.Format("{0:c}", Bursary2Amt)
            Return formatted
        End Get
    End Property

    <VSEditor("tblHireBilling", "Bursary2Amt")> _
    Public Property Bursary2Amt As Decimal
        Get
            If Bootstrapper.isDesignMode = True Then
                ' Nonzero design sample, as with the other amounts.
                Return 1D
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Bursary2Amt
            ElseIf Me.LKHireBillingViewModel IsNot Nothing Then
                Return Me.LKHireBillingViewModel.GetValue(Of Decimal)("Bursary2Amt")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Decimal)
            Dim oldValue As Decimal = ItemModel.Bursary2Amt
            ' Same write sequence; Bursary2Amt_Formatted is raised together with the amount when
            ' it changes.
            Dim raisePropertyChange As Boolean = ChangePropertyValue(Of Decimal)(ItemModel.Bursary2Amt, value, "Bursary2Amt")
            If raisePropertyChange = True Then
                'At this stage we know that the property has actually been changed and everything's been setup for storing the changes in the database...       
                RaisePropertyChanged("Bursary2Amt")
                RaisePropertyChanged("Bursary2Amt_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                'Mark parent collection as modified
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(Of Decimal)("Bursary2Amt", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim label As String = ""
            ' The built-in caption is "Bursary 2Amt" when no user caption is defined.
            If Not Me.UserGetLabelDsc("Bursary2Amt", label) Then label = EnsembleViewModel.GetTextString("Bursary2Amt", "Bursary 2Amt")
            Return label
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero amount is hidden in View mode, regardless of whether Bursary2 is
                        ' selected.
                        If Bursary2Amt = 0D Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            Dim toolTip As String = Me.UserDefinedToolTip("Bursary2Amt")
            If toolTip = "" Then toolTip = "Enter Bursary2Amt"
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Nullable key with the same read order and null pass-through as the bursary and academic year
    ''' fields.
    ''' </summary>
    <VSEditor("tblHireBilling", "Remission")> _
    Public Property Remission As Guid?
        Get
            If Bootstrapper.isDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Remission.HasValue = True Then
                    Return ItemModel.Remission
                Else
                    Return Nothing
                End If
            ElseIf Me.LKHireBillingViewModel IsNot Nothing Then
                ' Read as Guid?, so a missing remission in the lookup stays null.
                Return Me.LKHireBillingViewModel.GetValue(Of Guid?)("Remission")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            Dim oldValue As Guid? = ItemModel.Remission
            ' Same write sequence as the other nullable keys; ItemModel must be loaded, and the
            ' modified flags are set even for an unchanged value.
            Dim raisePropertyChange As Boolean = ChangePropertyValue(Of Guid?)(ItemModel.Remission, value, "Remission")
            If raisePropertyChange = True Then
                'At this stage we know that the property has actually been changed and everything's been setup for storing the changes in the database...       
                RaisePropertyChanged("Remission")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                'Mark parent collection as modified
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(Of Guid?)("Remission", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Remission_Label As String
        Get
            Dim label As String = ""
            ' A user-defined caption wins; otherwise GetTextString resolves the "Remission" key
            ' with "Remission" as its default text.
            If Not Me.UserGetLabelDsc("Remission", label) Then label = EnsembleViewModel.GetTextString("Remission", "Remission")
            Return label
        End Get
    End Property

#End Region

End Class
