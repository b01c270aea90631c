' Exposes the columns of an application line record as bindable view-model properties, each backed
' by the member of ItemModel with the same name. Every data property follows one pattern: the
' getter returns a fixed designer value in design mode, the model value when a model is present,
' and Nothing otherwise. The setter writes through ChangePropertyValue, raises change
' notifications, marks the model, this object and any attached parent collection as modified, and
' passes the prior value to PropertyModified. The _Label, _Visible, _ToolTip, _IsChecked and
' _Formatted companions derive display state from user-defined overrides, language strings,
' ViewMode and the current value.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

#Region "Properties"

    ''' <summary>
    ''' The VSEditor attribute pairs this property with the PrerequisiteResult column of
    ''' tblApplicationLine. Every editable property below carries the same kind of table and column
    ''' pairing.
    ''' </summary>
    <VSEditor("tblApplicationLine", "PrerequisiteResult")>
    Public Property PrerequisiteResult As Boolean
        Get
            ' Design mode has no model, so a fixed value lets the designer render the field
            ' without touching ItemModel.
            If (Bootstrapper.IsDesignMode) Then
                Return False
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.PrerequisiteResult
            Else
                ' Returning Nothing from a Boolean property yields False in VB, so a line with no
                ' model reads the same as an unset flag.
                Return Nothing
            End If
        End Get

        Set
            ' With no model there is nothing to write or mark, so the whole setter is skipped and
            ' no notification or PropertyModified call happens.
            If ItemModel Is Nothing Then Exit Property

            ' This is captured before ChangePropertyValue writes the model, so PropertyModified
            ' below receives the value as it was before this assignment.
            Dim oldValue As Boolean = ItemModel.PrerequisiteResult

            ' The PrerequisiteResult notification fires only when ChangePropertyValue returns
            ' True; otherwise bindings are not told to refresh.
            If ChangePropertyValue(ItemModel.PrerequisiteResult, Value, NameOf(PrerequisiteResult)) Then
                RaisePropertyChanged(NameOf(PrerequisiteResult))
            End If

            ' This marking step and the ones after it run whether or not the value changed, so any
            ' assignment through this setter leaves the line flagged as modified.
            ItemModel.MarkAsModified()

            ' A line that is attached also flags its ParentCollection, so the collection reports
            ' pending changes along with the line.
            If (Attached) Then
                ParentCollection.Modified = True
            End If

            Modified = True
            ' The property name and the value captured before the write go to PropertyModified;
            ' every call in this file passes True as the last argument.
            PropertyModified(NameOf(PrerequisiteResult), oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The label comes from UserGetLabelDsc when it returns True and fills userLabel. Otherwise
    ''' XperiosLanguage is asked for the string keyed by the property name, with the English text as
    ''' the fallback.
    ''' </summary>
    Public ReadOnly Property PrerequisiteResult_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc(NameOf(PrerequisiteResult), userLabel) Then
                Return XperiosLanguage.GetLanguageString(NameOf(PrerequisiteResult), "Prerequisite Result")
            Else
                Return userLabel
            End If
        End Get

    End Property

    Public ReadOnly Property PrerequisiteResult_Visible As Boolean
        Get
            ' Visibility starts from the user-code check for this field. In the Optional case this
            ' Boolean shows in every ViewMode, because both inner branches return True.
            Select Case (UserCodeCheckVisibility(NameOf(PrerequisiteResult)))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get

    End Property

    ''' <summary>
    ''' Returns the user-defined tooltip. VB string comparison treats Nothing as equal to "", so
    ''' when no tooltip is defined callers get "" rather than Nothing.
    ''' </summary>
    Public ReadOnly Property PrerequisiteResult_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip(NameOf(PrerequisiteResult))
            If userToolTip = "" Then
                Return ""
            Else
                Return userToolTip
            End If
        End Get

    End Property

    ''' <summary>
    ''' MaxLength:=30 is declared on the attribute only; the setter below stores whatever
    ''' non-Nothing string it is given without checking its length.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Pronouns", MaxLength:=30)>
    Public Property Pronouns As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' Placeholder text lets the designer show a visible value in place of real data.
                Return "(Pronouns Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.Pronouns
            Else
                Return Nothing
            End If
        End Get

        Set
            ' A Nothing assignment is ignored entirely, so a binding cannot clear Pronouns to
            ' Nothing. Assigning "" passes this check and is stored.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim oldValue As String = ItemModel.Pronouns

            ' The Pronouns notification depends on ChangePropertyValue reporting a change, while
            ' the marking steps after this block always run.
            If ChangePropertyValue(ItemModel.Pronouns, Value, NameOf(Pronouns)) Then
                RaisePropertyChanged(NameOf(Pronouns))
            End If

            ItemModel.MarkAsModified()

            If (Attached) Then
                ' This propagates the modified flag to the owning collection only while the line
                ' is attached.
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified(NameOf(Pronouns), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Pronouns_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc(NameOf(Pronouns), userLabel) Then
                ' The language key is the property name "Pronouns", and the default text is
                ' identical to it.
                Return XperiosLanguage.GetLanguageString(NameOf(Pronouns), "Pronouns")
            Else
                Return userLabel
            End If
        End Get

    End Property

    Public ReadOnly Property Pronouns_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility(NameOf(Pronouns)))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an empty value hides the field. Because Nothing = "" is
                            ' True in VB, a Pronouns of Nothing, as happens when there is no
                            ' model, hides it too; any non-empty text shows it.
                            If Pronouns = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            ' In modes other than View the field shows even when empty, so it can
                            ' be filled in.
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get

    End Property

    Public ReadOnly Property Pronouns_ToolTip As String
        Get
            ' This follows the same pattern as the other tooltips: a Nothing result from
            ' UserDefinedToolTip is returned as "".
            Dim userToolTip As String = UserDefinedToolTip(NameOf(Pronouns))
            If userToolTip = "" Then
                Return ""
            Else
                Return userToolTip
            End If
        End Get

    End Property

    ''' <summary>
    ''' This is a nullable Guid, so the link can be absent. HasValue drives PupilID_IsChecked and
    ''' View-mode visibility.
    ''' </summary>
    <VSEditor("tblApplicationLine", "PupilID")>
    Public Property PupilID As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                ' The getter unwraps the model's value when present and returns Nothing when it is
                ' unset or there is no model, so callers see HasValue False in both cases.
                If ItemModel.PupilID.HasValue Then
                    Return ItemModel.PupilID.Value
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get

        Set
            ' Unlike the string setters, there is no Nothing check here, so assigning Nothing
            ' clears the model's PupilID.
            If ItemModel Is Nothing Then Exit Property

            Dim oldValue As Guid? = ItemModel.PupilID

            ' A change also re-raises PupilID_Visible, because View-mode visibility depends on
            ' HasValue. It also re-raises the PupilID_PupilLK name, so anything bound to that name
            ' re-reads after the Guid changes.
            If ChangePropertyValue(ItemModel.PupilID, Value, NameOf(PupilID)) Then
                RaisePropertyChanged(NameOf(PupilID))
                RaisePropertyChanged(NameOf(PupilID_Visible))
                RaisePropertyChanged("PupilID_PupilLK")
            End If

            ItemModel.MarkAsModified()

            If (Attached) Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified(NameOf(PupilID), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID), userLabel) Then
                Return XperiosLanguage.GetLanguageString(NameOf(PupilID), "Pupil ID")
            Else
                Return userLabel
            End If
        End Get

    End Property

    ''' <summary>
    ''' This checkbox companion reads True exactly when PupilID holds a value.
    ''' </summary>
    Public Property PupilID_IsChecked As Boolean
        Get
            Return PupilID.HasValue
        End Get
        Set(value As Boolean)
            ' oldFlag records the HasValue state before any clearing, for the PropertyModified
            ' call at the end.
            Dim oldFlag As Boolean = PupilID.HasValue

            ' Only unchecking affects data: False clears PupilID through its setter, which runs
            ' the full modification path. True leaves PupilID as it is, so the getter keeps
            ' returning False until a Guid is assigned.
            If value = False Then
                PupilID = Nothing
            End If

            ' These notifications and the PropertyModified call run on every assignment, whether
            ' or not the checked state actually changed.
            RaisePropertyChanged(NameOf(PupilID_IsChecked))
            RaisePropertyChanged(NameOf(PupilID_Visible))
            PropertyModified(NameOf(PupilID_IsChecked), oldFlag, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility(NameOf(PupilID)))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an unset PupilID hides the field; other modes show it
                            ' regardless.
                            If Not PupilID.HasValue Then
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

    Public ReadOnly Property PupilID_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip(NameOf(PupilID))
            If userToolTip = "" Then
                Return ""
            Else
                Return userToolTip
            End If
        End Get

    End Property

    ''' <summary>
    ''' MaxLength:=10000 is declared on the attribute only; the setter does not enforce it.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Reason", MaxLength:=10000)>
    Public Property Reason As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return "(Reason Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.Reason
            Else
                Return Nothing
            End If
        End Get

        Set
            ' As with Pronouns, a Nothing assignment is dropped, so Reason can be emptied with ""
            ' but not set to Nothing through this property.
            If Value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            ' The prior text is kept for PropertyModified before the model is overwritten.
            Dim oldValue As String = ItemModel.Reason

            If ChangePropertyValue(ItemModel.Reason, Value, NameOf(Reason)) Then
                RaisePropertyChanged(NameOf(Reason))
            End If

            ItemModel.MarkAsModified()

            If (Attached) Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified(NameOf(Reason), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Reason_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc(NameOf(Reason), userLabel) Then
                Return XperiosLanguage.GetLanguageString(NameOf(Reason), "Reason")
            Else
                Return userLabel
            End If
        End Get

    End Property

    Public ReadOnly Property Reason_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility(NameOf(Reason)))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty Reason, or Nothing when there is no model, hides the field
                            ' in View mode; edit modes always show it.
                            If Reason = "" Then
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

    Public ReadOnly Property Reason_ToolTip As String
        Get
            ' A Nothing tooltip from UserDefinedToolTip comes back as "" here as well.
            Dim userToolTip As String = UserDefinedToolTip(NameOf(Reason))
            If userToolTip = "" Then
                Return ""
            Else
                Return userToolTip
            End If
        End Get

    End Property

    ''' <summary>
    ''' This is a nullable Guid, like PupilID. Remission_IsChecked and View-mode visibility both
    ''' depend on HasValue.
    ''' </summary>
    <VSEditor("tblApplicationLine", "Remission")>
    Public Property Remission As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                If ItemModel.Remission.HasValue Then
                    Return ItemModel.Remission.Value
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get

        Set
            ' No Nothing guard is applied, so Nothing clears the model's Remission.
            If ItemModel Is Nothing Then Exit Property

            Dim oldValue As Guid? = ItemModel.Remission

            ' A change also refreshes Remission_Visible, since View-mode visibility follows
            ' whether a value is set.
            If ChangePropertyValue(ItemModel.Remission, Value, NameOf(Remission)) Then
                RaisePropertyChanged(NameOf(Remission))
                RaisePropertyChanged(NameOf(Remission_Visible))
            End If

            ItemModel.MarkAsModified()

            If (Attached) Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified(NameOf(Remission), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Remission_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc(NameOf(Remission), userLabel) Then
                Return XperiosLanguage.GetLanguageString(NameOf(Remission), "Remission")
            Else
                Return userLabel
            End If
        End Get

    End Property

    ''' <summary>
    ''' This reads True only while Remission holds a value.
    ''' </summary>
    Public Property Remission_IsChecked As Boolean
        Get
            Return Remission.HasValue
        End Get
        Set(value As Boolean)
            Dim oldFlag As Boolean = Remission.HasValue

            ' Setting False clears Remission through its setter, which marks the line modified.
            ' Setting True stores nothing, so the flag stays False until Remission is assigned.
            If value = False Then
                Remission = Nothing
            End If

            ' Both the flag and the visibility are re-raised, and PropertyModified runs even when
            ' the flag did not change.
            RaisePropertyChanged(NameOf(Remission_IsChecked))
            RaisePropertyChanged(NameOf(Remission_Visible))
            PropertyModified(NameOf(Remission_IsChecked), oldFlag, True)
        End Set
    End Property

    Public ReadOnly Property Remission_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility(NameOf(Remission)))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field is hidden when Remission has no value.
                            If Not Remission.HasValue Then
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

    Public ReadOnly Property Remission_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip(NameOf(Remission))
            If userToolTip = "" Then
                Return ""
            Else
                Return userToolTip
            End If
        End Get

    End Property

    ''' <summary>
    ''' When UserGetFormattedValue returns False, the amount is formatted with the standard "c"
    ''' currency format under the current culture; for example, 1234.5 under en-US gives
    ''' "$1,234.50". Otherwise whatever text it placed in userFormatted is returned.
    ''' </summary>
    Public ReadOnly Property RemissionAmt_Formatted As String
        Get
            Dim userFormatted As String = ""
            If Not UserGetFormattedValue(NameOf(RemissionAmt), userFormatted) Then
                Return String.Format("{0:c}", RemissionAmt)
            End If
            Return userFormatted
        End Get
    End Property

    <VSEditor("tblApplicationLine", "RemissionAmt")>
    Public Property RemissionAmt As Decimal
        Get
            ' In design mode 1D is returned, so the designer has a non-zero amount to show and
            ' format.
            If (Bootstrapper.IsDesignMode) Then
                Return 1D
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.RemissionAmt
            Else
                ' Nothing converted to Decimal is 0D, so a line with no model reads as a zero
                ' amount.
                Return Nothing
            End If
        End Get

        Set
            If ItemModel Is Nothing Then Exit Property

            Dim oldValue As Decimal = ItemModel.RemissionAmt

            ' RemissionAmt_Formatted is derived from this amount, so it is re-raised whenever the
            ' amount changes.
            If ChangePropertyValue(ItemModel.RemissionAmt, Value, NameOf(RemissionAmt)) Then
                RaisePropertyChanged(NameOf(RemissionAmt))
                RaisePropertyChanged(NameOf(RemissionAmt_Formatted))
            End If

            ItemModel.MarkAsModified()

            If (Attached) Then
                ParentCollection.Modified = True
            End If

            Modified = True
            ' The decimal captured before the write is what PropertyModified sees as the old
            ' value.
            PropertyModified(NameOf(RemissionAmt), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property RemissionAmt_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc(NameOf(RemissionAmt), userLabel) Then
                Return XperiosLanguage.GetLanguageString(NameOf(RemissionAmt), "Remission Amt")
            Else
                Return userLabel
            End If
        End Get

    End Property

    Public ReadOnly Property RemissionAmt_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility(NameOf(RemissionAmt)))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a zero amount hides the field. A missing model reads as
                            ' 0D, so it hides the field too, while any non-zero amount, negative
                            ' included, shows it.
                            If RemissionAmt = 0D Then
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

    Public ReadOnly Property RemissionAmt_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip(NameOf(RemissionAmt))
            If userToolTip = "" Then
                Return ""
            Else
                Return userToolTip
            End If
        End Get

    End Property

    ''' <summary>
    ''' This is another nullable Guid that follows the PupilID pattern; HasValue feeds
    ''' RemissionEvidence_IsChecked and View-mode visibility.
    ''' </summary>
    <VSEditor("tblApplicationLine", "RemissionEvidence")>
    Public Property RemissionEvidence As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                If ItemModel.RemissionEvidence.HasValue Then
                    Return ItemModel.RemissionEvidence.Value
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get

        Set
            If ItemModel Is Nothing Then Exit Property

            Dim oldValue As Guid? = ItemModel.RemissionEvidence

            ' A change also refreshes RemissionEvidence_Visible, since that visibility depends on
            ' HasValue.
            If ChangePropertyValue(ItemModel.RemissionEvidence, Value, NameOf(RemissionEvidence)) Then
                RaisePropertyChanged(NameOf(RemissionEvidence))
                RaisePropertyChanged(NameOf(RemissionEvidence_Visible))
            End If

            ItemModel.MarkAsModified()

            If (Attached) Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified(NameOf(RemissionEvidence), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property RemissionEvidence_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc(NameOf(RemissionEvidence), userLabel) Then
                Return XperiosLanguage.GetLanguageString(NameOf(RemissionEvidence), "Remission Evidence")
            Else
                Return userLabel
            End If
        End Get

    End Property

    ''' <summary>
    ''' This reads True only while RemissionEvidence holds a value.
    ''' </summary>
    Public Property RemissionEvidence_IsChecked As Boolean
        Get
            Return RemissionEvidence.HasValue
        End Get
        Set(value As Boolean)
            Dim oldFlag As Boolean = RemissionEvidence.HasValue

            ' Unchecking clears RemissionEvidence through its setter, with the full modification
            ' path. Checking alone stores nothing.
            If value = False Then
                RemissionEvidence = Nothing
            End If

            RaisePropertyChanged(NameOf(RemissionEvidence_IsChecked))
            RaisePropertyChanged(NameOf(RemissionEvidence_Visible))
            PropertyModified(NameOf(RemissionEvidence_IsChecked), oldFlag, True)
        End Set
    End Property

    Public ReadOnly Property RemissionEvidence_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility(NameOf(RemissionEvidence)))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an unset RemissionEvidence hides the field; other modes
                            ' show it.
                            If Not RemissionEvidence.HasValue Then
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

    Public ReadOnly Property RemissionEvidence_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip(NameOf(RemissionEvidence))
            If userToolTip = "" Then
                Return ""
            Else
                Return userToolTip
            End If
        End Get

    End Property

    ''' <summary>
    ''' This is a plain Boolean backed by the RequestExperience column; it has no IsChecked
    ''' companion because it cannot be unset.
    ''' </summary>
    <VSEditor("tblApplicationLine", "RequestExperience")>
    Public Property RequestExperience As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return False
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.RequestExperience
            Else
                ' Nothing becomes False for a Boolean, so no model reads as an unchecked flag.
                Return Nothing
            End If
        End Get

        Set
            ' The only guard is a missing model; any Boolean assignment is written, and the line
            ' is marked modified.
            If ItemModel Is Nothing Then Exit Property

            Dim oldValue As Boolean = ItemModel.RequestExperience

            If ChangePropertyValue(ItemModel.RequestExperience, Value, NameOf(RequestExperience)) Then
                RaisePropertyChanged(NameOf(RequestExperience))
            End If

            ItemModel.MarkAsModified()

            If (Attached) Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified(NameOf(RequestExperience), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property RequestExperience_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc(NameOf(RequestExperience), userLabel) Then
                Return XperiosLanguage.GetLanguageString(NameOf(RequestExperience), "Request Experience")
            Else
                Return userLabel
            End If
        End Get

    End Property

    Public ReadOnly Property RequestExperience_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility(NameOf(RequestExperience)))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional
                    ' In the Optional case both branches return True, so this Boolean shows in
                    ' View mode even when False.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get

    End Property

    Public ReadOnly Property RequestExperience_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip(NameOf(RequestExperience))
            If userToolTip = "" Then
                Return ""
            Else
                Return userToolTip
            End If
        End Get

    End Property

    ''' <summary>
    ''' This is a three-state value: True, False, or Nothing for unset. IsChecked and the setter
    ''' treat Nothing as distinct from False.
    ''' </summary>
    <VSEditor("tblApplicationLine", "RequestReason")>
    Public Property RequestReason As Boolean?
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' In design mode False is returned, which has a value, so RequestReason_IsChecked
                ' reads True in the designer.
                Return False
            ElseIf (ItemModel IsNot Nothing) Then
                If ItemModel.RequestReason.HasValue Then
                    Return ItemModel.RequestReason.Value
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get

        Set
            If ItemModel Is Nothing Then Exit Property

            Dim oldValue As Boolean? = ItemModel.RequestReason

            ' A change also re-raises RequestReason_Visible alongside the value itself.
            If ChangePropertyValue(ItemModel.RequestReason, Value, NameOf(RequestReason)) Then
                RaisePropertyChanged(NameOf(RequestReason))
                RaisePropertyChanged(NameOf(RequestReason_Visible))
            End If

            ItemModel.MarkAsModified()

            If (Attached) Then
                ParentCollection.Modified = True
            End If

            Modified = True
            PropertyModified(NameOf(RequestReason), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property RequestReason_Label As String
        Get
            Dim userLabel As String = ""
            If Not UserGetLabelDsc(NameOf(RequestReason), userLabel) Then
                Return XperiosLanguage.GetLanguageString(NameOf(RequestReason), "Request Reason")
            Else
                Return userLabel
            End If
        End Get

    End Property

    ''' <summary>
    ''' This tests HasValue, not the Boolean, so a stored False still counts as checked. For
    ''' example, RequestReason = False gives True here, and Nothing gives False.
    ''' </summary>
    Public Property RequestReason_IsChecked As Boolean
        Get
            Return RequestReason.HasValue
        End Get
        Set(value As Boolean)
            Dim oldFlag As Boolean = RequestReason.HasValue

            ' Unchecking resets RequestReason to Nothing through its setter. Checking leaves it as
            ' it is, so it stays unset until True or False is assigned.
            If value = False Then
                RequestReason = Nothing
            End If

            RaisePropertyChanged(NameOf(RequestReason_IsChecked))
            RaisePropertyChanged(NameOf(RequestReason_Visible))
            PropertyModified(NameOf(RequestReason_IsChecked), oldFlag, True)
        End Set
    End Property

    Public ReadOnly Property RequestReason_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility(NameOf(RequestReason)))
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional
                    ' Unlike the nullable Guid fields, View mode does not hide an unset
                    ' RequestReason: both branches return True.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get

    End Property

    Public ReadOnly Property RequestReason_ToolTip As String
        Get
            Dim userToolTip As String = UserDefinedToolTip(NameOf(RequestReason))
            If userToolTip = "" Then
                Return ""
            Else
                Return userToolTip
            End If
        End Get

    End Property

    ''' <summary>
    ''' This is a nullable Guid, and HasValue drives its View-mode visibility as with the other Guid
    ''' fields.
    ''' </summary>
    <VSEditor("tblApplicationLine", "ResourceGroup")>
    Public Property ResourceGroup As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                If ItemModel.ResourceGroup.HasValue Then
                    Return ItemModel.ResourceGroup.Value
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get

        Set
            ' A missing model skips the write, so Nothing is written only when a model exists, and
            ' it clears the stored group.
            If ItemModel Is Nothing Then Exit Property

            Dim oldValue As Guid? = ItemModel.ResourceGroup

            If ChangePropertyValue(ItemModel.ResourceGroup, Value, NameOf(ResourceGroup)) Then
                RaisePropertyChanged(NameOf(ResourceGroup))
                ' A change re-raises the visibility, which depends on HasValue, and also
                ' ResourceGroup_ResourceGroupLK, so anything bound to it re-reads for the new
                ' Guid.
                RaisePropertyChanged(NameOf(ResourceGroup_Visible))
                RaisePropertyChanged(NameOf(ResourceGroup_ResourceGroupLK))
            End If

            ItemModel.MarkAsModified()

            If (Attached) Then
                ParentCollection.Modified = True
            End If

            Modified = True
            ' The old nullable Guid, possibly Nothing, goes to PropertyModified with the property
            ' name.
            PropertyModified(NameOf(ResourceGroup), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim userLabel As String = ""
            ' This follows the shared label rule: a user-defined label wins, otherwise the
            ' language lookup is keyed by "ResourceGroup" with "Resource Group" as the fallback.
            If Not UserGetLabelDsc(NameOf(ResourceGroup), userLabel) Then
                Return XperiosLanguage.GetLanguageString(NameOf(ResourceGroup), "Resource Group")
            Else
                Return userLabel
            End If
        End Get

    End Property


#End Region

End Class
