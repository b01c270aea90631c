Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel
    Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel

    ' --- Properties ---

    Public ReadOnly Property ParentCollection() As VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModelCollection
        Get
            ' DirectCast returns Nothing when ParentListCollection was never set, which is the
            ' design-mode constructor path, and throws InvalidCastException if the base holds some
            ' other collection type. The setters below reach this only when Attached is True, and
            ' the constructor sets Attached only together with ParentListCollection.
            Return DirectCast(ParentListCollection, VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModelCollection)
        End Get
    End Property

    Public Property ItemModel() As VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel
        Get
            ' Every value property checks this for Nothing before use, so with no model the
            ' getters return Nothing (or 0 for the Byte field) and the setters do nothing at all.
            Return DirectCast(ItemModelBase, VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel)
        End Get
        Set(ByVal value As VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel)
            ' Assigning here swaps the row that every value property reads and writes; the
            ' design-mode factory at the end of the class assigns the base member directly, to the
            ' same effect.
            MyBase.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable key with a checkbox toggle; visibility under Smart in Normal view depends on
    ''' whether it holds a value, so the setter refreshes Moderator_Visible too.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "Moderator")>
    Public Property Moderator() As Guid?
        Get
            ' The design-mode test comes before the model test, so design-time bindings get a
            ' fixed literal even when a model is attached.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel Is Nothing = False) Then
                ' An empty model value comes back as Nothing, so Moderator.HasValue read by
                ' Moderator_IsChecked and Moderator_Visible matches the model exactly.
                If ItemModel.Moderator.HasValue = True Then
                    Return ItemModel.Moderator
                Else
                    Return Nothing
                End If
            Else
                ' With no model the key reads as empty, which makes Moderator_IsChecked False and,
                ' under Smart in Normal view, Moderator_Visible False.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Without a model the whole setter is skipped: no notification, no modified flag and
            ' no undo entry.
            If (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.Moderator
                ' --- Set Value ---
                If ChangePropertyValue(Of Guid?)(ItemModel.Moderator, value, "Moderator") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("Moderator")
                    ' Moderator_Visible tests Moderator.HasValue, so it must be re-raised whenever
                    ' the key changes between empty and set.
                    RaisePropertyChanged("Moderator_Visible")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                ' The modified flags below are set even when ChangePropertyValue returned False,
                ' because they sit outside its If block; an unchanged assignment still marks the
                ' row dirty.
                If Attached = True Then
                    ' Only an attached item pushes its dirty state up to the parent collection; an
                    ' item built with Attach False tracks changes on itself and its model alone.
                    ParentCollection.Modified = True
                End If
                ' Set after the model and parent flags, and before PropertyModified records the
                ' old value for undo.
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of Guid?)("Moderator", oldValue, True)
            End If
        End Set
    End Property


    ''' <summary>
    ''' UserGetLabelDsc gets the first say and fills label when it returns True; otherwise the
    ''' language table is asked for key Moderator with the English text Moderator as its fallback.
    ''' </summary>
    Public ReadOnly Property Moderator_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Moderator", label) = False Then
                label = XperiosLanguage.GetLanguageString("Moderator", "Moderator")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Reads checked whenever a moderator key is present; its setter records the checked state from
    ''' before the change for undo under the name Moderator_IsChecked.
    ''' </summary>
    Public Property Moderator_IsChecked() As Boolean
        Get
            Return Moderator.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Captured before the value setter runs, because that setter changes Moderator and so
            ' the HasValue that this line reads.
            Dim modified = Moderator.HasValue
            If value = False Then
                Moderator = Nothing
            Else
                Moderator = Nothing
            End If
            ' --- Update Flags ---
            RaisePropertyChanged("Moderator_IsChecked")
            ' The value setter already raised Moderator and Moderator_Visible when the key
            ' changed; these notifications fire even when nothing changed, keeping the checkbox in
            ' step with what the user clicked.
            RaisePropertyChanged("Moderator_Visible")
            ' --- Register Undo ---
            PropertyModified(Of Boolean)("Moderator_IsChecked", modified, True)

        End Set
    End Property


    ''' <summary>
    ''' Visibility is a three-way table driven by UserCodeCheckVisibility("Moderator"): Hide gives
    ''' False, Show gives True, Smart defers to ViewMode, and any other value gives False.
    ''' </summary>
    Public ReadOnly Property Moderator_Visible() As Boolean
        Get
            ' Each field asks this hook under its own name, so a user override can hide or force
            ' one field without touching the others.
            Select Case UserCodeCheckVisibility("Moderator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    ' Under Smart only the Normal view mode hides an empty key; for example Normal
                    ' with no moderator returns False, Normal with one returns True, and any other
                    ' view mode returns True whether or not a key is present.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            If Not Moderator.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Reached only for an enum value outside Hide, Show and Smart, so an
                    ' unrecognised setting hides the field.
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' UserDefinedToolTip is asked by the field name; VB's string "=" treats Nothing as equal to
    ''' "", so both an empty and a missing override fall back to the default text.
    ''' </summary>
    Public ReadOnly Property Moderator_ToolTip() As String
        Get
            Dim toolTip As String = UserDefinedToolTip("Moderator")
            If toolTip = "" Then
                toolTip = "Enter Moderator"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Name text limited by the attribute to 30 characters; the value itself comes from the model
    ''' row, not from a separate contact object.
    ''' </summary>
    <VSEditor("tblContact", "ModeratorFirstName", MaxLength:=30)>
    Public Property ModeratorFirstName() As String
        Get
            ' Design mode returns a fixed literal so designers show text without a model.
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            ElseIf (ItemModel Is Nothing = False) Then
                Return ItemModel.ModeratorFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored, so a binding cannot clear this field to Nothing;
            ' assigning "" blanks it and goes through the full change, flag and undo path.
            If value Is Nothing = False AndAlso (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.ModeratorFirstName
                ' --- Set Value ---
                If ChangePropertyValue(Of String)(ItemModel.ModeratorFirstName, value, "ModeratorFirstName") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("ModeratorFirstName")
                    ' ModeratorFirstName_Visible compares the name with "" under Smart in Normal
                    ' view, so it is refreshed whenever the name changes.
                    RaisePropertyChanged("ModeratorFirstName_Visible")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                ' As in the other setters, the parent collection is flagged only for an attached
                ' item, and the flags are set even if ChangePropertyValue reports no change.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of String)("ModeratorFirstName", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property ModeratorFirstName_Label() As String
        Get
            Dim label As String = ""
            ' Label key ModeratorFirstName, English fallback Moderator First Name, unless
            ' UserGetLabelDsc supplies a label first.
            If UserGetLabelDsc("ModeratorFirstName", label) = False Then
                label = XperiosLanguage.GetLanguageString("ModeratorFirstName", "Moderator First Name")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property ModeratorFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' VB's "=" treats Nothing and "" alike, so under Smart in Normal view
                            ' the field is hidden both when the model is missing and when the name
                            ' is blank.
                            If ModeratorFirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ModeratorFirstName_ToolTip() As String
        Get
            ' The tooltip is looked up under the shared key FirstName rather than
            ' ModeratorFirstName, so one FirstName tooltip override applies to the moderator,
            ' partner and teacher first-name fields alike, and the default reads Enter FirstName
            ' for all three.
            Dim toolTip As String = UserDefinedToolTip("FirstName")
            If toolTip = "" Then
                toolTip = "Enter FirstName"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Moderator surname, limited by the attribute to 30 characters; it follows the same read,
    ''' write and visibility rules as ModeratorFirstName.
    ''' </summary>
    <VSEditor("tblContact", "ModeratorLastName", MaxLength:=30)>
    Public Property ModeratorLastName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            ElseIf (ItemModel Is Nothing = False) Then
                Return ItemModel.ModeratorLastName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored here too, so only a non-null string can change the surname or
            ' create an undo entry.
            If value Is Nothing = False AndAlso (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.ModeratorLastName
                ' --- Set Value ---
                If ChangePropertyValue(Of String)(ItemModel.ModeratorLastName, value, "ModeratorLastName") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("ModeratorLastName")
                    ' Refreshed because the Smart/Normal visibility test compares the surname with
                    ' "".
                    RaisePropertyChanged("ModeratorLastName_Visible")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of String)("ModeratorLastName", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property ModeratorLastName_Label() As String
        Get
            Dim label As String = ""
            ' Label key ModeratorLastName with fallback Moderator Last Name when no user label is
            ' supplied.
            If UserGetLabelDsc("ModeratorLastName", label) = False Then
                label = XperiosLanguage.GetLanguageString("ModeratorLastName", "Moderator Last Name")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property ModeratorLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' A missing or blank surname hides the field only in Normal view under
                            ' Smart; other view modes show it.
                            If ModeratorLastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ModeratorLastName_ToolTip() As String
        Get
            ' Uses the shared LastName tooltip key, the same one the partner and teacher surname
            ' tooltips use, so the default reads Enter LastName for each of them.
            Dim toolTip As String = UserDefinedToolTip("LastName")
            If toolTip = "" Then
                toolTip = "Enter LastName"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue may supply the display text; otherwise a present date is written with
    ''' two-digit day, abbreviated month name and two-digit year in the UI culture, and an absent
    ''' date yields "".
    ''' </summary>
    Public ReadOnly Property ModeratorRequested_Formatted() As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue("ModeratorRequested", formatted) = False Then
                If ModeratorRequested.HasValue Then
                    ' CurrentUICulture, not CurrentCulture, picks the month abbreviation, so it
                    ' follows the interface language; for example day 7 of the third month under
                    ' an English UI culture starts with 07-Mar-.
                    formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorRequested)
                End If
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Nullable date with a checkbox toggle and a formatted companion; changing it refreshes the
    ''' value, the formatted text and the visibility.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "ModeratorRequested")>
    Public Property ModeratorRequested() As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf (ItemModel Is Nothing = False) Then
                ' An empty model date returns Nothing, so ModeratorRequested_Formatted returns ""
                ' and ModeratorRequested_IsChecked reads False.
                If ItemModel.ModeratorRequested.HasValue = True Then
                    Return ItemModel.ModeratorRequested
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As DateTime?)
            ' With no model the assignment is dropped without notification or undo, so
            ' ModeratorRequested_IsChecked also changes nothing in that case apart from its own
            ' notifications.
            If (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.ModeratorRequested
                ' --- Set Value ---
                If ChangePropertyValue(Of DateTime?)(ItemModel.ModeratorRequested, value, "ModeratorRequested") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("ModeratorRequested")
                    ' ModeratorRequested_Formatted is derived from this value and is not stored,
                    ' so bound text refreshes only through this notification.
                    RaisePropertyChanged("ModeratorRequested_Formatted")
                    RaisePropertyChanged("ModeratorRequested_Visible")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of DateTime?)("ModeratorRequested", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property ModeratorRequested_Label() As String
        Get
            Dim label As String = ""
            ' Label key ModeratorRequested, fallback Moderator Requested.
            If UserGetLabelDsc("ModeratorRequested", label) = False Then
                label = XperiosLanguage.GetLanguageString("ModeratorRequested", "Moderator Requested")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Checking stamps the request date and unchecking clears it; the getter simply reports whether
    ''' a date is present.
    ''' </summary>
    Public Property ModeratorRequested_IsChecked() As Boolean
        Get
            Return ModeratorRequested.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Holds the checked state from before the change; PropertyModified records it as the
            ' undo value for ModeratorRequested_IsChecked.
            Dim modified = ModeratorRequested.HasValue
            If value = False Then
                ModeratorRequested = Nothing
            Else
                ' Now.Date keeps today's date with the time at midnight; checking while a date is
                ' already present replaces that date with today's, and the value setter records
                ' the previous date for undo.
                ModeratorRequested = Now.Date
            End If
            ' --- Update Flags ---
            RaisePropertyChanged("ModeratorRequested_IsChecked")
            ' Raised even when the date did not change, so the checkbox and visibility refresh
            ' after every click.
            RaisePropertyChanged("ModeratorRequested_Visible")
            ' --- Register Undo ---
            PropertyModified(Of Boolean)("ModeratorRequested_IsChecked", modified, True)

        End Set
    End Property


    ''' <summary>
    ''' Under Smart in Normal view the request date shows only when set; Hide, Show and other view
    ''' modes behave as for Moderator_Visible.
    ''' </summary>
    Public ReadOnly Property ModeratorRequested_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            If Not ModeratorRequested.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ModeratorRequested_ToolTip() As String
        Get
            ' Tooltip key ModeratorRequested with default text Enter ModeratorRequested when no
            ' override is found.
            Dim toolTip As String = UserDefinedToolTip("ModeratorRequested")
            If toolTip = "" Then
                toolTip = "Enter ModeratorRequested"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Byte, so there is no checkbox toggle or empty state; the setter raises only
    ''' ModeratorResponse because visibility never depends on the value.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "ModeratorResponse")>
    Public Property ModeratorResponse() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf (ItemModel Is Nothing = False) Then
                ' Returns the model's Byte unchanged; no range check is made, so any value 0 to
                ' 255 stored in the model passes through.
                Return ItemModel.ModeratorResponse
            Else
                ' With no model the getter returns 0, which bindings cannot tell apart from a
                ' stored 0.
                Return 0
            End If
        End Get
        Set(ByVal value As Byte)
            ' Same order as the other setters: old value, ChangePropertyValue, modified flags,
            ' then undo with the old Byte.
            If (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.ModeratorResponse
                ' --- Set Value ---
                If ChangePropertyValue(Of Byte)(ItemModel.ModeratorResponse, value, "ModeratorResponse") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("ModeratorResponse")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of Byte)("ModeratorResponse", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property ModeratorResponse_Label() As String
        Get
            Dim label As String = ""
            ' Label key ModeratorResponse, fallback Moderator Response.
            If UserGetLabelDsc("ModeratorResponse", label) = False Then
                label = XperiosLanguage.GetLanguageString("ModeratorResponse", "Moderator Response")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Smart has only a Case Else branch, so the value is not consulted; the field shows under Show
    ''' or Smart in every view mode and hides under Hide or an unknown setting.
    ''' </summary>
    Public ReadOnly Property ModeratorResponse_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ModeratorResponse_ToolTip() As String
        Get
            ' Tooltip key ModeratorResponse, default Enter ModeratorResponse.
            Dim toolTip As String = UserDefinedToolTip("ModeratorResponse")
            If toolTip = "" Then
                toolTip = "Enter ModeratorResponse"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Same rules as ModeratorRequested_Formatted: override first, then two-digit day, UI-culture
    ''' month abbreviation and two-digit year, or "" when no date is set.
    ''' </summary>
    Public ReadOnly Property ModeratorResponseDate_Formatted() As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue("ModeratorResponseDate", formatted) = False Then
                If ModeratorResponseDate.HasValue Then
                    formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ModeratorResponseDate)
                End If
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Response date with checkbox toggle; its setter refreshes the value, the formatted text and
    ''' the visibility together.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "ModeratorResponseDate")>
    Public Property ModeratorResponseDate() As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf (ItemModel Is Nothing = False) Then
                ' An empty model date comes back as Nothing, making the formatted text "" and the
                ' checkbox unchecked.
                If ItemModel.ModeratorResponseDate.HasValue = True Then
                    Return ItemModel.ModeratorResponseDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As DateTime?)
            ' A Nothing assignment here is accepted and clears the date, unlike the string
            ' setters, which ignore Nothing.
            If (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.ModeratorResponseDate
                ' --- Set Value ---
                If ChangePropertyValue(Of DateTime?)(ItemModel.ModeratorResponseDate, value, "ModeratorResponseDate") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("ModeratorResponseDate")
                    ' The formatted text has no store of its own, so it must be re-raised whenever
                    ' the date changes.
                    RaisePropertyChanged("ModeratorResponseDate_Formatted")
                    RaisePropertyChanged("ModeratorResponseDate_Visible")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of DateTime?)("ModeratorResponseDate", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property ModeratorResponseDate_Label() As String
        Get
            Dim label As String = ""
            ' Label key ModeratorResponseDate, fallback Moderator Response Date.
            If UserGetLabelDsc("ModeratorResponseDate", label) = False Then
                label = XperiosLanguage.GetLanguageString("ModeratorResponseDate", "Moderator Response Date")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Checking sets today's date at midnight and replaces any date already present; unchecking
    ''' clears it.
    ''' </summary>
    Public Property ModeratorResponseDate_IsChecked() As Boolean
        Get
            Return ModeratorResponseDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The state from before the value setter runs, kept for the undo entry of the
            ' checkbox.
            Dim modified = ModeratorResponseDate.HasValue
            If value = False Then
                ModeratorResponseDate = Nothing
            Else
                ModeratorResponseDate = Now.Date
            End If
            ' --- Update Flags ---
            RaisePropertyChanged("ModeratorResponseDate_IsChecked")
            RaisePropertyChanged("ModeratorResponseDate_Visible")
            ' --- Register Undo ---
            PropertyModified(Of Boolean)("ModeratorResponseDate_IsChecked", modified, True)

        End Set
    End Property


    ''' <summary>
    ''' Shows under Smart in Normal view only when a response date exists; other modes follow the
    ''' usual Hide/Show/Smart table.
    ''' </summary>
    Public ReadOnly Property ModeratorResponseDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorResponseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            If Not ModeratorResponseDate.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ModeratorResponseDate_ToolTip() As String
        Get
            ' Tooltip key ModeratorResponseDate, default Enter ModeratorResponseDate.
            Dim toolTip As String = UserDefinedToolTip("ModeratorResponseDate")
            If toolTip = "" Then
                toolTip = "Enter ModeratorResponseDate"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Free-text note limited by the attribute to 255 characters; changes raise only
    ''' ModeratorResponseNote.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "ModeratorResponseNote", MaxLength:=255)>
    Public Property ModeratorResponseNote() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ModeratorResponseNote Value)"
            ElseIf (ItemModel Is Nothing = False) Then
                Return ItemModel.ModeratorResponseNote
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored, so the note can be blanked only by assigning "".
            If value Is Nothing = False AndAlso (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.ModeratorResponseNote
                ' --- Set Value ---
                If ChangePropertyValue(Of String)(ItemModel.ModeratorResponseNote, value, "ModeratorResponseNote") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("ModeratorResponseNote")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of String)("ModeratorResponseNote", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property ModeratorResponseNote_Label() As String
        Get
            Dim label As String = ""
            ' Label key ModeratorResponseNote, fallback Moderator Response Note.
            If UserGetLabelDsc("ModeratorResponseNote", label) = False Then
                label = XperiosLanguage.GetLanguageString("ModeratorResponseNote", "Moderator Response Note")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property ModeratorResponseNote_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ModeratorResponseNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' A blank or missing note hides the field only under Smart in Normal
                            ' view; "=" treats Nothing as "".
                            If ModeratorResponseNote = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ModeratorResponseNote_ToolTip() As String
        Get
            ' Tooltip key ModeratorResponseNote, default Enter ModeratorResponseNote.
            Dim toolTip As String = UserDefinedToolTip("ModeratorResponseNote")
            If toolTip = "" Then
                toolTip = "Enter ModeratorResponseNote"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Nullable partner key, handled like Moderator: its setter refreshes Partner and
    ''' Partner_Visible when ChangePropertyValue reports a change.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "Partner")>
    Public Property Partner() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel Is Nothing = False) Then
                ' An empty model key comes back as Nothing, so Partner.HasValue drives
                ' Partner_IsChecked and the Smart visibility test.
                If ItemModel.Partner.HasValue = True Then
                    Return ItemModel.Partner
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            ' Without a model the assignment is dropped with no flags and no undo entry.
            If (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.Partner
                ' --- Set Value ---
                If ChangePropertyValue(Of Guid?)(ItemModel.Partner, value, "Partner") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("Partner")
                    ' Partner_Visible depends on HasValue under Smart in Normal view, so it is
                    ' refreshed with the key.
                    RaisePropertyChanged("Partner_Visible")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of Guid?)("Partner", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property Partner_Label() As String
        Get
            Dim label As String = ""
            ' Label key Partner, fallback Partner.
            If UserGetLabelDsc("Partner", label) = False Then
                label = XperiosLanguage.GetLanguageString("Partner", "Partner")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Reports whether a partner key is present; its setter records the previous checked state for
    ''' undo under Partner_IsChecked.
    ''' </summary>
    Public Property Partner_IsChecked() As Boolean
        Get
            Return Partner.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Read before the value setter runs, since that setter changes Partner.HasValue.
            Dim modified = Partner.HasValue
            If value = False Then
                Partner = Nothing
            Else
                Partner = Nothing
            End If
            ' --- Update Flags ---
            RaisePropertyChanged("Partner_IsChecked")
            ' Raised whether or not the key changed, keeping the checkbox and visibility bindings
            ' current.
            RaisePropertyChanged("Partner_Visible")
            ' --- Register Undo ---
            PropertyModified(Of Boolean)("Partner_IsChecked", modified, True)

        End Set
    End Property


    ''' <summary>
    ''' Smart in Normal view hides the field when no partner key is set; other view modes show it
    ''' under Smart.
    ''' </summary>
    Public ReadOnly Property Partner_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            If Not Partner.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Partner_ToolTip() As String
        Get
            ' Tooltip key Partner, default Enter Partner.
            Dim toolTip As String = UserDefinedToolTip("Partner")
            If toolTip = "" Then
                toolTip = "Enter Partner"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Partner first name limited by the attribute to 30 characters; Nothing assignments are
    ''' ignored as for every string field here.
    ''' </summary>
    <VSEditor("tblContact", "PartnerFirstName", MaxLength:=30)>
    Public Property PartnerFirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            ElseIf (ItemModel Is Nothing = False) Then
                Return ItemModel.PartnerFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Both a non-null value and a model are needed before any change, flag or undo step
            ' runs.
            If value Is Nothing = False AndAlso (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.PartnerFirstName
                ' --- Set Value ---
                If ChangePropertyValue(Of String)(ItemModel.PartnerFirstName, value, "PartnerFirstName") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("PartnerFirstName")
                    ' Refreshed because PartnerFirstName_Visible compares the name with "".
                    RaisePropertyChanged("PartnerFirstName_Visible")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of String)("PartnerFirstName", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property PartnerFirstName_Label() As String
        Get
            Dim label As String = ""
            ' Label key PartnerFirstName, fallback Partner First Name.
            If UserGetLabelDsc("PartnerFirstName", label) = False Then
                label = XperiosLanguage.GetLanguageString("PartnerFirstName", "Partner First Name")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property PartnerFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Hidden under Smart in Normal view when the name is blank or the
                            ' model is missing.
                            If PartnerFirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property PartnerFirstName_ToolTip() As String
        Get
            ' Shares the FirstName tooltip key and its Enter FirstName default with the moderator
            ' and teacher first-name fields.
            Dim toolTip As String = UserDefinedToolTip("FirstName")
            If toolTip = "" Then
                toolTip = "Enter FirstName"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Spelled PartnerLastname with a lowercase n, unlike the other surname properties; bindings
    ''' and the RaisePropertyChanged strings must use this exact spelling or notifications will not
    ''' reach them.
    ''' </summary>
    <VSEditor("tblContact", "PartnerLastname", MaxLength:=30)>
    Public Property PartnerLastname() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            ElseIf (ItemModel Is Nothing = False) Then
                Return ItemModel.PartnerLastname
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored; assign "" to blank the surname.
            If value Is Nothing = False AndAlso (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.PartnerLastname
                ' --- Set Value ---
                If ChangePropertyValue(Of String)(ItemModel.PartnerLastname, value, "PartnerLastname") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("PartnerLastname")
                    ' Refreshed because visibility under Smart in Normal view depends on whether
                    ' the surname is blank.
                    RaisePropertyChanged("PartnerLastname_Visible")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of String)("PartnerLastname", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property PartnerLastname_Label() As String
        Get
            Dim label As String = ""
            ' Label key PartnerLastname with fallback Partner Lastname, following the property's
            ' own spelling.
            If UserGetLabelDsc("PartnerLastname", label) = False Then
                label = XperiosLanguage.GetLanguageString("PartnerLastname", "Partner Lastname")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property PartnerLastname_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerLastname")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Under Smart in Normal view a missing or blank surname hides the
                            ' field.
                            If PartnerLastname = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property PartnerLastname_ToolTip() As String
        Get
            ' Uses the shared LastName tooltip key, not PartnerLastname, so it matches the other
            ' surname tooltips.
            Dim toolTip As String = UserDefinedToolTip("LastName")
            If toolTip = "" Then
                toolTip = "Enter LastName"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Override first; otherwise a present request date becomes two-digit day, UI-culture month
    ''' abbreviation and two-digit year, and an absent one gives "".
    ''' </summary>
    Public ReadOnly Property PartnerRequested_Formatted() As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue("PartnerRequested", formatted) = False Then
                If PartnerRequested.HasValue Then
                    formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerRequested)
                End If
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Partner request date with checkbox toggle; its setter refreshes value, formatted text and
    ''' visibility.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "PartnerRequested")>
    Public Property PartnerRequested() As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf (ItemModel Is Nothing = False) Then
                ' Empty in the model means Nothing here, so the formatted text is "" and the
                ' checkbox is unchecked.
                If ItemModel.PartnerRequested.HasValue = True Then
                    Return ItemModel.PartnerRequested
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As DateTime?)
            ' Nothing is accepted and clears the date; only the model's presence is required.
            If (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.PartnerRequested
                ' --- Set Value ---
                If ChangePropertyValue(Of DateTime?)(ItemModel.PartnerRequested, value, "PartnerRequested") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("PartnerRequested")
                    ' Keeps the derived display text in step with the stored date.
                    RaisePropertyChanged("PartnerRequested_Formatted")
                    RaisePropertyChanged("PartnerRequested_Visible")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of DateTime?)("PartnerRequested", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property PartnerRequested_Label() As String
        Get
            Dim label As String = ""
            ' Label key PartnerRequested, fallback Partner Requested.
            If UserGetLabelDsc("PartnerRequested", label) = False Then
                label = XperiosLanguage.GetLanguageString("PartnerRequested", "Partner Requested")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Checking stamps today's date, replacing any existing one, and unchecking clears the date.
    ''' </summary>
    Public Property PartnerRequested_IsChecked() As Boolean
        Get
            Return PartnerRequested.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' State before the change, stored as the undo value of PartnerRequested_IsChecked.
            Dim modified = PartnerRequested.HasValue
            If value = False Then
                PartnerRequested = Nothing
            Else
                ' Now.Date drops the time, so the stored value is midnight of today.
                PartnerRequested = Now.Date
            End If
            ' --- Update Flags ---
            RaisePropertyChanged("PartnerRequested_IsChecked")
            RaisePropertyChanged("PartnerRequested_Visible")
            ' --- Register Undo ---
            PropertyModified(Of Boolean)("PartnerRequested_IsChecked", modified, True)

        End Set
    End Property


    ''' <summary>
    ''' Shown under Smart in Normal view only when a request date is present.
    ''' </summary>
    Public ReadOnly Property PartnerRequested_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            If Not PartnerRequested.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property PartnerRequested_ToolTip() As String
        Get
            ' Tooltip key PartnerRequested, default Enter PartnerRequested.
            Dim toolTip As String = UserDefinedToolTip("PartnerRequested")
            If toolTip = "" Then
                toolTip = "Enter PartnerRequested"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Nullable Byte, unlike the moderator's non-nullable response, so this field can be empty and
    ''' has a checkbox toggle.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "PartnerResponse")>
    Public Property PartnerResponse() As Byte?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CByte(1)
            ElseIf (ItemModel Is Nothing = False) Then
                ' An empty model response comes back as Nothing, which makes
                ' PartnerResponse_IsChecked read False.
                If ItemModel.PartnerResponse.HasValue = True Then
                    Return ItemModel.PartnerResponse
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Byte?)
            ' Nothing is accepted and clears the response when a model is present.
            If (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.PartnerResponse
                ' --- Set Value ---
                If ChangePropertyValue(Of Byte?)(ItemModel.PartnerResponse, value, "PartnerResponse") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("PartnerResponse")
                    ' Raised with the value although PartnerResponse_Visible does not read it, so
                    ' the extra notification only re-evaluates the same result.
                    RaisePropertyChanged("PartnerResponse_Visible")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of Byte?)("PartnerResponse", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property PartnerResponse_Label() As String
        Get
            Dim label As String = ""
            ' Label key PartnerResponse, fallback Partner Response.
            If UserGetLabelDsc("PartnerResponse", label) = False Then
                label = XperiosLanguage.GetLanguageString("PartnerResponse", "Partner Response")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Reports whether a partner response is present; unchecking clears it, and the previous
    ''' checked state is recorded for undo.
    ''' </summary>
    Public Property PartnerResponse_IsChecked() As Boolean
        Get
            Return PartnerResponse.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Read before any change so the undo entry holds the state the user started from.
            Dim modified = PartnerResponse.HasValue
            ' When value is False the response goes through the full value setter, which flags the
            ' row modified and records the old Byte for undo.
            If value = False Then
                PartnerResponse = Nothing
            End If
            ' --- Update Flags ---
            RaisePropertyChanged("PartnerResponse_IsChecked")
            RaisePropertyChanged("PartnerResponse_Visible")
            ' --- Register Undo ---
            PropertyModified(Of Boolean)("PartnerResponse_IsChecked", modified, True)

        End Set
    End Property


    ''' <summary>
    ''' Smart has only Case Else here, so the response shows in every view mode under Show or Smart,
    ''' whatever its value.
    ''' </summary>
    Public ReadOnly Property PartnerResponse_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerResponse")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property PartnerResponse_ToolTip() As String
        Get
            ' Tooltip key PartnerResponse, default Enter PartnerResponse.
            Dim toolTip As String = UserDefinedToolTip("PartnerResponse")
            If toolTip = "" Then
                toolTip = "Enter PartnerResponse"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Formatted like the other dates: override first, then the UI-culture dd-MMM-yy pattern, or ""
    ''' when empty.
    ''' </summary>
    Public ReadOnly Property PartnerResponseDate_Formatted() As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue("PartnerResponseDate", formatted) = False Then
                If PartnerResponseDate.HasValue Then
                    formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PartnerResponseDate)
                End If
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Partner response date; its setter refreshes value, formatted text and visibility together.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "PartnerResponseDate")>
    Public Property PartnerResponseDate() As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf (ItemModel Is Nothing = False) Then
                ' An empty model date becomes Nothing, so the formatted text is "" and the
                ' checkbox reads False.
                If ItemModel.PartnerResponseDate.HasValue = True Then
                    Return ItemModel.PartnerResponseDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As DateTime?)
            ' Nothing clears the date; no other check is made on the incoming value.
            If (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.PartnerResponseDate
                ' --- Set Value ---
                If ChangePropertyValue(Of DateTime?)(ItemModel.PartnerResponseDate, value, "PartnerResponseDate") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("PartnerResponseDate")
                    ' The formatted text is derived on each read, so this notification is what
                    ' refreshes bound display text.
                    RaisePropertyChanged("PartnerResponseDate_Formatted")
                    RaisePropertyChanged("PartnerResponseDate_Visible")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of DateTime?)("PartnerResponseDate", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property PartnerResponseDate_Label() As String
        Get
            Dim label As String = ""
            ' Label key PartnerResponseDate, fallback Partner Response Date.
            If UserGetLabelDsc("PartnerResponseDate", label) = False Then
                label = XperiosLanguage.GetLanguageString("PartnerResponseDate", "Partner Response Date")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Checking sets today's date at midnight, replacing any date present; unchecking clears it.
    ''' </summary>
    Public Property PartnerResponseDate_IsChecked() As Boolean
        Get
            Return PartnerResponseDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Prior checked state, recorded for undo after the value setter has run.
            Dim modified = PartnerResponseDate.HasValue
            If value = False Then
                PartnerResponseDate = Nothing
            Else
                PartnerResponseDate = Now.Date
            End If
            ' --- Update Flags ---
            RaisePropertyChanged("PartnerResponseDate_IsChecked")
            RaisePropertyChanged("PartnerResponseDate_Visible")
            ' --- Register Undo ---
            PropertyModified(Of Boolean)("PartnerResponseDate_IsChecked", modified, True)

        End Set
    End Property


    ''' <summary>
    ''' Shown under Smart in Normal view only when a response date exists.
    ''' </summary>
    Public ReadOnly Property PartnerResponseDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerResponseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            If Not PartnerResponseDate.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property PartnerResponseDate_ToolTip() As String
        Get
            ' Tooltip key PartnerResponseDate, default Enter PartnerResponseDate.
            Dim toolTip As String = UserDefinedToolTip("PartnerResponseDate")
            If toolTip = "" Then
                toolTip = "Enter PartnerResponseDate"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Partner note limited by the attribute to 255 characters; changes raise only
    ''' PartnerResponseNote.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "PartnerResponseNote", MaxLength:=255)>
    Public Property PartnerResponseNote() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PartnerResponseNote Value)"
            ElseIf (ItemModel Is Nothing = False) Then
                Return ItemModel.PartnerResponseNote
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored, so the note can only be blanked with "".
            If value Is Nothing = False AndAlso (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.PartnerResponseNote
                ' --- Set Value ---
                If ChangePropertyValue(Of String)(ItemModel.PartnerResponseNote, value, "PartnerResponseNote") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("PartnerResponseNote")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of String)("PartnerResponseNote", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property PartnerResponseNote_Label() As String
        Get
            Dim label As String = ""
            ' Label key PartnerResponseNote, fallback Partner Response Note.
            If UserGetLabelDsc("PartnerResponseNote", label) = False Then
                label = XperiosLanguage.GetLanguageString("PartnerResponseNote", "Partner Response Note")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property PartnerResponseNote_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PartnerResponseNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Hidden under Smart in Normal view when the note is blank or the
                            ' model is missing.
                            If PartnerResponseNote = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property PartnerResponseNote_ToolTip() As String
        Get
            ' Tooltip key PartnerResponseNote, default Enter PartnerResponseNote.
            Dim toolTip As String = UserDefinedToolTip("PartnerResponseNote")
            If toolTip = "" Then
                toolTip = "Enter PartnerResponseNote"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Teacher first name limited by the attribute to 30 characters; its setter raises only
    ''' TeacherFirstName.
    ''' </summary>
    <VSEditor("tblContact", "TeacherFirstName", MaxLength:=30)>
    Public Property TeacherFirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            ElseIf (ItemModel Is Nothing = False) Then
                Return ItemModel.TeacherFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Needs both a non-null value and a model; otherwise the assignment is silently
            ' dropped.
            If value Is Nothing = False AndAlso (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.TeacherFirstName
                ' --- Set Value ---
                If ChangePropertyValue(Of String)(ItemModel.TeacherFirstName, value, "TeacherFirstName") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("TeacherFirstName")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of String)("TeacherFirstName", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property TeacherFirstName_Label() As String
        Get
            Dim label As String = ""
            ' Label key TeacherFirstName, fallback Teacher First Name.
            If UserGetLabelDsc("TeacherFirstName", label) = False Then
                label = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property TeacherFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Under Smart in Normal view a blank or missing first name hides the
                            ' field.
                            If TeacherFirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property TeacherFirstName_ToolTip() As String
        Get
            ' Shares the FirstName tooltip key with the moderator and partner first-name fields.
            Dim toolTip As String = UserDefinedToolTip("FirstName")
            If toolTip = "" Then
                toolTip = "Enter FirstName"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable key, so there is no checkbox toggle; visibility ignores its value and the
    ''' setter raises only TeacherID.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "TeacherID")>
    Public Property TeacherID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel Is Nothing = False) Then
                Return ItemModel.TeacherID
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' Same setter order as the other fields: old value, ChangePropertyValue, modified
            ' flags, undo.
            If (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.TeacherID
                ' --- Set Value ---
                If ChangePropertyValue(Of Guid)(ItemModel.TeacherID, value, "TeacherID") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("TeacherID")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of Guid)("TeacherID", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property TeacherID_Label() As String
        Get
            Dim label As String = ""
            ' Label key TeacherID, fallback Teacher ID.
            If UserGetLabelDsc("TeacherID", label) = False Then
                label = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return label
        End Get
    End Property


    ''' <summary>
    ''' Smart has only Case Else, so the key shows in every view mode unless the hook returns Hide
    ''' or an unknown value.
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property TeacherID_ToolTip() As String
        Get
            ' Tooltip key TeacherID, default Enter TeacherID.
            Dim toolTip As String = UserDefinedToolTip("TeacherID")
            If toolTip = "" Then
                toolTip = "Enter TeacherID"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Teacher surname limited by the attribute to 30 characters; its setter raises only
    ''' TeacherLastName.
    ''' </summary>
    <VSEditor("tblContact", "TeacherLastName", MaxLength:=30)>
    Public Property TeacherLastName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            ElseIf (ItemModel Is Nothing = False) Then
                Return ItemModel.TeacherLastName
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored, so the surname can only be cleared with "".
            If value Is Nothing = False AndAlso (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.TeacherLastName
                ' --- Set Value ---
                If ChangePropertyValue(Of String)(ItemModel.TeacherLastName, value, "TeacherLastName") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("TeacherLastName")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of String)("TeacherLastName", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property TeacherLastName_Label() As String
        Get
            Dim label As String = ""
            ' Label key TeacherLastName, fallback Teacher Last Name.
            If UserGetLabelDsc("TeacherLastName", label) = False Then
                label = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property TeacherLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Hidden under Smart in Normal view when blank or when no model is
                            ' attached.
                            If TeacherLastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property TeacherLastName_ToolTip() As String
        Get
            ' Shares the LastName tooltip key with the moderator and partner surname fields.
            Dim toolTip As String = UserDefinedToolTip("LastName")
            If toolTip = "" Then
                toolTip = "Enter LastName"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable key of the row's assignment; no checkbox toggle, and visibility does not depend
    ''' on it.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "VisionAssignment")>
    Public Property VisionAssignment() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel Is Nothing = False) Then
                Return ItemModel.VisionAssignment
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' With no model the assignment is dropped, leaving the flags and undo history
            ' untouched.
            If (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.VisionAssignment
                ' --- Set Value ---
                If ChangePropertyValue(Of Guid)(ItemModel.VisionAssignment, value, "VisionAssignment") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("VisionAssignment")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of Guid)("VisionAssignment", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property VisionAssignment_Label() As String
        Get
            Dim label As String = ""
            ' Label key VisionAssignment, fallback Vision Assignment.
            If UserGetLabelDsc("VisionAssignment", label) = False Then
                label = XperiosLanguage.GetLanguageString("VisionAssignment", "Vision Assignment")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property VisionAssignment_Visible() As Boolean
        Get
            ' Shown under Show or Smart in every view mode, since the Smart branch has only Case
            ' Else.
            Select Case UserCodeCheckVisibility("VisionAssignment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property VisionAssignment_ToolTip() As String
        Get
            ' Tooltip key VisionAssignment, default Enter VisionAssignment.
            Dim toolTip As String = UserDefinedToolTip("VisionAssignment")
            If toolTip = "" Then
                toolTip = "Enter VisionAssignment"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable period key; like the other Guid keys it has no checkbox toggle and no
    ''' value-based visibility.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "VisionPeriod")>
    Public Property VisionPeriod() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel Is Nothing = False) Then
                Return ItemModel.VisionPeriod
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' Standard setter order; the parent collection is flagged only when Attached is True.
            If (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.VisionPeriod
                ' --- Set Value ---
                If ChangePropertyValue(Of Guid)(ItemModel.VisionPeriod, value, "VisionPeriod") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("VisionPeriod")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of Guid)("VisionPeriod", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property VisionPeriod_Label() As String
        Get
            Dim label As String = ""
            ' Label key VisionPeriod, fallback Vision Period.
            If UserGetLabelDsc("VisionPeriod", label) = False Then
                label = XperiosLanguage.GetLanguageString("VisionPeriod", "Vision Period")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property VisionPeriod_Visible() As Boolean
        Get
            ' Visible under Show or Smart in every view mode; only Hide or an unknown value hides
            ' it.
            Select Case UserCodeCheckVisibility("VisionPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property VisionPeriod_ToolTip() As String
        Get
            ' Tooltip key VisionPeriod, default Enter VisionPeriod.
            Dim toolTip As String = UserDefinedToolTip("VisionPeriod")
            If toolTip = "" Then
                toolTip = "Enter VisionPeriod"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Period description text limited by the attribute to 358 characters; its setter raises only
    ''' VisionPeriodDsc.
    ''' </summary>
    <VSEditor("", "VisionPeriodDsc", MaxLength:=358)>
    Public Property VisionPeriodDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VisionPeriodDsc Value)"
            ElseIf (ItemModel Is Nothing = False) Then
                Return ItemModel.VisionPeriodDsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored; the description changes only for a non-null string with a model
            ' present.
            If value Is Nothing = False AndAlso (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.VisionPeriodDsc
                ' --- Set Value ---
                If ChangePropertyValue(Of String)(ItemModel.VisionPeriodDsc, value, "VisionPeriodDsc") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("VisionPeriodDsc")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of String)("VisionPeriodDsc", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Falls back to the same text as VisionPeriod_Label, so the two fields show the same default
    ''' label and can be told apart only through their override keys.
    ''' </summary>
    Public ReadOnly Property VisionPeriodDsc_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("VisionPeriodDsc", label) = False Then
                label = XperiosLanguage.GetLanguageString("VisionPeriodDsc", "Vision Period")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property VisionPeriodDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionPeriodDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Hidden under Smart in Normal view when the description is blank or
                            ' missing.
                            If VisionPeriodDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property VisionPeriodDsc_ToolTip() As String
        Get
            ' Tooltip key VisionPeriodDsc, default Enter VisionPeriodDsc.
            Dim toolTip As String = UserDefinedToolTip("VisionPeriodDsc")
            If toolTip = "" Then
                toolTip = "Enter VisionPeriodDsc"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable workflow key; visibility never depends on its value, so the setter raises only
    ''' VisionWorkflow.
    ''' </summary>
    <VSEditor("tblVisionAssignment", "VisionWorkflow")>
    Public Property VisionWorkflow() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel Is Nothing = False) Then
                Return ItemModel.VisionWorkflow
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' Standard setter order: old value, ChangePropertyValue, modified flags, then undo
            ' with the old key.
            If (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.VisionWorkflow
                ' --- Set Value ---
                If ChangePropertyValue(Of Guid)(ItemModel.VisionWorkflow, value, "VisionWorkflow") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("VisionWorkflow")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of Guid)("VisionWorkflow", oldValue, True)
            End If
        End Set
    End Property


    Public ReadOnly Property VisionWorkflow_Label() As String
        Get
            Dim label As String = ""
            ' Label key VisionWorkflow, fallback Vision Workflow.
            If UserGetLabelDsc("VisionWorkflow", label) = False Then
                label = XperiosLanguage.GetLanguageString("VisionWorkflow", "Vision Workflow")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property VisionWorkflow_Visible() As Boolean
        Get
            ' Shown under Show or Smart in every view mode.
            Select Case UserCodeCheckVisibility("VisionWorkflow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property VisionWorkflow_ToolTip() As String
        Get
            ' Tooltip key VisionWorkflow, default Enter VisionWorkflow.
            Dim toolTip As String = UserDefinedToolTip("VisionWorkflow")
            If toolTip = "" Then
                toolTip = "Enter VisionWorkflow"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Workflow description limited by the attribute to 100 characters and tied to
    ''' tblVisionWorkflow rather than tblVisionAssignment.
    ''' </summary>
    <VSEditor("tblVisionWorkflow", "VisionWorkflowDsc", MaxLength:=100)>
    Public Property VisionWorkflowDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VisionWorkflowDsc Value)"
            ElseIf (ItemModel Is Nothing = False) Then
                Return ItemModel.VisionWorkflowDsc
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored, so only a non-null string changes the description.
            If value Is Nothing = False AndAlso (ItemModel Is Nothing = False) Then
                ' --- Get Old Value ---
                Dim oldValue = ItemModel.VisionWorkflowDsc
                ' --- Set Value ---
                If ChangePropertyValue(Of String)(ItemModel.VisionWorkflowDsc, value, "VisionWorkflowDsc") = True Then
                    ' --- Update Flags ---
                    RaisePropertyChanged("VisionWorkflowDsc")
                End If
                ' --- Update Flags ---
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' --- Register Undo ---
                PropertyModified(Of String)("VisionWorkflowDsc", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shares its fallback text with VisionWorkflow_Label; only the override key VisionWorkflowDsc
    ''' tells the two labels apart.
    ''' </summary>
    Public ReadOnly Property VisionWorkflowDsc_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("VisionWorkflowDsc", label) = False Then
                label = XperiosLanguage.GetLanguageString("VisionWorkflowDsc", "Vision Workflow")
            End If
            Return label
        End Get
    End Property


    Public ReadOnly Property VisionWorkflowDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionWorkflowDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' Under Smart in Normal view a blank or missing description hides the
                            ' field.
                            If VisionWorkflowDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property VisionWorkflowDsc_ToolTip() As String
        Get
            ' Tooltip key VisionWorkflowDsc, default Enter VisionWorkflowDsc.
            Dim toolTip As String = UserDefinedToolTip("VisionWorkflowDsc")
            If toolTip = "" Then
                toolTip = "Enter VisionWorkflowDsc"
            End If
            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Passes the collection's updateable parent through to the item, giving Nothing instead of an
    ''' exception when no collection is set, as on the design-mode path.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same pass-through for the container parent, with the same Nothing result when the item has
    ''' no collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ' --- New ---

    Public Sub New(ByVal ParentCollection As VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModelCollection, ByVal Attach As Boolean)
        ' The base constructor runs before any parent wiring, so it cannot see ParentCollection or
        ' Attached.
        MyBase.New()

        ' In design mode the item keeps no parent and stays detached, so setters never reach
        ' ParentCollection.Modified and ParentCollection reads Nothing.
        If Bootstrapper.IsDesignMode = False Then
            ' Must be set before the Attach test, because the Me.ParentCollection used to add the
            ' item reads this base member.
            ParentListCollection = ParentCollection
            Attached = Attach
            If Attach = True Then
                ' An attached item adds itself to the collection's VmList, so creating it with
                ' Attach True is enough to list it; with Attach False the caller has to place it.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' The same type description is given to every instance, whether attached or not and in
        ' design mode as well.
        ItemTypeDsc = "VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflows"

        ' --- Initialise ---
        InitialiseViewModel()
        ' Runs after the parent, Attached and ItemTypeDsc are in place, so both initialisation
        ' calls see the final wiring.
        DefineMenuToolBar()
    End Sub

    ' This one is only used by the designer,
    Public Shared ReadOnly Property VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel_DesignMode() As VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel
        Get
            ' Built with Attach True, but the constructor in design mode skips the parent and
            ' attachment steps, so this item stays outside the new collection.
            Dim dmodel As New VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModel(New VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowViewModelCollection(), True)
            ' A fresh empty model gives the item a non-null ItemModel, although in design mode the
            ' getters return their literals before reading it.
            Dim mdlModel As New VisionAssignment_Select_VisionAssignmentByPeriodVisionWorkflowModel()
            ' Assigned through the base member, which is what ItemModel reads and writes as well.
            dmodel.ItemModelBase = mdlModel
            Return dmodel
        End Get
    End Property

End Class
