' Exposes service type settings to a bound form: six Boolean request flags and four delegate type
' strings, each paired with Label, Visible and ToolTip companions, plus display name,
' abbreviation, form size and filtered lookup lists. Reads go to ItemModel when a record is
' loaded, otherwise to LKServiceTypeViewModel by column name, and in design mode to fixed
' placeholders. Writes go through ChangePropertyValue, which decides whether a change notification
' is raised, and then through PropertyModified with the value captured before the write. Labels,
' visibility and tooltips ask the user-level hooks first and fall back to built-in text and rules
' only when those give nothing.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class ServiceTypeViewModel
    Inherits RecordCardBaseViewModel(Of ServiceTypeModel)

    ''' <summary>
    ''' VSEditor ties the property to column RequestSEN of tblServiceType. The getter tries its
    ''' sources in order: a design-mode constant, the loaded ItemModel, then the lookup view model's
    ''' RequestSEN column. With neither model nor lookup present it reads False, so an unloaded card
    ''' shows the box unticked rather than failing.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestSEN")>
    Public Property RequestSEN As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.RequestSEN
                ElseIf LKServiceTypeViewModel IsNot Nothing Then
                    Return LKServiceTypeViewModel.GetValue(Of Boolean)("RequestSEN")
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            ' The setter reads ItemModel with no null check, so it needs a loaded record. The old
            ' value is captured before ChangePropertyValue can overwrite it, so that
            ' PropertyModified receives the prior state rather than the new one.
            Dim originalValue As Boolean = ItemModel.RequestSEN
            ' Only a True result from ChangePropertyValue leads to PropertyChanged for the
            ' binding; a False result sends no notification.
            If ChangePropertyValue(Of Boolean)(ItemModel.RequestSEN, value, NameOf(RequestSEN)) Then
                RaisePropertyChanged(NameOf(RequestSEN))
            End If
            ' PropertyModified runs whether or not ChangePropertyValue reported a change. For
            ' example, writing True over True still passes the name with original value True.
            PropertyModified(NameOf(RequestSEN), originalValue, True)
        End Set
    End Property

    Public ReadOnly Property RequestSEN_Label As String
        Get
            Dim itemProp As String = ""
            ' UserGetLabelDsc fills itemProp and returns True when a user label exists. Otherwise
            ' the text comes from EnsembleViewModel.GetTextString, keyed by the property name,
            ' with "Request SEN" passed in as the default.
            If Not UserGetLabelDsc(NameOf(RequestSEN), itemProp) Then itemProp = EnsembleViewModel.GetTextString(NameOf(RequestSEN), "Request SEN")
            Return itemProp
        End Get
    End Property

    Public ReadOnly Property RequestSEN_Visible As Boolean
        Get
            ' The user hook decides visibility first: Hidden gives False, Visible gives True, and
            ' any value outside the three listed members gives False. Under Automatic a Boolean
            ' field returns True in both view and edit modes, because no empty value is checked
            ' here, unlike the delegate type strings below.
            Select Case UserCodeCheckVisibility(NameOf(RequestSEN))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestSEN_ToolTip As String
        Get
            ' UserDefinedToolTip supplies a custom tip. VB string equality treats Nothing as equal
            ' to "", so both a missing tip and an empty tip fall back to the fixed "Enter
            ' RequestSEN" text.
            Dim dsc = UserDefinedToolTip(NameOf(RequestSEN))
            If dsc = "" Then dsc = "Enter RequestSEN"
            Return dsc
        End Get
    End Property


    ''' <summary>
    ''' Same read order as RequestSEN, against column RequestPupilSchool; design mode and a card
    ''' with neither model nor lookup both read False.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestPupilSchool")>
    Public Property RequestPupilSchool As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.RequestPupilSchool
                ElseIf LKServiceTypeViewModel IsNot Nothing Then
                    Return LKServiceTypeViewModel.GetValue(Of Boolean)("RequestPupilSchool")
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            ' Needs ItemModel set. The prior value is kept for PropertyModified before
            ' ChangePropertyValue runs.
            Dim originalValue As Boolean = ItemModel.RequestPupilSchool
            If ChangePropertyValue(Of Boolean)(ItemModel.RequestPupilSchool, value, NameOf(RequestPupilSchool)) Then
                RaisePropertyChanged(NameOf(RequestPupilSchool))
            End If
            ' Called even when the value did not change, as with RequestSEN.
            PropertyModified(NameOf(RequestPupilSchool), originalValue, True)
        End Set
    End Property

    Public ReadOnly Property RequestPupilSchool_Label As String
        Get
            Dim itemProp As String = ""
            ' Without a user label, the default text passed to GetTextString is "Request Pupil
            ' School".
            If Not UserGetLabelDsc(NameOf(RequestPupilSchool), itemProp) Then itemProp = EnsembleViewModel.GetTextString(NameOf(RequestPupilSchool), "Request Pupil School")
            Return itemProp
        End Get
    End Property

    Public ReadOnly Property RequestPupilSchool_Visible As Boolean
        Get
            ' Automatic shows the box in view and edit modes alike; only an explicit Hidden or an
            ' unlisted enum value hides it.
            Select Case UserCodeCheckVisibility(NameOf(RequestPupilSchool))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestPupilSchool_ToolTip As String
        Get
            Dim dsc = UserDefinedToolTip(NameOf(RequestPupilSchool))
            ' A Nothing or empty user tooltip both compare equal to "" here and fall back to the
            ' fixed text.
            If dsc = "" Then dsc = "Enter RequestPupilSchool"
            Return dsc
        End Get
    End Property


    ''' <summary>
    ''' Boolean flag read from ItemModel, else from the lookup's RequestHasBeenInCare column, else
    ''' False; design mode also reads False.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestHasBeenInCare")>
    Public Property RequestHasBeenInCare As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.RequestHasBeenInCare
                ElseIf LKServiceTypeViewModel IsNot Nothing Then
                    Return LKServiceTypeViewModel.GetValue(Of Boolean)("RequestHasBeenInCare")
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            ' Setter assumes a loaded ItemModel and saves the old value first for
            ' PropertyModified.
            Dim originalValue As Boolean = ItemModel.RequestHasBeenInCare
            ' Notification follows only when ChangePropertyValue reports a change.
            If ChangePropertyValue(Of Boolean)(ItemModel.RequestHasBeenInCare, value, NameOf(RequestHasBeenInCare)) Then
                RaisePropertyChanged(NameOf(RequestHasBeenInCare))
            End If
            PropertyModified(NameOf(RequestHasBeenInCare), originalValue, True)
        End Set
    End Property

    Public ReadOnly Property RequestHasBeenInCare_Label As String
        Get
            Dim itemProp As String = ""
            ' The built-in fallback label is "Request Has Been In Care" when UserGetLabelDsc
            ' returns False.
            If Not UserGetLabelDsc(NameOf(RequestHasBeenInCare), itemProp) Then itemProp = EnsembleViewModel.GetTextString(NameOf(RequestHasBeenInCare), "Request Has Been In Care")
            Return itemProp
        End Get
    End Property

    Public ReadOnly Property RequestHasBeenInCare_Visible As Boolean
        Get
            ' Same visibility rule as the other flags: Automatic never hides a Boolean field,
            ' whatever the view mode.
            Select Case UserCodeCheckVisibility(NameOf(RequestHasBeenInCare))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestHasBeenInCare_ToolTip As String
        Get
            Dim dsc = UserDefinedToolTip(NameOf(RequestHasBeenInCare))
            ' Nothing and "" both select the default "Enter RequestHasBeenInCare" tip.
            If dsc = "" Then dsc = "Enter RequestHasBeenInCare"
            Return dsc
        End Get
    End Property


    ''' <summary>
    ''' Reads follow the model, then lookup, then False order, against column RequestIsCarer.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestIsCarer")>
    Public Property RequestIsCarer As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.RequestIsCarer
                ElseIf LKServiceTypeViewModel IsNot Nothing Then
                    Return LKServiceTypeViewModel.GetValue(Of Boolean)("RequestIsCarer")
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            ' Requires ItemModel; the captured value is what PropertyModified reports as the
            ' original.
            Dim originalValue As Boolean = ItemModel.RequestIsCarer
            If ChangePropertyValue(Of Boolean)(ItemModel.RequestIsCarer, value, NameOf(RequestIsCarer)) Then
                RaisePropertyChanged(NameOf(RequestIsCarer))
            End If
            ' Runs on every set, including when the new value equals the old.
            PropertyModified(NameOf(RequestIsCarer), originalValue, True)
        End Set
    End Property

    Public ReadOnly Property RequestIsCarer_Label As String
        Get
            Dim itemProp As String = ""
            ' "Request Is Carer" is the default handed to GetTextString when no user label exists.
            If Not UserGetLabelDsc(NameOf(RequestIsCarer), itemProp) Then itemProp = EnsembleViewModel.GetTextString(NameOf(RequestIsCarer), "Request Is Carer")
            Return itemProp
        End Get
    End Property

    Public ReadOnly Property RequestIsCarer_Visible As Boolean
        Get
            ' Hidden and any unlisted result hide the field; Visible and Automatic show it.
            Select Case UserCodeCheckVisibility(NameOf(RequestIsCarer))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestIsCarer_ToolTip As String
        Get
            Dim dsc = UserDefinedToolTip(NameOf(RequestIsCarer))
            ' Falls back to "Enter RequestIsCarer" for a Nothing or empty user tooltip.
            If dsc = "" Then dsc = "Enter RequestIsCarer"
            Return dsc
        End Get
    End Property


    ''' <summary>
    ''' Column RequestInterest of tblServiceType; the getter keeps the same three-source order with
    ''' False as the last resort.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestInterest")>
    Public Property RequestInterest As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.RequestInterest
                ElseIf LKServiceTypeViewModel IsNot Nothing Then
                    Return LKServiceTypeViewModel.GetValue(Of Boolean)("RequestInterest")
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            ' ItemModel must be loaded before this setter is used.
            Dim originalValue As Boolean = ItemModel.RequestInterest
            If ChangePropertyValue(Of Boolean)(ItemModel.RequestInterest, value, NameOf(RequestInterest)) Then
                RaisePropertyChanged(NameOf(RequestInterest))
            End If
            ' PropertyModified receives the value captured before the write, even when nothing
            ' changed.
            PropertyModified(NameOf(RequestInterest), originalValue, True)
        End Set
    End Property

    Public ReadOnly Property RequestInterest_Label As String
        Get
            Dim itemProp As String = ""
            ' Default label text "Request Interest" applies only when UserGetLabelDsc finds no
            ' user label.
            If Not UserGetLabelDsc(NameOf(RequestInterest), itemProp) Then itemProp = EnsembleViewModel.GetTextString(NameOf(RequestInterest), "Request Interest")
            Return itemProp
        End Get
    End Property

    Public ReadOnly Property RequestInterest_Visible As Boolean
        Get
            ' For this flag Automatic returns True in view mode as well as in edit mode.
            Select Case UserCodeCheckVisibility(NameOf(RequestInterest))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestInterest_ToolTip As String
        Get
            Dim dsc = UserDefinedToolTip(NameOf(RequestInterest))
            ' A Nothing or empty user tooltip yields "Enter RequestInterest".
            If dsc = "" Then dsc = "Enter RequestInterest"
            Return dsc
        End Get
    End Property


    ''' <summary>
    ''' Last of the Boolean flags, mapped to column RequestNationality and read in the same model,
    ''' then lookup, then False order.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestNationality")>
    Public Property RequestNationality As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.RequestNationality
                ElseIf LKServiceTypeViewModel IsNot Nothing Then
                    Return LKServiceTypeViewModel.GetValue(Of Boolean)("RequestNationality")
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            ' Original value is captured before the write so PropertyModified can compare old and
            ' new.
            Dim originalValue As Boolean = ItemModel.RequestNationality
            If ChangePropertyValue(Of Boolean)(ItemModel.RequestNationality, value, NameOf(RequestNationality)) Then
                RaisePropertyChanged(NameOf(RequestNationality))
            End If
            ' Called regardless of the ChangePropertyValue result.
            PropertyModified(NameOf(RequestNationality), originalValue, True)
        End Set
    End Property

    Public ReadOnly Property RequestNationality_Label As String
        Get
            Dim itemProp As String = ""
            ' "Request Nationality" is the built-in fallback label.
            If Not UserGetLabelDsc(NameOf(RequestNationality), itemProp) Then itemProp = EnsembleViewModel.GetTextString(NameOf(RequestNationality), "Request Nationality")
            Return itemProp
        End Get
    End Property

    Public ReadOnly Property RequestNationality_Visible As Boolean
        Get
            ' Only Hidden or an unlisted enum result hides this field.
            Select Case UserCodeCheckVisibility(NameOf(RequestNationality))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestNationality_ToolTip As String
        Get
            Dim dsc = UserDefinedToolTip(NameOf(RequestNationality))
            ' Nothing and "" both fall back to the fixed tooltip.
            If dsc = "" Then dsc = "Enter RequestNationality"
            Return dsc
        End Get
    End Property


    ''' <summary>
    ''' MaxLength:=50 on the attribute carries the column size for DelegateType1. In design mode the
    ''' getter returns a placeholder string. With no model and no lookup it returns Nothing rather
    ''' than "", which the Visible rule below treats the same as an empty value.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public Property DelegateType1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DelegateType1 Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DelegateType1
                ElseIf LKServiceTypeViewModel IsNot Nothing Then
                    Return LKServiceTypeViewModel.GetValue(Of String)("DelegateType1")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is dropped entirely: no change, no notification and no
            ' PropertyModified call. A binding therefore cannot set the field to Nothing, although
            ' an empty string passes through and is recorded.
            If value IsNot Nothing Then
                ' The read of ItemModel sits inside the Nothing check, so a Nothing write never
                ' touches the model.
                Dim originalValue As String = ItemModel.DelegateType1
                If ChangePropertyValue(Of String)(ItemModel.DelegateType1, value, NameOf(DelegateType1)) Then
                    RaisePropertyChanged(NameOf(DelegateType1))
                End If
                ' Reached for every non-Nothing value, changed or not.
                PropertyModified(NameOf(DelegateType1), originalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DelegateType1_Label As String
        Get
            Dim itemProp As String = ""
            ' Without a user label, GetTextString receives "Delegate Type 1" as its default.
            If Not UserGetLabelDsc(NameOf(DelegateType1), itemProp) Then itemProp = EnsembleViewModel.GetTextString(NameOf(DelegateType1), "Delegate Type 1")
            Return itemProp
        End Get
    End Property

    Public ReadOnly Property DelegateType1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DelegateType1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In view mode an empty field is hidden: a Nothing or "" DelegateType1
                        ' compares equal to "" in VB, so a read-only card with no delegate type
                        ' skips the row. In edit mode Automatic returns True so the field can
                        ' still be filled in.
                        If DelegateType1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DelegateType1_ToolTip As String
        Get
            Dim dsc = UserDefinedToolTip(NameOf(DelegateType1))
            ' Nothing and "" both give the fixed "Enter DelegateType1" tip.
            If dsc = "" Then dsc = "Enter DelegateType1"
            Return dsc
        End Get
    End Property


    ''' <summary>
    ''' Same rules as DelegateType1 against column DelegateType2: 50-character limit, design
    ''' placeholder, and Nothing when neither model nor lookup exists.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public Property DelegateType2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DelegateType2 Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DelegateType2
                ElseIf LKServiceTypeViewModel IsNot Nothing Then
                    Return LKServiceTypeViewModel.GetValue(Of String)("DelegateType2")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing writes are ignored completely; empty strings are accepted.
            If value IsNot Nothing Then
                Dim originalValue As String = ItemModel.DelegateType2
                If ChangePropertyValue(Of String)(ItemModel.DelegateType2, value, NameOf(DelegateType2)) Then
                    RaisePropertyChanged(NameOf(DelegateType2))
                End If
                ' Runs only inside the Nothing check, so ignored writes are never reported as
                ' modified.
                PropertyModified(NameOf(DelegateType2), originalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DelegateType2_Label As String
        Get
            Dim itemProp As String = ""
            ' Fallback label text is "Delegate Type 2".
            If Not UserGetLabelDsc(NameOf(DelegateType2), itemProp) Then itemProp = EnsembleViewModel.GetTextString(NameOf(DelegateType2), "Delegate Type 2")
            Return itemProp
        End Get
    End Property

    Public ReadOnly Property DelegateType2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DelegateType2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' View mode hides the row when DelegateType2 is Nothing or ""; edit mode
                        ' under Automatic shows it.
                        If DelegateType2 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DelegateType2_ToolTip As String
        Get
            Dim dsc = UserDefinedToolTip(NameOf(DelegateType2))
            ' Default tooltip used for a Nothing or empty user tip.
            If dsc = "" Then dsc = "Enter DelegateType2"
            Return dsc
        End Get
    End Property


    ''' <summary>
    ''' Column DelegateType3, read and limited the same way as the other delegate types.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType3", MaxLength:=50)>
    Public Property DelegateType3 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DelegateType3 Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DelegateType3
                ElseIf LKServiceTypeViewModel IsNot Nothing Then
                    Return LKServiceTypeViewModel.GetValue(Of String)("DelegateType3")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value leaves the model, notifications and modification tracking untouched.
            If value IsNot Nothing Then
                Dim originalValue As String = ItemModel.DelegateType3
                If ChangePropertyValue(Of String)(ItemModel.DelegateType3, value, NameOf(DelegateType3)) Then
                    RaisePropertyChanged(NameOf(DelegateType3))
                End If
                ' Original value passed here was read before ChangePropertyValue ran.
                PropertyModified(NameOf(DelegateType3), originalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DelegateType3_Label As String
        Get
            Dim itemProp As String = ""
            ' "Delegate Type 3" is the default label text.
            If Not UserGetLabelDsc(NameOf(DelegateType3), itemProp) Then itemProp = EnsembleViewModel.GetTextString(NameOf(DelegateType3), "Delegate Type 3")
            Return itemProp
        End Get
    End Property

    Public ReadOnly Property DelegateType3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DelegateType3))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For example, a value of "" in view mode returns False, while the same
                        ' value in edit mode returns True.
                        If DelegateType3 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DelegateType3_ToolTip As String
        Get
            Dim dsc = UserDefinedToolTip(NameOf(DelegateType3))
            ' Fixed fallback when the user tooltip is Nothing or "".
            If dsc = "" Then dsc = "Enter DelegateType3"
            Return dsc
        End Get
    End Property


    ''' <summary>
    ''' Column DelegateType4, with a 50-character limit and the same read order as the other
    ''' delegate types.
    ''' </summary>
    <VSEditor("tblServiceType", "DelegateType4", MaxLength:=50)>
    Public Property DelegateType4 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DelegateType4 Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.DelegateType4
                ElseIf LKServiceTypeViewModel IsNot Nothing Then
                    Return LKServiceTypeViewModel.GetValue(Of String)("DelegateType4")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Ignoring Nothing here keeps the stored value unchanged when a binding pushes
            ' Nothing.
            If value IsNot Nothing Then
                Dim originalValue As String = ItemModel.DelegateType4
                If ChangePropertyValue(Of String)(ItemModel.DelegateType4, value, NameOf(DelegateType4)) Then
                    RaisePropertyChanged(NameOf(DelegateType4))
                End If
                ' Reports the pre-write value for every accepted set.
                PropertyModified(NameOf(DelegateType4), originalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DelegateType4_Label As String
        Get
            Dim itemProp As String = ""
            ' Default label text is "Delegate Type 4".
            If Not UserGetLabelDsc(NameOf(DelegateType4), itemProp) Then itemProp = EnsembleViewModel.GetTextString(NameOf(DelegateType4), "Delegate Type 4")
            Return itemProp
        End Get
    End Property

    Public ReadOnly Property DelegateType4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DelegateType4))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in view mode when empty or Nothing; shown in edit mode under
                        ' Automatic.
                        If DelegateType4 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DelegateType4_ToolTip As String
        Get
            Dim dsc = UserDefinedToolTip(NameOf(DelegateType4))
            ' Nothing and "" both fall back to "Enter DelegateType4".
            If dsc = "" Then dsc = "Enter DelegateType4"
            Return dsc
        End Get
    End Property


    ''' <summary>
    ''' Design mode returns the fixed "AB". Otherwise GetAbbrv is tried first. If it is empty, a
    ''' lookup-backed card uses the lookup's own AbbrvDsc, and a card without one derives the
    ''' abbreviation from DisplayName through CoreFunctions.GetAbbreviation, so it follows whatever
    ''' DisplayName resolves to, including "Adding New Record".
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "AB"
            Else
                Dim itemProp As String = GetAbbrv()
                If itemProp = "" Then
                    If LKViewModel Is Nothing Then
                        itemProp = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        itemProp = LKViewModel.AbbrvDsc
                    End If
                End If
                Return itemProp
            End If
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName takes priority. When it is empty, a card without a lookup shows
            ' ServiceTypeDsc, mapped from Nothing to "" first, and a record flagged IsAdded with
            ' no description yet shows "Adding New Record". Once a description is typed, that
            ' description replaces the placeholder. This getter has no design-mode branch.
            Dim itemProp As String = GetDisplayName()
            If itemProp = "" Then
                If LKViewModel Is Nothing Then
                    itemProp = CoreFunctions.IIf(Of String)(ServiceTypeDsc Is Nothing, "", ServiceTypeDsc)
                    If itemProp = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then
                        itemProp = "Adding New Record"
                    End If
                Else
                    ' With a lookup present, the lookup's DisplayName is used even if
                    ' ServiceTypeDsc has a value here.
                    itemProp = LKViewModel.DisplayName
                End If
            End If
            Return itemProp
        End Get
    End Property


    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user width wins; 0 or a negative value falls back to 800.
            ' UserGetFormWidth is called twice, once to test and once to return, so it must give
            ' the same answer on both calls.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule for height with a fallback of 1580; for example, a user height of 0 yields
            ' 1580 and a user height of 900 yields 900.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 1580
            End If
        End Get
    End Property


    Private Property vmLK As ObservableCollection(Of ILKServiceTypeViewModel)
    ''' <summary>
    ''' Typed access to LKViewModel. Both names reach the same object, so the value getters and
    ''' AbbrvDsc and DisplayName consult one lookup.
    ''' </summary>
    Public ReadOnly Property LKServiceTypeViewModel As LKServiceTypeViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Parameterless constructor leaves the parent references unset.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' When no ViewModel is passed, ParentViewModel defaults to the parent record card, so it is
    ''' Nothing only if ParentRecordCardViewModel is itself Nothing.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        If ViewModel Is Nothing Then ParentViewModel = ParentRecordCardViewModel Else ParentViewModel = ViewModel
    End Sub

    ''' <summary>
    ''' No lookup values are prepared for this type, so the override reports success without doing
    ''' any work.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim ok As Boolean = True

        Return ok
    End Function

    ''' <summary>
    ''' Empty override; DepartmentLK, EmailTemplateLK and UserLK are left as they are.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    Protected Overrides Sub LoadLinkedTables()
        'No linked tables for this class
    End Sub

    ''' <summary>
    ''' The record identifier for this card is held in the ServiceType property, so setting the
    ''' record ID writes straight to it.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        ServiceType = ID
    End Sub

