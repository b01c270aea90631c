' Exposes the fields of an application line record to a data-bound view. Each field has a value
' property that reads from and writes to the underlying ItemModel, along with companion label,
' visibility and tooltip properties; some fields also have a formatted-text or checkbox property.
' Setters write the new value into ItemModel through ChangePropertyValue and raise notifications
' for the field and any properties that depend on it. They then flag the model, the parent
' collection when attached, and this view model as modified, and report the replaced value through
' PropertyModified. Labels, visibility and tooltips first consult the user hooks and fall back to
' language strings or view-mode rules. In design mode, getters return placeholder values instead
' of reading ItemModel.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.Models

Partial Public Class ApplicationLineViewModel

#Region " Constructed ViewModels "

    ''' <summary>
    ''' Visibility uses a three-way result from UserCodeCheckVisibility. Hidden and Visible are
    ''' final. Auto hides an empty field only in View mode and shows it in every other view mode.
    ''' Any other result hides it. Here "empty" means Bursary2 has no value, so Auto in View mode
    ''' with Bursary2 set to Nothing gives False, while Auto in any non-View mode gives True.
    ''' </summary>
    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not Bursary2.HasValue Then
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

    Public ReadOnly Property Bursary2_ToolTip As String
        Get
            ' The user hook supplies the text. Because VB string "=" treats Nothing as equal to
            ' "", a Nothing result from the hook is replaced by an empty string here, so the
            ' property never returns Nothing.
            Dim tip As String = UserDefinedToolTip("Bursary2")
            If tip = "" Then
                tip = ""
            End If
            Return tip
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim formatted As String = ""
            ' A user formatting hook wins when it returns True and fills the ByRef text. Otherwise
            ' the amount is formatted with the "c" currency specifier under the current culture,
            ' so 1234.5 shows as "$1,234.50" under en-US.
            If Not UserGetFormattedValue("Bursary2Amt", formatted) Then
                formatted = String.Format("{0:c}", Bursary2Amt)
            End If
            Return formatted
        End Get
    End Property

    <VSEditor("tblApplicationLine", "Bursary2Amt")>
    Public Property Bursary2Amt As Decimal
        Get
            ' Design mode returns 1 so a designer has something to display. With no ItemModel, the
            ' null-conditional yields Nothing and If substitutes 0, so the getter never fails on a
            ' detached view model.
            If Bootstrapper.IsDesignMode Then Return 1D Else Return If(ItemModel?.Bursary2Amt, 0D)
        End Get
        Set(value As Decimal)
            ' Assignments made while no ItemModel exists are dropped entirely, so no modified
            ' flags are set and no notifications are raised.
            If ItemModel IsNot Nothing Then
                ' The old amount is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the value being replaced rather than the new one.
                Dim oldValue As Decimal = ItemModel.Bursary2Amt
                ' Notifications are raised only when ChangePropertyValue reports a change. The
                ' formatted text is derived from the amount, so it is refreshed together with it.
                If ChangePropertyValue(ItemModel.Bursary2Amt, value, "Bursary2Amt") Then
                    RaisePropertyChanged("Bursary2Amt")
                    RaisePropertyChanged("Bursary2Amt_Formatted")
                End If
                ' The bookkeeping steps from here on run on every assignment, even when the new
                ' amount equals the old one. Rebinding the same value therefore still marks the
                ' model and this view model as modified, and also the parent collection when the
                ' line is attached to one.
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified gets the field name, the previous amount and a True flag after
                ' all modified flags are already set.
                PropertyModified("Bursary2Amt", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim label As String = ""
            ' The user label hook wins when it returns True. Otherwise the label comes from the
            ' language lookup keyed by the field name, with the spaced display text passed as the
            ' second argument.
            If Not UserGetLabelDsc("Bursary2Amt", label) Then
                label = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Auto mode while viewing, a zero amount counts as empty and is hidden,
                        ' so 0 hides the field and 250.00 shows it. In editing or any other view
                        ' mode, the field is always shown.
                        If Bursary2Amt = 0D Then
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

    Public ReadOnly Property Bursary2Amt_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Bursary2Amt")
            If tip = "" Then
                tip = ""
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute ties the property to the tblApplicationLine column and carries a
    ''' maximum length of 100. The setter below does not check the length itself.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Contact1Email", MaxLength:=100)>
    Public Property Contact1Email As String
        Get
            ' Design mode shows placeholder text. Otherwise, the getter returns Nothing when no
            ' ItemModel is present.
            If Bootstrapper.IsDesignMode Then Return "(Contact1Email Value)" Else Return ItemModel?.Contact1Email
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored completely: the stored email is kept and no modified
            ' flags are set. Clearing the field therefore has to assign "" rather than Nothing.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.Contact1Email
                    If ChangePropertyValue(ItemModel.Contact1Email, value, "Contact1Email") Then
                        RaisePropertyChanged("Contact1Email")
                    End If
                    ' These steps run even when ChangePropertyValue found no change, so the line
                    ' is still flagged as modified.
                    ItemModel.MarkAsModified()
                    If Me.Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("Contact1Email", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Contact1Email_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Contact1Email", label) Then
                label = XperiosLanguage.GetLanguageString("Contact1Email", "Contact 1Email")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Contact1Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string "=" treats Nothing as equal to "", so in Auto View mode both a
                        ' missing and an empty email hide the field.
                        If Contact1Email = "" Then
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

    Public ReadOnly Property Contact1Email_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Contact1Email")
            If tip = "" Then
                tip = ""
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Metadata limits the first name to 30 characters; the setter does not enforce it.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Contact1FirstName", MaxLength:=30)>
    Public Property Contact1FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Contact1FirstName Value)" Else Return ItemModel?.Contact1FirstName
        End Get
        Set(value As String)
            ' As with the other string fields, a Nothing assignment is skipped, so nothing is
            ' stored or flagged.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.Contact1FirstName
                    If ChangePropertyValue(ItemModel.Contact1FirstName, value, "Contact1FirstName") Then
                        RaisePropertyChanged("Contact1FirstName")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("Contact1FirstName", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Contact1FirstName_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Contact1FirstName", label) Then
                label = XperiosLanguage.GetLanguageString("Contact1FirstName", "Contact 1First Name")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Contact1FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A first name that is Nothing or "" is hidden in Auto View mode; any
                        ' non-empty text shows it.
                        If Contact1FirstName = "" Then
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

    Public ReadOnly Property Contact1FirstName_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Contact1FirstName")
            If tip = "" Then
                tip = ""
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Contact 1ID
    ''' </summary>
    <VSEditor("tblApplicationLine", "Contact1ID")>
    Public Property Contact1ID As Guid?
        Get
            ' Design mode returns a fixed non-null Guid, so HasValue is True there and the
            ' dependent checkbox and visibility render as set.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return ItemModel?.Contact1ID
        End Get
        Set(value As Guid?)
            ' Unlike the string setters, there is no guard against Nothing. Assigning Nothing
            ' clears the reference, and Contact1ID_IsChecked relies on this when unchecked.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Contact1ID
                If ChangePropertyValue(ItemModel.Contact1ID, value, "Contact1ID") Then
                    RaisePropertyChanged("Contact1ID")
                    ' Visibility and the ContactLK property both depend on the ID, so they are
                    ' refreshed whenever it actually changes.
                    RaisePropertyChanged("Contact1ID_Visible")
                    RaisePropertyChanged("Contact1ID_ContactLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Contact1ID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Contact1ID_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Contact1ID", label) Then
                label = XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1ID")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Checkbox control bound to Contact 1ID
    ''' </summary>
    Public Property Contact1ID_IsChecked As Boolean
        Get
            ' The checkbox is checked exactly when an ID is present.
            Return Contact1ID.HasValue
        End Get
        Set(value As Boolean)
            ' Only unchecking acts on the data: it assigns Nothing through Contact1ID, which runs
            ' that setter's full bookkeeping. Checking leaves the ID untouched, so after setting
            ' True with no ID, the getter still returns False until an ID is assigned elsewhere.
            Dim val As Guid? = Contact1ID
            Dim oldValue As Boolean = val.HasValue
            If Not value Then
                val = Nothing
                Contact1ID = val
            End If
            ' Notifications are raised whatever the value, so a bound checkbox re-reads the getter
            ' and snaps back to unchecked when checking had no effect.
            RaisePropertyChanged("Contact1ID_IsChecked")
            RaisePropertyChanged("Contact1ID_Visible")
            ' PropertyModified receives the previous checked state as a Boolean, not the previous
            ' Guid.
            PropertyModified("Contact1ID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Auto View mode, a missing ID hides the field; any assigned Guid shows
                        ' it.
                        If Not Contact1ID.HasValue Then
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

    Public ReadOnly Property Contact1ID_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Contact1ID")
            If tip = "" Then
                tip = ""
            End If
            Return tip
        End Get
    End Property

    <VSEditor("tblApplicationLine", "Contact1IsBooker")>
    Public Property Contact1IsBooker As Boolean
        Get
            ' Both design mode and a missing ItemModel read as False.
            If Bootstrapper.IsDesignMode Then Return False Else Return If(ItemModel?.Contact1IsBooker, False)
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.Contact1IsBooker
                If ChangePropertyValue(ItemModel.Contact1IsBooker, value, "Contact1IsBooker") Then
                    RaisePropertyChanged("Contact1IsBooker")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Contact1IsBooker", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Contact1IsBooker_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Contact1IsBooker", label) Then
                label = XperiosLanguage.GetLanguageString("Contact1IsBooker", "Contact 1Is Booker")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Contact1IsBooker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1IsBooker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' In Auto mode the view mode is ignored, because only the Case Else branch
                    ' exists. The flag is therefore shown in every mode, including View mode with
                    ' a False value.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Contact1IsBooker_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Contact1IsBooker")
            If tip = "" Then
                tip = ""
            End If
            Return tip
        End Get
    End Property

    <VSEditor("tblApplicationLine", "Contact1LandLine", MaxLength:=20)>
    Public Property Contact1LandLine As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Contact1LandLine Value)" Else Return ItemModel?.Contact1LandLine
        End Get
        Set(value As String)
            ' A Nothing assignment leaves the stored landline unchanged and unflagged.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.Contact1LandLine
                    If ChangePropertyValue(ItemModel.Contact1LandLine, value, "Contact1LandLine") Then
                        RaisePropertyChanged("Contact1LandLine")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("Contact1LandLine", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Contact1LandLine_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Contact1LandLine", label) Then
                label = XperiosLanguage.GetLanguageString("Contact1LandLine", "Contact 1Land Line")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Contact1LandLine_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1LandLine")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Auto View mode, a landline that is Nothing or "" is hidden.
                        If Contact1LandLine = "" Then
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

    Public ReadOnly Property Contact1LandLine_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Contact1LandLine")
            If tip = "" Then
                tip = ""
            End If
            Return tip
        End Get
    End Property

    <VSEditor("tblApplicationLine", "Contact1LastName", MaxLength:=30)>
    Public Property Contact1LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Contact1LastName Value)" Else Return ItemModel?.Contact1LastName
        End Get
        Set(value As String)
            ' Nothing is ignored here as well; assign "" to clear the last name.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.Contact1LastName
                    If ChangePropertyValue(ItemModel.Contact1LastName, value, "Contact1LastName") Then
                        RaisePropertyChanged("Contact1LastName")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("Contact1LastName", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Contact1LastName_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Contact1LastName", label) Then
                label = XperiosLanguage.GetLanguageString("Contact1LastName", "Contact 1Last Name")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Contact1LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality makes a Nothing last name equal to "", so it is
                        ' hidden in Auto View mode.
                        If Contact1LastName = "" Then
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

    Public ReadOnly Property Contact1LastName_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Contact1LastName")
            If tip = "" Then
                tip = ""
            End If
            Return tip
        End Get
    End Property

    <VSEditor("tblApplicationLine", "Contact1Mobile", MaxLength:=20)>
    Public Property Contact1Mobile As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Contact1Mobile Value)" Else Return ItemModel?.Contact1Mobile
        End Get
        Set(value As String)
            ' The mobile setter shares the same guards: no change on a Nothing value or a missing
            ' ItemModel.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.Contact1Mobile
                    If ChangePropertyValue(ItemModel.Contact1Mobile, value, "Contact1Mobile") Then
                        RaisePropertyChanged("Contact1Mobile")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("Contact1Mobile", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Contact1Mobile_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Contact1Mobile", label) Then
                label = XperiosLanguage.GetLanguageString("Contact1Mobile", "Contact 1Mobile")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Contact1Mobile_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1Mobile")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Auto View mode, an empty or missing mobile number hides the field;
                        ' other modes always show it.
                        If Contact1Mobile = "" Then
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

    Public ReadOnly Property Contact1Mobile_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Contact1Mobile")
            If tip = "" Then
                tip = ""
            End If
            Return tip
        End Get
    End Property

    <VSEditor("tblApplicationLine", "Contact1RelationshipType")>
    Public Property Contact1RelationshipType As Guid?
        Get
            ' In design mode a constant Guid is returned; otherwise the value comes straight from
            ' ItemModel, or Nothing when there is no model.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return ItemModel?.Contact1RelationshipType
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.Contact1RelationshipType
                If ChangePropertyValue(ItemModel.Contact1RelationshipType, value, "Contact1RelationshipType") Then
                    RaisePropertyChanged("Contact1RelationshipType")
                    ' Visibility depends on whether a relationship type is set, so it is refreshed
                    ' with the value.
                    RaisePropertyChanged("Contact1RelationshipType_Visible")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Contact1RelationshipType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Contact1RelationshipType_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("Contact1RelationshipType", label) Then
                label = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1Relationship Type")
            End If
            Return label
        End Get
    End Property

    Public Property Contact1RelationshipType_IsChecked As Boolean
        Get
            ' The checkbox is checked exactly when a relationship type is present.
            Return Contact1RelationshipType.HasValue
        End Get
        Set(value As Boolean)
            Dim val As Guid? = Contact1RelationshipType
            Dim oldValue As Boolean = val.HasValue
            ' As with Contact1ID_IsChecked, only unchecking changes data, by clearing the type
            ' through its setter. Checking with no type set leaves the box reading False.
            If Not value Then
                val = Nothing
                Contact1RelationshipType = val
            End If
            RaisePropertyChanged("Contact1RelationshipType_IsChecked")
            RaisePropertyChanged("Contact1RelationshipType_Visible")
            ' The old checked state is reported even when nothing changed, for example when
            ' checking an already-set type.
            PropertyModified("Contact1RelationshipType_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Contact1RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Auto View mode, the field is hidden when no relationship type is
                        ' assigned.
                        If Not Contact1RelationshipType.HasValue Then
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

    Public ReadOnly Property Contact1RelationshipType_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Contact1RelationshipType")
            If tip = "" Then
                tip = ""
            End If
            Return tip
        End Get
    End Property

    <VSEditor("tblApplicationLine", "Contact1ShareInfoAllowed")>
    Public Property Contact1ShareInfoAllowed As Boolean
        Get
            ' Design mode and a missing ItemModel both read as False.
            If Bootstrapper.IsDesignMode Then Return False Else Return If(ItemModel?.Contact1ShareInfoAllowed, False)
        End Get
        Set(value As Boolean)
            ' A Boolean cannot be Nothing, so only the ItemModel check guards the assignment.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.Contact1ShareInfoAllowed
                If ChangePropertyValue(ItemModel.Contact1ShareInfoAllowed, value, "Contact1ShareInfoAllowed") Then
                    RaisePropertyChanged("Contact1ShareInfoAllowed")
                End If
                ' The model, the parent collection if attached, and this view model are flagged on
                ' every assignment, even when ChangePropertyValue reported no change.
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Contact1ShareInfoAllowed", oldValue, True)
            End If
        End Set
    End Property

#End Region

End Class
