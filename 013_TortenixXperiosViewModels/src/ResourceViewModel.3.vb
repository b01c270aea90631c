' Backs the editor for one resource record. Each bound field exposes a value property plus label,
' visibility and tooltip companions that the form binds to. Value getters take the first source
' available in a fixed order: a design-time sample, then the loaded ItemModel, then the
' LKResourceViewModel lookup row, then a default. Setters write only into ItemModel through
' ChangePropertyValue, raise notifications for the value and any dependent companion, and then
' report the edit through PropertyModified. Labels and tooltips let user code override the text
' before falling back to a language-string lookup with an English default, and visibility asks
' user code first.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

#Disable Warning IDE1006 ' Naming Styles


Partial Public Class ResourceViewModel

#Region "#### Properties ####"

    ''' <summary>
    ''' The getter order matters. Design mode wins so the designer shows a sample date, ItemModel is
    ''' the editable record, and the lookup view model serves rows that have no ItemModel. With no
    ''' source at all the field reads as no date.
    ''' </summary>
    <VSEditor("tblResource", "PurchaseDate")>
    Public Property PurchaseDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.PurchaseDate.HasValue Then
                    Return ItemModel.PurchaseDate
                Else
                    Return Nothing
                End If
            ElseIf LKResourceViewModel IsNot Nothing Then
                ' The lookup row is asked for its value by column name, typed as a nullable date
                ' so a missing date comes back as Nothing.
                Return LKResourceViewModel.GetValue(Of Date?)("PurchaseDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Writes are dropped when no ItemModel is loaded, so a view model built only over a
            ' lookup row cannot be changed through this setter.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, because afterwards
                ' the model already holds the new date.
                Dim oldValue As Date? = ItemModel.PurchaseDate
                ' ChangePropertyValue receives the model field, the new value and the column name,
                ' and reports whether anything changed. Only on a change are the value and its
                ' dependent Formatted and Visible companions re-announced.
                If ChangePropertyValue(Of Date?)(ItemModel.PurchaseDate, value, "PurchaseDate") Then
                    RaisePropertyChanged("PurchaseDate")
                    RaisePropertyChanged("PurchaseDate_Formatted")
                    RaisePropertyChanged("PurchaseDate_Visible")
                End If
                ' PropertyModified runs even when ChangePropertyValue reported no change, and it
                ' always receives the value read before the assignment.
                Me.PropertyModified(Of Date?)("PurchaseDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PurchaseDate_Label As String
        Get
            Dim labelDsc As String = ""
            ' UserGetLabelDsc is given labelDsc to fill and returns True when user code supplies
            ' the caption. Otherwise the language table is consulted with the English text as the
            ' fallback.
            If Not UserGetLabelDsc("PurchaseDate", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("PurchaseDate", "Purchase Date")
            End If
            Return labelDsc
        End Get
    End Property

    Public Property PurchaseDate_IsChecked As Boolean
        Get
            ' The checkbox state is derived rather than stored: it mirrors whether a purchase date
            ' is present.
            Return PurchaseDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = PurchaseDate.HasValue
            ' Checking the box sets today's date with the time part stripped, replacing any date
            ' already there. Unchecking clears the date. Both paths go through the PurchaseDate
            ' setter and its change tracking.
            PurchaseDate = If(value, New Date?(DateTime.Now.Date), Nothing)
            ' The PurchaseDate setter notifies only its own dependents, so the checkbox state and
            ' visibility are re-announced here on every call.
            RaisePropertyChanged("PurchaseDate_IsChecked")
            RaisePropertyChanged("PurchaseDate_Visible")
            ' The edit is reported under the checkbox's own name with the previous checked state,
            ' separately from the PurchaseDate report made inside the setter.
            Me.PropertyModified(Of Boolean)("PurchaseDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PurchaseDate_Visible As Boolean
        Get
            ' Explicit Hide or Show from user code wins. With no preference, View mode hides a
            ' field that has no date while other modes always show it, and any other enum value
            ' hides the field.
            Select Case UserCodeCheckVisibility("PurchaseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PurchaseDate.HasValue Then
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

    Public ReadOnly Property PurchaseDate_ToolTip As String
        Get
            ' In Visual Basic a Nothing string and an empty string both compare equal to "", so
            ' either kind of missing user tooltip falls back to the localized default.
            Dim toolTip As String = UserDefinedToolTip("PurchaseDate")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("PurchaseDate_ToolTip", "Enter Purchase Date")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Design mode shows a sample quantity of 1. Without any backing source the quantity reads as
    ''' 0, which the visibility rule below treats as empty.
    ''' </summary>
    <VSEditor("tblResource", "Quantity")>
    Public Property Quantity As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Quantity
            ElseIf LKResourceViewModel IsNot Nothing Then
                Return LKResourceViewModel.GetValue(Of Integer)("Quantity")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.Quantity
                ' Only the value itself is re-announced; Quantity_Visible is not notified here, so
                ' a View-mode form rereads it only on its own refresh.
                If ChangePropertyValue(Of Integer)(ItemModel.Quantity, value, "Quantity") Then
                    RaisePropertyChanged("Quantity")
                End If
                ' As with the other setters, the edit is reported whether or not
                ' ChangePropertyValue saw a change.
                Me.PropertyModified(Of Integer)("Quantity", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Quantity_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("Quantity", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property Quantity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Quantity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as empty here. In View mode a quantity of 0 hides the field
                        ' and 5 shows it, and in any other mode the field shows whatever the
                        ' quantity.
                        If Quantity = 0 Then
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

    Public ReadOnly Property Quantity_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Quantity")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("Quantity_ToolTip", "Enter Quantity")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Follows the same source order as Quantity, reading its own column from the model or the
    ''' lookup row, with 1 as the design-time sample and 0 as the fallback.
    ''' </summary>
    <VSEditor("tblResource", "QuantityOut")>
    Public Property QuantityOut As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.QuantityOut
            ElseIf LKResourceViewModel IsNot Nothing Then
                Return LKResourceViewModel.GetValue(Of Integer)("QuantityOut")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.QuantityOut
                ' A change re-announces only QuantityOut; no companion property is notified.
                If ChangePropertyValue(Of Integer)(ItemModel.QuantityOut, value, "QuantityOut") Then
                    RaisePropertyChanged("QuantityOut")
                End If
                Me.PropertyModified(Of Integer)("QuantityOut", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property QuantityOut_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("QuantityOut", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("QuantityOut", "Quantity Out")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property QuantityOut_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("QuantityOut")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a QuantityOut of 0 hides the field, while any non-zero
                        ' count such as 2 keeps it visible.
                        If QuantityOut = 0 Then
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

    Public ReadOnly Property QuantityOut_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("QuantityOut")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("QuantityOut_ToolTip", "Enter Quantity Out")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute records the table, the column and a MaxLength of 20; this setter itself does
    ''' not compare the length of the text.
    ''' </summary>
    <VSEditor("tblResource", "RefID", MaxLength:=20)>
    Public Property RefID As String
        Get
            ' Design mode returns a readable placeholder so the field is visibly filled in the
            ' designer.
            If Bootstrapper.IsDesignMode Then
                Return "(RefID Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.RefID
            ElseIf LKResourceViewModel IsNot Nothing Then
                Return LKResourceViewModel.GetValue(Of String)("RefID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored outright, so the reference cannot be reset to Nothing
            ' through this setter. An empty string is accepted and stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.RefID
                If ChangePropertyValue(Of String)(ItemModel.RefID, value, "RefID") Then
                    RaisePropertyChanged("RefID")
                End If
                Me.PropertyModified(Of String)("RefID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RefID_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("RefID", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("RefID", "Ref ID")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property RefID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Visual Basic string equality treats Nothing as "", so in View mode both
                        ' a missing and an empty RefID hide the field.
                        If RefID = "" Then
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

    Public ReadOnly Property RefID_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("RefID")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("RefID_ToolTip", "Enter Ref ID")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as RefID, with a MaxLength of 100 recorded on the attribute and a placeholder
    ''' string in design mode.
    ''' </summary>
    <VSEditor("tblResource", "ResourceDsc", MaxLength:=100)>
    Public Property ResourceDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ResourceDsc
            ElseIf LKResourceViewModel IsNot Nothing Then
                Return LKResourceViewModel.GetValue(Of String)("ResourceDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Same null guard as RefID: only non-Nothing text reaches the model, and the change is
            ' still reported when the text is identical.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ResourceDsc
                If ChangePropertyValue(Of String)(ItemModel.ResourceDsc, value, "ResourceDsc") Then
                    RaisePropertyChanged("ResourceDsc")
                End If
                Me.PropertyModified(Of String)("ResourceDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceDsc_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ResourceDsc", labelDsc) Then
                ' The default caption is "Resource" rather than the column name, and user code or
                ' the language table can still replace it.
                labelDsc = XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A description that is Nothing or "" hides the field in View mode, and
                        ' other modes always show it.
                        If ResourceDsc = "" Then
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

    Public ReadOnly Property ResourceDsc_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ResourceDsc")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ResourceDsc_ToolTip", "Enter Resource")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' The design-time and fallback values are fixed Guid values rather than real group keys. Guid
    ''' is a value type, so Return Nothing yields the type's default value rather than a null.
    ''' </summary>
    <VSEditor("tblResource", "ResourceGroup")>
    Public Property ResourceGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ResourceGroup
            ElseIf LKResourceViewModel IsNot Nothing Then
                Return LKResourceViewModel.GetValue(Of Guid)("ResourceGroup")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ResourceGroup
                ' The extra notification refreshes ResourceGroup_ResourceGroupLK, the lookup-bound
                ' counterpart, so a picker bound to it follows the new key.
                If ChangePropertyValue(Of Guid)(ItemModel.ResourceGroup, value, "ResourceGroup") Then
                    RaisePropertyChanged("ResourceGroup")
                    RaisePropertyChanged("ResourceGroup_ResourceGroupLK")
                End If
                Me.PropertyModified(Of Guid)("ResourceGroup", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ResourceGroup", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            ' The group has no View-mode emptiness check: with no user preference it is shown in
            ' every mode.
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ResourceGroup")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ResourceGroup_ToolTip", "Enter Resource Group")
            End If
            Return toolTip
        End Get
    End Property

    <VSEditor("tblResource", "ResourceID")>
    Public Property ResourceID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ResourceID
            ElseIf LKResourceViewModel IsNot Nothing Then
                ' The lookup row exposes this key under "ID" rather than "ResourceID"; among the
                ' getters here, this is the only one whose lookup key differs from its property
                ' name.
                Return LKResourceViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' No guard rejects a particular Guid, so any value, including the type's default, is
            ' written when a model is present.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ResourceID
                If ChangePropertyValue(Of Guid)(ItemModel.ResourceID, value, "ResourceID") Then
                    RaisePropertyChanged("ResourceID")
                End If
                Me.PropertyModified(Of Guid)("ResourceID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceID_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ResourceID", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ResourceID", "Resource ID")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_Visible As Boolean
        Get
            ' With no user preference the ID field is shown in every mode, including View.
            Select Case UserCodeCheckVisibility("ResourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceID_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ResourceID")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ResourceID_ToolTip", "Enter Resource ID")
            End If
            Return toolTip
        End Get
    End Property

    <VSEditor("tblResource", "ResourceLocation")>
    Public Property ResourceLocation As Guid?
        Get
            ' The design-time sample is a fixed Guid, so the designer shows the field as having a
            ' location.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ResourceLocation.HasValue Then
                    Return ItemModel.ResourceLocation
                Else
                    Return Nothing
                End If
            ElseIf LKResourceViewModel IsNot Nothing Then
                Return LKResourceViewModel.GetValue(Of Guid?)("ResourceLocation")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ResourceLocation
                ' Besides the value, this re-announces ResourceLocation_Visible and the
                ' lookup-bound ResourceLocation_ResourceLocationLK, so the picker and the
                ' View-mode visibility follow the new location.
                If ChangePropertyValue(Of Guid?)(ItemModel.ResourceLocation, value, "ResourceLocation") Then
                    RaisePropertyChanged("ResourceLocation")
                    RaisePropertyChanged("ResourceLocation_Visible")
                    RaisePropertyChanged("ResourceLocation_ResourceLocationLK")
                End If
                ' Reported with the nullable old value, so clearing a location records the
                ' previous Guid and setting one records Nothing.
                Me.PropertyModified(Of Guid?)("ResourceLocation", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceLocation_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ResourceLocation", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ResourceLocation", "Resource Location")
            End If
            Return labelDsc
        End Get
    End Property

    Public Property ResourceLocation_IsChecked As Boolean
        Get
            Return ResourceLocation.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any branch so PropertyModified reports the checkbox state as it was
            ' before this call.
            Dim oldValue As Boolean = ResourceLocation.HasValue
            If Not value Then
                ' Unchecking clears the location through the ResourceLocation setter, which raises
                ' its own notifications and change report.
                ResourceLocation = Nothing
            ElseIf AvailableResourceLocationLK.Count = 0 Then
                BaseViewModel.DisplayMessage("Select " & ResourceLocation_Label, "No 'Resource Locations' found. Please close this form and define at least one 'Resource Location' in order to select this option")
            Else
                ' Checking picks the first entry of AvailableResourceLocationLK through the
                ' lookup-bound property, replacing any location already set. With three locations
                ' loaded, for example, the first one is selected.
                ResourceLocation_ResourceLocationLK = AvailableResourceLocationLK(0)
                RaisePropertyChanged("ResourceLocation_ResourceLocationLK")
            End If
            ' These notifications and the report below run on every path, including the
            ' no-locations message path where the value did not change.
            RaisePropertyChanged("ResourceLocation_IsChecked")
            RaisePropertyChanged("ResourceLocation_Visible")
            Me.PropertyModified(Of Boolean)("ResourceLocation_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourceLocation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceLocation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a record without a location hides the field; in other modes
                        ' it stays visible so the user can set one.
                        If Not ResourceLocation.HasValue Then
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

    Public ReadOnly Property ResourceLocation_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ResourceLocation")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ResourceLocation_ToolTip", "Enter Resource Location")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' User code may supply the display text. Otherwise the stored status number maps to a fixed
    ''' English name.
    ''' </summary>
    Public ReadOnly Property ResourceStatus_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("ResourceStatus", formattedValue) Then
                ' A Nothing status matches no Case, and neither does any number outside 0 to 4. So
                ' a status of 7 and a status of Nothing both produce an empty string.
                Select Case ResourceStatus
                    Case 0
                        formattedValue = "Available"
                    Case 1
                        formattedValue = "InRepair"
                    Case 2
                        formattedValue = "Disposed"
                    Case 3
                        formattedValue = "Assigned"
                    Case 4
                        formattedValue = "With Teacher"
                    Case Else
                        formattedValue = ""
                End Select
            End If
            Return formattedValue
        End Get
    End Property

    <VSEditor("tblResource", "ResourceStatus")>
    Public Property ResourceStatus As Integer?
        Get
            ' Both design mode and the no-source fallback return 0, so an unbacked view model
            ' formats its status as "Available" unless user code overrides it.
            If Bootstrapper.IsDesignMode Then
                Return 0
            ElseIf ItemModel IsNot Nothing Then
                ' Returned as stored, so a model with no status passes Nothing through to the
                ' formatting and visibility properties.
                Return ItemModel.ResourceStatus
            ElseIf LKResourceViewModel IsNot Nothing Then
                Return LKResourceViewModel.GetValue(Of Integer?)("ResourceStatus")
            Else
                Return 0
            End If
        End Get
        Set(value As Integer?)
            ' A Nothing value is ignored, so the status cannot be cleared here. The value is
            ' unwrapped before the call, and ChangePropertyValue is invoked with the Integer type.
            If value.HasValue AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As Integer? = ItemModel.ResourceStatus
                If ChangePropertyValue(Of Integer)(ItemModel.ResourceStatus, value.Value, "ResourceStatus") Then
                    RaisePropertyChanged("ResourceStatus")
                    ' ResourceStatus_Formatted is derived from the number, so it is re-announced
                    ' with it whenever the status changes.
                    RaisePropertyChanged("ResourceStatus_Formatted")
                End If
                Me.PropertyModified(Of Integer?)("ResourceStatus", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceStatus_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("ResourceStatus", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ResourceStatus", "Resource Status")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Status 0 counts as empty, so in View mode an Available resource hides
                        ' this field. A Nothing status makes the comparison Nothing, which If
                        ' treats as False, so the field shows.
                        If ResourceStatus = 0 Then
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
    ''' Each status choice has its own visibility key. A choice shows unless user code returns Hide
    ''' for that key or a value outside the three handled cases.
    ''' </summary>
    Public ReadOnly Property ResourceStatus_Available_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceStatus_Available")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the InRepair choice; it does not depend on the current status or on ViewMode.
    ''' </summary>
    Public ReadOnly Property ResourceStatus_InRepair_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceStatus_InRepair")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Disposed choice, so hiding one choice leaves the others untouched.
    ''' </summary>
    Public ReadOnly Property ResourceStatus_Disposed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceStatus_Disposed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Assigned choice, keyed separately from the status field's own visibility.
    ''' </summary>
    Public ReadOnly Property ResourceStatus_Assigned_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceStatus_Assigned")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key spells WithTeacher without the space that appears in the formatted name "With
    ''' Teacher".
    ''' </summary>
    Public ReadOnly Property ResourceStatus_WithTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceStatus_WithTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceStatus_ToolTip As String
        Get
            ' Same tooltip fallback as the other fields: user text first, then the localized
            ' default.
            Dim toolTip As String = UserDefinedToolTip("ResourceStatus")
            If toolTip = "" Then
                toolTip = XperiosLanguage.GetLanguageString("ResourceStatus_ToolTip", "Enter Resource Status")
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' ResourceType follows the ResourceLocation pattern: it is nullable, lookup-backed, and has
    ''' its own Visible and lookup-bound companions.
    ''' </summary>
    <VSEditor("tblResource", "ResourceType")>
    Public Property ResourceType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.ResourceType.HasValue Then
                    Return ItemModel.ResourceType
                Else
                    Return Nothing
                End If
            ElseIf LKResourceViewModel IsNot Nothing Then
                Return LKResourceViewModel.GetValue(Of Guid?)("ResourceType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ResourceType
                ' Re-announces ResourceType_Visible and ResourceType_ResourceTypeLK with the
                ' value, so dependent bindings refresh on a real change.
                If ChangePropertyValue(Of Guid?)(ItemModel.ResourceType, value, "ResourceType") Then
                    RaisePropertyChanged("ResourceType")
                    RaisePropertyChanged("ResourceType_Visible")
                    RaisePropertyChanged("ResourceType_ResourceTypeLK")
                End If
                ' Reported with the nullable old value, whether or not the type actually changed.
                Me.PropertyModified(Of Guid?)("ResourceType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ResourceType_Label As String
        Get
            Dim labelDsc As String = ""
            ' The caption comes from user code when it supplies one, otherwise from the language
            ' table with "Resource Type" as the English fallback.
            If Not UserGetLabelDsc("ResourceType", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return labelDsc
        End Get
    End Property

#End Region

End Class