#Region "Foreign List Fields"

    ''' <summary>
    ''' Full department lookup list, archived entries included; it is assigned from outside and
    ''' filtered by AvailableDepartmentLK.
    ''' </summary>
    Public Property DepartmentLK As List(Of LKDepartmentViewModel)
    Public ReadOnly Property AvailableDepartmentLK As List(Of LKDepartmentViewModel)
        Get
            ' Each read builds a new list of the entries not archived, so edits to the result do not
            ' reach DepartmentLK. With no source list the result is Nothing, not an empty list,
            ' and bindings must allow for that.
            If DepartmentLK IsNot Nothing Then Return DepartmentLK.Where(Function(itm) Not itm.Archive).ToList
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Email template lookup list. AvailableEmailTemplateLK follows the same rule as the department
    ''' list: a fresh non-archived list on each read, or Nothing while EmailTemplateLK is unset.
    ''' </summary>
    Public Property EmailTemplateLK As List(Of LKEmailTemplateViewModel)
    Public ReadOnly Property AvailableEmailTemplateLK As List(Of LKEmailTemplateViewModel)
        Get
            If EmailTemplateLK IsNot Nothing Then Return EmailTemplateLK.Where(Function(itm) Not itm.Archive).ToList
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' User lookup list, archived entries included. AvailableUserLK below applies the same
    ''' non-archived filter and returns Nothing while the list is unset.
    ''' </summary>
    Public Property UserLK As List(Of LKUserViewModel)
    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            If UserLK IsNot Nothing Then Return UserLK.Where(Function(itm) Not itm.Archive).ToList
            Return Nothing
        End Get
    End Property

#End Region

End Class
