' Exposes the fields of one invoice-line row as bindable view-model properties. Each field's value
' getter returns a design-time placeholder in design mode, otherwise reads ItemModel, otherwise
' asks LKDLInvoiceLineViewModel by the field's name, otherwise returns the type's default. Each
' setter writes to ItemModel, raises change notifications, flags the row, its parent collection
' and this view model as modified, and passes the previous value to PropertyModified. Companion
' _Label, _Visible, _ToolTip, _Formatted and _IsChecked properties first ask the User* hooks and
' fall back to built-in text or rules. Setters read ItemModel without a null check, so it must be
' set before any assignment.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class DLInvoiceLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"
    ''' <summary>
    ''' Tooltip pattern used for every field: a user-defined tooltip wins, and the fixed "Enter ..."
    ''' prompt is only the fallback.
    ''' </summary>
    Public ReadOnly Property GoodsValue_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("GoodsValue")
            ' In Visual Basic, comparing with "" is also True when the hook returns Nothing, so a
            ' null tooltip falls back to the prompt as well.
            If c = "" Then c = "Enter GoodsValue"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Display text for VATValue. A formatting hook can supply the text; otherwise it is built from
    ''' the current VATValue getter.
    ''' </summary>
    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim c As String = ""
            ' When UserGetFormattedValue returns True, c is returned as it stands after the call.
            ' Otherwise "{0:c}" formats VATValue as currency in the current thread culture. For
            ' example, 12.5 becomes "£12.50" under en-GB.
            If Not UserGetFormattedValue("VATValue", c) Then c = String.Format("{0:c}", VATValue)
            Return c
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties the property to column VATValue of tblDLInvoiceLine. The same
    ''' string key is used for notifications, hooks and the lookup fallback.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public Property VATValue As Decimal
        Get
            Dim c As Decimal
            ' In design mode a fixed value of 1 is shown, so designers have something to render
            ' without a model.
            If Bootstrapper.isDesignMode Then
                c = 1D
            Else
                ' Lookup order is ItemModel first, then LKDLInvoiceLineViewModel by name. Only
                ' when both are Nothing does the getter fall through to the default.
                If ItemModel IsNot Nothing Then
                    c = ItemModel.VATValue
                Else
                    If LKDLInvoiceLineViewModel IsNot Nothing Then
                        c = LKDLInvoiceLineViewModel.GetValue(Of Decimal)("VATValue")
                    Else
                        ' Assigning Nothing to a Decimal gives 0D, so with no model at all the
                        ' value reads as zero. Through VATValue_Visible, that hides the field in
                        ' View mode.
                        c = Nothing
                    End If
                End If
            End If
            Return c
        End Get
        Set(value As Decimal)
            ' The old value is read before ChangePropertyValue runs, so PropertyModified below
            ' receives the value as it was before this assignment.
            Dim c As Decimal = ItemModel.VATValue
            ' Notifications are raised only when ChangePropertyValue returns True.
            ' VATValue_Formatted is raised too because its text is derived from VATValue; without
            ' it, a bound formatted display would keep showing the old amount.
            If ChangePropertyValue(ItemModel.VATValue, value, "VATValue") Then
                RaisePropertyChanged("VATValue")
                RaisePropertyChanged("VATValue_Formatted")
            End If
            ' These flags are set whatever ChangePropertyValue returned, so assigning the same
            ' value still marks the model, the collection and this item as modified.
            ItemModel.MarkAsModified()
            ' The parent collection is only touched while Attached is True.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' PropertyModified is called last, with the key, the previous value c and True, after
            ' ItemModel already holds the new value.
            PropertyModified("VATValue", c, True)
        End Set
    End Property

    ''' <summary>
    ''' Label pattern used for every field: a user label description wins, and otherwise the text
    ''' comes from EnsembleViewModel.GetTextString.
    ''' </summary>
    Public ReadOnly Property VATValue_Label As String
        Get
            Dim c As String = ""
            ' GetTextString receives the key and a default caption. For other fields the default
            ' is spaced, such as "Ledger Code" for LedgerCode.
            If Not UserGetLabelDsc("VATValue", c) Then c = EnsembleViewModel.GetTextString("VATValue", "VATValue")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Visibility pattern: the UserCodeCheckVisibility hook decides Hidden or Visible outright, and
    ''' CheckValue defers to the field's own value.
    ''' </summary>
    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Under CheckValue, the value only matters in View mode; in any other ViewMode the
                ' field stays visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Worked case: in View mode a VATValue of 0 hides the field and 12.50
                        ' shows it. In any other mode both show.
                        If VATValue = 0D Then Return False
                        Return True
                    End If
                    Return True
                ' Any other hook result hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same tooltip fallback as GoodsValue_ToolTip, keyed on "VATValue".
    ''' </summary>
    Public ReadOnly Property VATValue_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("VATValue")
            If c = "" Then c = "Enter VATValue"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 255 is attribute metadata only. The setter below does not check the length.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public Property Narrative As String
        Get
            ' Design mode shows a literal placeholder string instead of reading any model.
            If Bootstrapper.isDesignMode Then
                Return "(Narrative Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Narrative
                Else
                    If LKDLInvoiceLineViewModel IsNot Nothing Then
                        Return LKDLInvoiceLineViewModel.GetValue(Of String)("Narrative")
                    Else
                        ' With neither ItemModel nor LKDLInvoiceLineViewModel present, Narrative
                        ' is Nothing rather than "".
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored completely: no change, no notification and no modified
            ' flags. Only a non-null string, including "", reaches ItemModel.
            If value IsNot Nothing Then
                Dim c As String = ItemModel.Narrative
                If ChangePropertyValue(ItemModel.Narrative, value, "Narrative") Then RaisePropertyChanged("Narrative")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Narrative", c, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Narrative_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("Narrative", c) Then c = EnsembleViewModel.GetTextString("Narrative", "Narrative")
            Return c
        End Get
    End Property

    Public ReadOnly Property Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Because Visual Basic treats Nothing as equal to "", both a null and an
                        ' empty Narrative hide the field in View mode.
                        If Narrative = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Narrative_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("Narrative")
            If c = "" Then c = "Enter Narrative"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' LedgerCode is a non-nullable Guid, so it has no _IsChecked companion and no empty check in
    ''' its visibility.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public Property LedgerCode As Guid
        Get
            Dim c As Guid
            If Bootstrapper.isDesignMode Then
                ' Fixed design-time placeholder Guid, parsed from a literal.
                c = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    c = ItemModel.LedgerCode
                Else
                    If LKDLInvoiceLineViewModel IsNot Nothing Then
                        c = LKDLInvoiceLineViewModel.GetValue(Of Guid)("LedgerCode")
                    Else
                        ' Nothing on a Guid yields the type's default value rather than a null.
                        c = Nothing
                    End If
                End If
            End If
            Return c
        End Get
        Set(value As Guid)
            Dim c As Guid = ItemModel.LedgerCode
            If ChangePropertyValue(ItemModel.LedgerCode, value, "LedgerCode") Then RaisePropertyChanged("LedgerCode")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("LedgerCode", c, True)
        End Set
    End Property

    Public ReadOnly Property LedgerCode_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("LedgerCode", c) Then c = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
            Return c
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' CheckValue returns True in every view mode here, so only a Hidden or
                    ' unlisted hook result hides LedgerCode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LedgerCode_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("LedgerCode")
            If c = "" Then c = "Enter LedgerCode"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' CreatedBy follows the same non-nullable Guid pattern as LedgerCode: design placeholder,
    ''' ItemModel, lookup, then default.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CreatedBy")>
    Public Property CreatedBy As Guid
        Get
            Dim c As Guid
            If Bootstrapper.isDesignMode Then
                c = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    c = ItemModel.CreatedBy
                Else
                    If LKDLInvoiceLineViewModel IsNot Nothing Then
                        c = LKDLInvoiceLineViewModel.GetValue(Of Guid)("CreatedBy")
                    Else
                        c = Nothing
                    End If
                End If
            End If
            Return c
        End Get
        Set(value As Guid)
            Dim c As Guid = ItemModel.CreatedBy
            If ChangePropertyValue(ItemModel.CreatedBy, value, "CreatedBy") Then RaisePropertyChanged("CreatedBy")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("CreatedBy", c, True)
        End Set
    End Property

    Public ReadOnly Property CreatedBy_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("CreatedBy", c) Then c = EnsembleViewModel.GetTextString("CreatedBy", "Created By")
            Return c
        End Get
    End Property

    Public ReadOnly Property CreatedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' As with LedgerCode, CheckValue always leaves CreatedBy visible.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CreatedBy_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("CreatedBy")
            If c = "" Then c = "Enter CreatedBy"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Returns "" when the formatting hook declines and AuthorisedDate has no value, so a missing
    ''' date shows as blank text.
    ''' </summary>
    Public ReadOnly Property AuthorisedDate_Formatted As String
        Get
            Dim c As String = ""
            If Not UserGetFormattedValue("AuthorisedDate", c) Then
                ' The date is formatted with CurrentUICulture rather than CurrentCulture. The
                ' pattern gives a two-digit day, an abbreviated month name and a two-digit year,
                ' separated by dashes; the month name follows the UI language.
                If AuthorisedDate.HasValue Then c = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuthorisedDate)
            End If
            Return c
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "AuthorisedDate")>
    Public Property AuthorisedDate As Date?
        Get
            Dim c As Date?
            If Bootstrapper.isDesignMode Then
                ' CDate parses a fixed literal, giving designers a sample date.
                c = CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    ' A present date is copied, and an empty one stays Nothing. The property is
                    ' therefore null exactly when the model's value is null.
                    If ItemModel.AuthorisedDate.HasValue Then
                        c = ItemModel.AuthorisedDate
                    Else
                        c = Nothing
                    End If
                Else
                    If LKDLInvoiceLineViewModel IsNot Nothing Then
                        ' The lookup is asked for a nullable Date, so a missing value can come
                        ' back as Nothing.
                        c = LKDLInvoiceLineViewModel.GetValue(Of Date?)("AuthorisedDate")
                    Else
                        c = Nothing
                    End If
                End If
            End If
            Return c
        End Get
        Set(value As Date?)
            Dim c As Date? = ItemModel.AuthorisedDate
            If ChangePropertyValue(ItemModel.AuthorisedDate, value, "AuthorisedDate") Then
                RaisePropertyChanged("AuthorisedDate")
                ' AuthorisedDate_Formatted is raised alongside the value, since its text depends
                ' on it.
                RaisePropertyChanged("AuthorisedDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("AuthorisedDate", c, True)
        End Set
    End Property

    Public ReadOnly Property AuthorisedDate_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("AuthorisedDate", c) Then c = EnsembleViewModel.GetTextString("AuthorisedDate", "Authorised Date")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the nullable date: it is checked exactly when AuthorisedDate has a value.
    ''' </summary>
    Public Property AuthorisedDate_IsChecked As Boolean
        Get
            Return AuthorisedDate.HasValue
        End Get
        Set(value As Boolean)
            Dim c As Boolean = AuthorisedDate.HasValue
            If Not value Then
                ' Unchecking goes through the AuthorisedDate setter, so it also raises that
                ' field's notifications and sets the modified flags.
                AuthorisedDate = Nothing
            Else
                ' Checking stores today's local date with the time stripped. This also overwrites
                ' an existing date if the box is set to True again.
                AuthorisedDate = Date.Now.Date
            End If
            RaisePropertyChanged("AuthorisedDate_IsChecked")
            ' AuthorisedDate_Visible is raised because, in View mode under CheckValue, it depends
            ' on whether the date has a value.
            RaisePropertyChanged("AuthorisedDate_Visible")
            ' The value passed as old is the previous HasValue flag, not the previous date.
            PropertyModified("AuthorisedDate_IsChecked", c, True)
        End Set
    End Property

    Public ReadOnly Property AuthorisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A null date hides the field in View mode under CheckValue, matching the
                        ' blank formatted text.
                        If Not AuthorisedDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuthorisedDate_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("AuthorisedDate")
            If c = "" Then c = "Enter AuthorisedDate"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' AuthorisedBy follows the nullable pattern of AuthorisedDate, paired with a user lookup
    ''' through AuthorisedBy_IsChecked.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "AuthorisedBy")>
    Public Property AuthorisedBy As Guid?
        Get
            Dim c As Guid?
            If Bootstrapper.isDesignMode Then
                c = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.AuthorisedBy.HasValue Then
                        c = ItemModel.AuthorisedBy
                    Else
                        c = Nothing
                    End If
                Else
                    If LKDLInvoiceLineViewModel IsNot Nothing Then
                        c = LKDLInvoiceLineViewModel.GetValue(Of Guid?)("AuthorisedBy")
                    Else
                        c = Nothing
                    End If
                End If
            End If
            Return c
        End Get
        Set(value As Guid?)
            Dim c As Guid? = ItemModel.AuthorisedBy
            If ChangePropertyValue(ItemModel.AuthorisedBy, value, "AuthorisedBy") Then RaisePropertyChanged("AuthorisedBy")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("AuthorisedBy", c, True)
        End Set
    End Property

    Public ReadOnly Property AuthorisedBy_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("AuthorisedBy", c) Then c = EnsembleViewModel.GetTextString("AuthorisedBy", "Authorised By")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Checked exactly when AuthorisedBy has a value.
    ''' </summary>
    Public Property AuthorisedBy_IsChecked As Boolean
        Get
            Return AuthorisedBy.HasValue
        End Get
        Set(value As Boolean)
            Dim c As Boolean = AuthorisedBy.HasValue
            If Not value Then
                AuthorisedBy = Nothing
            Else
                ' With no entries in AvailableUserLK, a message is shown and AuthorisedBy is left
                ' as it was. A null AuthorisedBy therefore still reads as unchecked after the
                ' notifications below.
                If AvailableUserLK.Count = 0 Then
                    DisplayMessage("Select " & AuthorisedBy_Label, "No 'Users' found. Please close this form and define at least one 'User' in order to select this option")
                Else
                    ' Checking picks the first entry of AvailableUserLK through
                    ' AuthorisedBy_UserLK, rather than setting AuthorisedBy directly.
                    AuthorisedBy_UserLK = AvailableUserLK(0)
                    RaisePropertyChanged("AuthorisedBy_UserLK")
                End If
            End If
            ' These notifications fire on every path, including the no-users path, so a bound
            ' checkbox re-reads the getter and reflects the real state.
            RaisePropertyChanged("AuthorisedBy_IsChecked")
            RaisePropertyChanged("AuthorisedBy_Visible")
            PropertyModified("AuthorisedBy_IsChecked", c, True)
        End Set
    End Property

    Public ReadOnly Property AuthorisedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuthorisedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A null AuthorisedBy hides the field in View mode under CheckValue.
                        If Not AuthorisedBy.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("AuthorisedBy")
            If c = "" Then c = "Enter AuthorisedBy"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1000 is attribute metadata only. Like Narrative, AdjReason is a string that reads
    ''' Nothing when there is no model.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "AdjReason", MaxLength:=1000)>
    Public Property AdjReason As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AdjReason Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.AdjReason
                Else
                    If LKDLInvoiceLineViewModel IsNot Nothing Then
                        Return LKDLInvoiceLineViewModel.GetValue(Of String)("AdjReason")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, with no change and no modified flags. Clearing the
            ' reason requires assigning "".
            If value IsNot Nothing Then
                Dim c As String = ItemModel.AdjReason
                If ChangePropertyValue(ItemModel.AdjReason, value, "AdjReason") Then RaisePropertyChanged("AdjReason")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("AdjReason", c, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AdjReason_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("AdjReason", c) Then c = EnsembleViewModel.GetTextString("AdjReason", "Adj Reason")
            Return c
        End Get
    End Property

    Public ReadOnly Property AdjReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AdjReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Null and "" both hide AdjReason in View mode, because Visual Basic's =
                        ' treats Nothing as "".
                        If AdjReason = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AdjReason_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("AdjReason")
            If c = "" Then c = "Enter AdjReason"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' ServiceType is a non-nullable Guid and follows the LedgerCode pattern.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            Dim c As Guid
            If Bootstrapper.isDesignMode Then
                c = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    c = ItemModel.ServiceType
                Else
                    If LKDLInvoiceLineViewModel IsNot Nothing Then
                        c = LKDLInvoiceLineViewModel.GetValue(Of Guid)("ServiceType")
                    Else
                        c = Nothing
                    End If
                End If
            End If
            Return c
        End Get
        Set(value As Guid)
            Dim c As Guid = ItemModel.ServiceType
            If ChangePropertyValue(ItemModel.ServiceType, value, "ServiceType") Then RaisePropertyChanged("ServiceType")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ServiceType", c, True)
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("ServiceType", c) Then c = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            Return c
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' CheckValue always leaves ServiceType visible.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("ServiceType")
            If c = "" Then c = "Enter ServiceType"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' SourceType is a Byte. It returns Byte values directly instead of going through a local.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public Property SourceType As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.SourceType
                Else
                    If LKDLInvoiceLineViewModel IsNot Nothing Then
                        Return LKDLInvoiceLineViewModel.GetValue(Of Byte)("SourceType")
                    Else
                        ' With neither model nor lookup, the result is 0, which is the Byte
                        ' default.
                        Return 0
                    End If
                End If
            End If
        End Get
        Set(value As Byte)
            Dim c As Byte = ItemModel.SourceType
            If ChangePropertyValue(ItemModel.SourceType, value, "SourceType") Then RaisePropertyChanged("SourceType")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("SourceType", c, True)
        End Set
    End Property

    Public ReadOnly Property SourceType_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("SourceType", c) Then c = EnsembleViewModel.GetTextString("SourceType", "Source Type")
            Return c
        End Get
    End Property

    Public ReadOnly Property SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' CheckValue always leaves SourceType visible, since a Byte has no empty
                    ' state.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("SourceType")
            If c = "" Then c = "Enter SourceType"
            Return c
        End Get
    End Property

    ''' <summary>
    ''' SourceID is a nullable Guid with a HasValue-driven _IsChecked, like AuthorisedBy.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public Property SourceID As Guid?
        Get
            Dim c As Guid?
            If Bootstrapper.isDesignMode Then
                c = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.SourceID.HasValue Then
                        c = ItemModel.SourceID
                    Else
                        c = Nothing
                    End If
                Else
                    If LKDLInvoiceLineViewModel IsNot Nothing Then
                        c = LKDLInvoiceLineViewModel.GetValue(Of Guid?)("SourceID")
                    Else
                        c = Nothing
                    End If
                End If
            End If
            Return c
        End Get
        Set(value As Guid?)
            Dim c As Guid? = ItemModel.SourceID
            If ChangePropertyValue(ItemModel.SourceID, value, "SourceID") Then RaisePropertyChanged("SourceID")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("SourceID", c, True)
        End Set
    End Property

    Public ReadOnly Property SourceID_Label As String
        Get
            Dim c As String = ""
            If Not UserGetLabelDsc("SourceID", c) Then c = EnsembleViewModel.GetTextString("SourceID", "Source ID")
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Checked exactly when SourceID has a value.
    ''' </summary>
    Public Property SourceID_IsChecked As Boolean
        Get
            Return SourceID.HasValue
        End Get
        Set(value As Boolean)
            Dim c As Boolean = SourceID.HasValue
            If Not value Then
                ' Unchecking clears SourceID through its own setter, which also flags the row as
                ' modified.
                SourceID = Nothing
            Else
            End If
            RaisePropertyChanged("SourceID_IsChecked")
            RaisePropertyChanged("SourceID_Visible")
            PropertyModified("SourceID_IsChecked", c, True)
        End Set
    End Property

    Public ReadOnly Property SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A null SourceID hides the field in View mode under CheckValue.
                        If Not SourceID.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same tooltip fallback as the other fields, keyed on "SourceID".
    ''' </summary>
    Public ReadOnly Property SourceID_ToolTip As String
        Get
            Dim c As String = UserDefinedToolTip("SourceID")
            If c = "" Then c = "Enter SourceID"
            Return c
        End Get
    End Property
#End Region

End Class
