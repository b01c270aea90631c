' Presents the weekly hour counts for weeks 5 through 16 of a teacher contract year as twelve
' bindable Byte properties, each with a label, visibility and tooltip companion. Getters return 1
' in design mode. Otherwise they read ItemModel when it is assigned, or the GetValue store when
' only LKTeacherContractYearViewModel is present. Setters first read ItemModel, so they need it
' assigned, and then let ChangePropertyValue decide whether anything changed. Only after a change
' do they notify, flag the item, its attached collection and this view model, and report the prior
' value to PropertyModified. Label, visibility and tooltip each consult a user hook before falling
' back to a default.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Partial Public Class TeacherContractYearViewModel
    Inherits ListModifyItemBaseViewModel


    <VSEditor("tblTeacherContractYear", "Week5Hours")>
    Public Property [Week5Hours] As Byte
        Get
            ' The Decimal literal 1D narrows implicitly to Byte 1. Design-time views therefore
            ' show 1 without touching ItemModel or the value store, neither of which may be set up
            ' in a designer.
            If Bootstrapper.isDesignMode Then Return 1D

            ' ItemModel wins whenever it is assigned, so if both sources exist the GetValue store
            ' is never consulted for this field.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Week5Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' The store lookup is reached only when ItemModel is Nothing and
                ' LKTeacherContractYearViewModel is set, and it is read by the same name the
                ' setter reports.
                Return GetValue(Of Byte)("Week5Hours")
            End If

            ' Nothing converts to Byte 0, so a view model with neither source reads as 0 hours,
            ' which callers cannot tell apart from a stored 0.
            Return Nothing
        End Get


        Set(ByVal value As Byte)
            ' The prior value is captured before ChangePropertyValue runs, so PropertyModified
            ' receives what was there. For example, changing 3 to 5 reports oldValue 3.
            Dim oldValue = ItemModel.Week5Hours

            With ItemModel
                ' Change notification and the steps below run only when ChangePropertyValue
                ' reports a change, so a set to the current value flags nothing.
                If Not ChangePropertyValue(ItemModel.Week5Hours, value, "Week5Hours") Then Exit Property
                ' Observers are told of the new value before MarkAsModified and the Modified flags
                ' below are set. Anything reacting to this notification sees those flags in their
                ' earlier state.
                RaisePropertyChanged("Week5Hours")

                .MarkAsModified()

                ' A detached item only marks itself. The owning collection is flagged only while
                ' Attached is True, so a collection never learns of edits made before attachment
                ' through this path.
                If Attached Then ParentCollection.Modified = True

            End With

            ' This runs outside the With block but still only after a real change, because the
            ' Exit Property above leaves before reaching it.
            Modified = True
            ' The property name and the captured old value let PropertyModified act on the
            ' previous state, for example 3 when the field went from 3 to 5.
            PropertyModified(Of Byte)("Week5Hours", oldValue)
        End Set
    End Property


    Public ReadOnly Property Week5Hours_Label As String
        Get
            ' dsc starts empty and is passed to UserGetLabelDsc, which can fill it when it returns
            ' True.
            Dim dsc As String = ""

            ' A user-supplied label is used as returned. Otherwise the text lookup is keyed by
            ' "Week5Hours", with "Week 5Hours" as the text given alongside that key.
            If Not UserGetLabelDsc("Week5Hours", dsc) Then dsc = EnsembleViewModel.GetTextString("Week5Hours", "Week 5Hours")

            Return dsc
        End Get
    End Property


    Public ReadOnly Property Week5Hours_Visible As Boolean
        Get
            ' The user hook decides visibility. Only the Readonly and Editable results reach the
            ' inner Select, and every other result falls through to the final False.
            Select Case UserCodeCheckVisibility("Week5Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly, TortenixCoreEnums.CheckVisibilityEnum.Editable
                    ' Both arms of this inner Select return True, so for Readonly or Editable the
                    ' property is visible in List, View and any other view mode alike.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List, TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            ' Reached for any visibility result other than Readonly or Editable, hiding the field.
            Return False
        End Get
    End Property


    Public ReadOnly Property Week5Hours_ToolTip As String
        Get
            ' UserDefinedToolTip gives the user-defined text for this field. An empty result means
            ' none was defined.
            Dim dsc As String = UserDefinedToolTip("Week5Hours")

            ' In Visual Basic, comparing a string to "" is also True when the string is Nothing,
            ' so both a missing and an empty tooltip fall back to the default text.
            If dsc = "" Then dsc = "Enter Week5Hours"

            Return dsc
        End Get
    End Property


    <VSEditor("tblTeacherContractYear", "Week6Hours")>
    Public Property [Week6Hours] As Byte
        Get
            ' This is the same design-time placeholder as the other week fields. A designer
            ' binding to Week6Hours shows 1 regardless of data.
            If Bootstrapper.isDesignMode Then Return 1D

            If ItemModel IsNot Nothing Then
                ' Reading goes through the model's own field. The value ranges over 0 to 255
                ' because both the model value and this property are Byte.
                Return ItemModel.Week6Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                Return GetValue(Of Byte)("Week6Hours")
            End If

            ' With no model and no lookup view model, this yields Byte 0.
            Return Nothing
        End Get


        Set(ByVal value As Byte)
            ' The setter dereferences ItemModel before any check, so it must only be used once
            ' ItemModel has been assigned.
            Dim oldValue = ItemModel.Week6Hours

            With ItemModel
                ' If ChangePropertyValue reports no change, for example setting 4 when 4 is
                ' already stored, the setter leaves here and none of the notification or modified
                ' flags below are touched.
                If Not ChangePropertyValue(ItemModel.Week6Hours, value, "Week6Hours") Then Exit Property
                RaisePropertyChanged("Week6Hours")

                .MarkAsModified()

                ' ParentCollection is touched only when Attached is True, so a detached item does
                ' not need one.
                If Attached Then ParentCollection.Modified = True

            End With

            Modified = True
            ' The Of Byte type argument matches the property type, so the old value reaches
            ' PropertyModified as a Byte.
            PropertyModified(Of Byte)("Week6Hours", oldValue)
        End Set
    End Property


    Public ReadOnly Property Week6Hours_Label As String
        Get
            Dim dsc As String = ""

            ' When UserGetLabelDsc returns False, the label comes from GetTextString with the key
            ' "Week6Hours" and the accompanying text "Week 6Hours".
            If Not UserGetLabelDsc("Week6Hours", dsc) Then dsc = EnsembleViewModel.GetTextString("Week6Hours", "Week 6Hours")

            Return dsc
        End Get
    End Property


    Public ReadOnly Property Week6Hours_Visible As Boolean
        Get
            ' The visibility hook is asked by the property's own name. A result other than
            ' Readonly or Editable hides the field whatever the view mode is.
            Select Case UserCodeCheckVisibility("Week6Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly, TortenixCoreEnums.CheckVisibilityEnum.Editable
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List, TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property


    Public ReadOnly Property Week6Hours_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("Week6Hours")

            ' If no tooltip is defined, the user sees "Enter Week6Hours", built from the raw
            ' property name rather than the label text.
            If dsc = "" Then dsc = "Enter Week6Hours"

            Return dsc
        End Get
    End Property


    <VSEditor("tblTeacherContractYear", "Week7Hours")>
    Public Property [Week7Hours] As Byte
        Get
            ' Design mode returns 1 before any data source is examined, so getters are usable in a
            ' designer with no model loaded.
            If Bootstrapper.isDesignMode Then Return 1D

            If ItemModel IsNot Nothing Then
                Return ItemModel.Week7Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' The lookup reads the value stored under "Week7Hours", the same key the setter
                ' reports to PropertyModified.
                Return GetValue(Of Byte)("Week7Hours")
            End If

            Return Nothing
        End Get


        Set(ByVal value As Byte)
            ' Capturing before the change matters. If the field goes from 0 to 7, PropertyModified
            ' receives 0, not the new 7.
            Dim oldValue = ItemModel.Week7Hours

            With ItemModel
                ' ChangePropertyValue gets the model's current value, the incoming value and the
                ' property name, and its Boolean result gates every step after it.
                If Not ChangePropertyValue(ItemModel.Week7Hours, value, "Week7Hours") Then Exit Property
                RaisePropertyChanged("Week7Hours")

                .MarkAsModified()

                ' Flagging the collection lets a containing list know that one of its items
                ' changed without scanning every item.
                If Attached Then ParentCollection.Modified = True

            End With

            ' Both ItemModel.MarkAsModified and this view model's Modified are set, so either
            ' level can be checked for pending edits.
            Modified = True
            PropertyModified(Of Byte)("Week7Hours", oldValue)
        End Set
    End Property


    Public ReadOnly Property Week7Hours_Label As String
        Get
            Dim dsc As String = ""

            ' The text lookup receives the key "Week7Hours" and the text "Week 7Hours". A user
            ' override from UserGetLabelDsc takes precedence over both.
            If Not UserGetLabelDsc("Week7Hours", dsc) Then dsc = EnsembleViewModel.GetTextString("Week7Hours", "Week 7Hours")

            Return dsc
        End Get
    End Property


    Public ReadOnly Property Week7Hours_Visible As Boolean
        Get
            ' The outcome depends only on the hook's result: Readonly or Editable means True, and
            ' anything else means False.
            Select Case UserCodeCheckVisibility("Week7Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly, TortenixCoreEnums.CheckVisibilityEnum.Editable
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List, TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property


    Public ReadOnly Property Week7Hours_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("Week7Hours")

            ' An override returned as Nothing or "" both fall back to "Enter Week7Hours".
            If dsc = "" Then dsc = "Enter Week7Hours"

            Return dsc
        End Get
    End Property


    <VSEditor("tblTeacherContractYear", "Week8Hours")>
    Public Property [Week8Hours] As Byte
        Get
            ' This returns Byte 1 at design time, matching every other week field.
            If Bootstrapper.isDesignMode Then Return 1D

            If ItemModel IsNot Nothing Then
                ' This is the normal runtime path when an item model is loaded.
                Return ItemModel.Week8Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                Return GetValue(Of Byte)("Week8Hours")
            End If

            ' Nothing here becomes 0, so with no sources loaded a binding shows 0 hours for week
            ' 8.
            Return Nothing
        End Get


        Set(ByVal value As Byte)
            ' oldValue is typed Byte by inference from ItemModel.Week8Hours, matching the Of Byte
            ' call at the end.
            Dim oldValue = ItemModel.Week8Hours

            With ItemModel
                If Not ChangePropertyValue(ItemModel.Week8Hours, value, "Week8Hours") Then Exit Property
                ' Notification uses the property name "Week8Hours", which must match the public
                ' property for bindings to refresh.
                RaisePropertyChanged("Week8Hours")

                ' The model itself records the change, separate from the view model's Modified
                ' flag set after the With block.
                .MarkAsModified()

                ' With Attached False, only the item and this view model are flagged.
                If Attached Then ParentCollection.Modified = True

            End With

            Modified = True
            ' This runs last, after all modified flags are already set.
            PropertyModified(Of Byte)("Week8Hours", oldValue)
        End Set
    End Property


    Public ReadOnly Property Week8Hours_Label As String
        Get
            Dim dsc As String = ""

            ' A user label replaces the default outright. Otherwise the key "Week8Hours" is looked
            ' up with "Week 8Hours" as its accompanying text.
            If Not UserGetLabelDsc("Week8Hours", dsc) Then dsc = EnsembleViewModel.GetTextString("Week8Hours", "Week 8Hours")

            Return dsc
        End Get
    End Property


    Public ReadOnly Property Week8Hours_Visible As Boolean
        Get
            ' If the user hook returns Readonly or Editable, the field shows in every view mode.
            ' Any other value hides it.
            Select Case UserCodeCheckVisibility("Week8Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly, TortenixCoreEnums.CheckVisibilityEnum.Editable
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List, TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property


    Public ReadOnly Property Week8Hours_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("Week8Hours")

            ' The default tooltip is used only when the user hook gives no text.
            If dsc = "" Then dsc = "Enter Week8Hours"

            Return dsc
        End Get
    End Property


    <VSEditor("tblTeacherContractYear", "Week9Hours")>
    Public Property [Week9Hours] As Byte
        Get
            ' In design mode this returns 1 without reading ItemModel, which may be Nothing in a
            ' designer.
            If Bootstrapper.isDesignMode Then Return 1D

            If ItemModel IsNot Nothing Then
                Return ItemModel.Week9Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' This is used only when ItemModel is Nothing and a lookup view model exists. The
                ' value is read as Byte.
                Return GetValue(Of Byte)("Week9Hours")
            End If

            Return Nothing
        End Get


        Set(ByVal value As Byte)
            ' The setter requires ItemModel. The old value is read from it before the change
            ' check, so a value changing from 2 to 9 reports 2.
            Dim oldValue = ItemModel.Week9Hours

            With ItemModel
                ' An unchanged assignment exits here, leaving Modified and the collection flag
                ' exactly as they were.
                If Not ChangePropertyValue(ItemModel.Week9Hours, value, "Week9Hours") Then Exit Property
                RaisePropertyChanged("Week9Hours")

                .MarkAsModified()

                ' Propagation to the parent collection is conditional on attachment.
                If Attached Then ParentCollection.Modified = True

            End With

            Modified = True
            ' The previous value, not the new one, is passed along with the name "Week9Hours".
            PropertyModified(Of Byte)("Week9Hours", oldValue)
        End Set
    End Property


    Public ReadOnly Property Week9Hours_Label As String
        Get
            Dim dsc As String = ""

            ' The default label text is "Week 9Hours", used when UserGetLabelDsc does not supply
            ' one.
            If Not UserGetLabelDsc("Week9Hours", dsc) Then dsc = EnsembleViewModel.GetTextString("Week9Hours", "Week 9Hours")

            Return dsc
        End Get
    End Property


    Public ReadOnly Property Week9Hours_Visible As Boolean
        Get
            ' Visibility is decided solely by the user hook. ViewMode is examined but does not
            ' change the result for Readonly or Editable.
            Select Case UserCodeCheckVisibility("Week9Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly, TortenixCoreEnums.CheckVisibilityEnum.Editable
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List, TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property


    Public ReadOnly Property Week9Hours_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("Week9Hours")

            ' With no user tooltip, this falls back to "Enter Week9Hours".
            If dsc = "" Then dsc = "Enter Week9Hours"

            Return dsc
        End Get
    End Property


    <VSEditor("tblTeacherContractYear", "Week10Hours")>
    Public Property [Week10Hours] As Byte
        Get
            ' This is the same design-time placeholder of 1 as the other week fields.
            If Bootstrapper.isDesignMode Then Return 1D

            If ItemModel IsNot Nothing Then
                Return ItemModel.Week10Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' When falling back to the lookup store, the value is fetched by the property name
                ' "Week10Hours".
                Return GetValue(Of Byte)("Week10Hours")
            End If

            ' This yields 0 when no data source is available.
            Return Nothing
        End Get


        Set(ByVal value As Byte)
            ' The value is captured first so the change report carries the prior hours. For
            ' example, setting 10 over 6 reports 6.
            Dim oldValue = ItemModel.Week10Hours

            With ItemModel
                ' The name "Week10Hours" passed here is the same one used for notification and
                ' PropertyModified, so all three must be renamed together.
                If Not ChangePropertyValue(ItemModel.Week10Hours, value, "Week10Hours") Then Exit Property
                RaisePropertyChanged("Week10Hours")

                .MarkAsModified()

                ' This only happens while the item is attached to its collection.
                If Attached Then ParentCollection.Modified = True

            End With

            Modified = True
            ' PropertyModified is called only when ChangePropertyValue reported a change.
            PropertyModified(Of Byte)("Week10Hours", oldValue)
        End Set
    End Property


    Public ReadOnly Property Week10Hours_Label As String
        Get
            Dim dsc As String = ""

            ' Note the two-digit week: the default text is "Week 10Hours", looked up under the key
            ' "Week10Hours".
            If Not UserGetLabelDsc("Week10Hours", dsc) Then dsc = EnsembleViewModel.GetTextString("Week10Hours", "Week 10Hours")

            Return dsc
        End Get
    End Property


    Public ReadOnly Property Week10Hours_Visible As Boolean
        Get
            ' Any hook result other than Readonly or Editable hides week 10.
            Select Case UserCodeCheckVisibility("Week10Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly, TortenixCoreEnums.CheckVisibilityEnum.Editable
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List, TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property


    Public ReadOnly Property Week10Hours_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("Week10Hours")

            ' An empty or Nothing user tooltip becomes "Enter Week10Hours".
            If dsc = "" Then dsc = "Enter Week10Hours"

            Return dsc
        End Get
    End Property


    <VSEditor("tblTeacherContractYear", "Week11Hours")>
    Public Property [Week11Hours] As Byte
        Get
            ' This returns 1 at design time, before any data access.
            If Bootstrapper.isDesignMode Then Return 1D

            If ItemModel IsNot Nothing Then
                Return ItemModel.Week11Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' The lookup path applies only when ItemModel is Nothing.
                Return GetValue(Of Byte)("Week11Hours")
            End If

            Return Nothing
        End Get


        Set(ByVal value As Byte)
            ' oldValue holds the pre-change hours for the PropertyModified call at the end.
            Dim oldValue = ItemModel.Week11Hours

            With ItemModel
                ' A no-op assignment stops here, so repeated bindings writing the same value flag
                ' nothing.
                If Not ChangePropertyValue(ItemModel.Week11Hours, value, "Week11Hours") Then Exit Property
                RaisePropertyChanged("Week11Hours")

                .MarkAsModified()

                ' An attached item marks its collection modified, so the container reflects the
                ' edit too.
                If Attached Then ParentCollection.Modified = True

            End With

            Modified = True
            ' The old value is reported after all flags are set.
            PropertyModified(Of Byte)("Week11Hours", oldValue)
        End Set
    End Property


    Public ReadOnly Property Week11Hours_Label As String
        Get
            Dim dsc As String = ""

            ' A user label returned by UserGetLabelDsc is used as is. Otherwise the text lookup
            ' uses "Week11Hours" with "Week 11Hours".
            If Not UserGetLabelDsc("Week11Hours", dsc) Then dsc = EnsembleViewModel.GetTextString("Week11Hours", "Week 11Hours")

            Return dsc
        End Get
    End Property


    Public ReadOnly Property Week11Hours_Visible As Boolean
        Get
            ' Visible is True for Readonly or Editable in every view mode, and False otherwise.
            Select Case UserCodeCheckVisibility("Week11Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly, TortenixCoreEnums.CheckVisibilityEnum.Editable
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List, TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property


    Public ReadOnly Property Week11Hours_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("Week11Hours")

            ' Without a user tooltip, this shows "Enter Week11Hours".
            If dsc = "" Then dsc = "Enter Week11Hours"

            Return dsc
        End Get
    End Property


    <VSEditor("tblTeacherContractYear", "Week12Hours")>
    Public Property [Week12Hours] As Byte
        Get
            ' The design-time value is 1.
            If Bootstrapper.isDesignMode Then Return 1D

            If ItemModel IsNot Nothing Then
                Return ItemModel.Week12Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' The lookup store is read only when there is no item model.
                Return GetValue(Of Byte)("Week12Hours")
            End If

            Return Nothing
        End Get


        Set(ByVal value As Byte)
            ' Like the other setters, this needs ItemModel assigned before it is called.
            Dim oldValue = ItemModel.Week12Hours

            With ItemModel
                ' The returned Boolean decides whether anything below runs.
                If Not ChangePropertyValue(ItemModel.Week12Hours, value, "Week12Hours") Then Exit Property
                RaisePropertyChanged("Week12Hours")

                .MarkAsModified()

                ' Collection-level flagging requires Attached.
                If Attached Then ParentCollection.Modified = True

            End With

            Modified = True
            ' Change reporting gets the name and the prior Byte value.
            PropertyModified(Of Byte)("Week12Hours", oldValue)
        End Set
    End Property


    Public ReadOnly Property Week12Hours_Label As String
        Get
            Dim dsc As String = ""

            ' The default label is looked up under "Week12Hours" with the text "Week 12Hours".
            If Not UserGetLabelDsc("Week12Hours", dsc) Then dsc = EnsembleViewModel.GetTextString("Week12Hours", "Week 12Hours")

            Return dsc
        End Get
    End Property


    Public ReadOnly Property Week12Hours_Visible As Boolean
        Get
            ' Readonly or Editable shows the field in any view mode. Other results hide it.
            Select Case UserCodeCheckVisibility("Week12Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly, TortenixCoreEnums.CheckVisibilityEnum.Editable
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List, TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property


    Public ReadOnly Property Week12Hours_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("Week12Hours")

            ' "Enter Week12Hours" is the fallback when no user tooltip exists.
            If dsc = "" Then dsc = "Enter Week12Hours"

            Return dsc
        End Get
    End Property


    <VSEditor("tblTeacherContractYear", "Week13Hours")>
    Public Property [Week13Hours] As Byte
        Get
            ' In design mode this returns 1 without consulting any source.
            If Bootstrapper.isDesignMode Then Return 1D

            If ItemModel IsNot Nothing Then
                Return ItemModel.Week13Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' This fallback read is keyed by "Week13Hours".
                Return GetValue(Of Byte)("Week13Hours")
            End If

            Return Nothing
        End Get


        Set(ByVal value As Byte)
            ' The prior hours are saved first. For example, setting 0 over 8 passes 8 to
            ' PropertyModified.
            Dim oldValue = ItemModel.Week13Hours

            With ItemModel
                ' Setting the value already held exits before any flag changes.
                If Not ChangePropertyValue(ItemModel.Week13Hours, value, "Week13Hours") Then Exit Property
                RaisePropertyChanged("Week13Hours")

                .MarkAsModified()

                ' This only applies when the item belongs to an attached collection.
                If Attached Then ParentCollection.Modified = True

            End With

            Modified = True
            ' Reporting happens only after a real change.
            PropertyModified(Of Byte)("Week13Hours", oldValue)
        End Set
    End Property


    Public ReadOnly Property Week13Hours_Label As String
        Get
            Dim dsc As String = ""

            ' The label falls back to the text lookup with "Week13Hours" and "Week 13Hours".
            If Not UserGetLabelDsc("Week13Hours", dsc) Then dsc = EnsembleViewModel.GetTextString("Week13Hours", "Week 13Hours")

            Return dsc
        End Get
    End Property


    Public ReadOnly Property Week13Hours_Visible As Boolean
        Get
            ' The user hook's Readonly or Editable result makes week 13 visible. Any other result
            ' hides it.
            Select Case UserCodeCheckVisibility("Week13Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly, TortenixCoreEnums.CheckVisibilityEnum.Editable
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List, TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property


    Public ReadOnly Property Week13Hours_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("Week13Hours")

            ' An empty user tooltip yields "Enter Week13Hours".
            If dsc = "" Then dsc = "Enter Week13Hours"

            Return dsc
        End Get
    End Property


    <VSEditor("tblTeacherContractYear", "Week14Hours")>
    Public Property [Week14Hours] As Byte
        Get
            ' The design-time value is 1.
            If Bootstrapper.isDesignMode Then Return 1D

            If ItemModel IsNot Nothing Then
                Return ItemModel.Week14Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' The lookup store is read only without an item model.
                Return GetValue(Of Byte)("Week14Hours")
            End If

            Return Nothing
        End Get


        Set(ByVal value As Byte)
            ' oldValue is taken from ItemModel before the change check runs.
            Dim oldValue = ItemModel.Week14Hours

            With ItemModel
                ' No change means early exit, so nothing is flagged.
                If Not ChangePropertyValue(ItemModel.Week14Hours, value, "Week14Hours") Then Exit Property
                RaisePropertyChanged("Week14Hours")

                .MarkAsModified()

                ' The parent collection is marked only when attached.
                If Attached Then ParentCollection.Modified = True

            End With

            Modified = True
            ' The prior value is reported under "Week14Hours".
            PropertyModified(Of Byte)("Week14Hours", oldValue)
        End Set
    End Property


    Public ReadOnly Property Week14Hours_Label As String
        Get
            Dim dsc As String = ""

            ' The default label is "Week 14Hours", under the key "Week14Hours".
            If Not UserGetLabelDsc("Week14Hours", dsc) Then dsc = EnsembleViewModel.GetTextString("Week14Hours", "Week 14Hours")

            Return dsc
        End Get
    End Property


    Public ReadOnly Property Week14Hours_Visible As Boolean
        Get
            ' The field is visible for Readonly or Editable in any view mode.
            Select Case UserCodeCheckVisibility("Week14Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly, TortenixCoreEnums.CheckVisibilityEnum.Editable
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List, TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property


    Public ReadOnly Property Week14Hours_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("Week14Hours")

            ' The fallback tooltip is "Enter Week14Hours".
            If dsc = "" Then dsc = "Enter Week14Hours"

            Return dsc
        End Get
    End Property


    <VSEditor("tblTeacherContractYear", "Week15Hours")>
    Public Property [Week15Hours] As Byte
        Get
            ' This returns 1 during design time.
            If Bootstrapper.isDesignMode Then Return 1D

            If ItemModel IsNot Nothing Then
                Return ItemModel.Week15Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' The lookup store is read by name when ItemModel is absent.
                Return GetValue(Of Byte)("Week15Hours")
            End If

            Return Nothing
        End Get


        Set(ByVal value As Byte)
            ' The pre-change value is kept for the report at the end of the setter.
            Dim oldValue = ItemModel.Week15Hours

            With ItemModel
                ' Exit happens here when ChangePropertyValue reports no change.
                If Not ChangePropertyValue(ItemModel.Week15Hours, value, "Week15Hours") Then Exit Property
                RaisePropertyChanged("Week15Hours")

                .MarkAsModified()

                ' Collection flagging happens only while attached.
                If Attached Then ParentCollection.Modified = True

            End With

            Modified = True
            ' The old value is reported after the item and view model are flagged.
            PropertyModified(Of Byte)("Week15Hours", oldValue)
        End Set
    End Property


    Public ReadOnly Property Week15Hours_Label As String
        Get
            Dim dsc As String = ""

            ' The label lookup uses "Week15Hours" with "Week 15Hours" unless a user label exists.
            If Not UserGetLabelDsc("Week15Hours", dsc) Then dsc = EnsembleViewModel.GetTextString("Week15Hours", "Week 15Hours")

            Return dsc
        End Get
    End Property


    Public ReadOnly Property Week15Hours_Visible As Boolean
        Get
            ' Only Readonly or Editable results from the hook make week 15 visible.
            Select Case UserCodeCheckVisibility("Week15Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly, TortenixCoreEnums.CheckVisibilityEnum.Editable
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List, TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property


    Public ReadOnly Property Week15Hours_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("Week15Hours")

            ' Without a user tooltip, this shows "Enter Week15Hours".
            If dsc = "" Then dsc = "Enter Week15Hours"

            Return dsc
        End Get
    End Property


    <VSEditor("tblTeacherContractYear", "Week16Hours")>
    Public Property [Week16Hours] As Byte
        Get
            ' The last week field has the same design-time value of 1.
            If Bootstrapper.isDesignMode Then Return 1D

            If ItemModel IsNot Nothing Then
                Return ItemModel.Week16Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' The lookup store is read by "Week16Hours" when there is no model.
                Return GetValue(Of Byte)("Week16Hours")
            End If

            ' This returns 0 when neither source is available.
            Return Nothing
        End Get


        Set(ByVal value As Byte)
            ' The setter needs ItemModel, and the captured value becomes the reported old value.
            Dim oldValue = ItemModel.Week16Hours

            With ItemModel
                ' Later steps run only if ChangePropertyValue reports a change.
                If Not ChangePropertyValue(ItemModel.Week16Hours, value, "Week16Hours") Then Exit Property
                RaisePropertyChanged("Week16Hours")

                .MarkAsModified()

                ' This only happens for attached items.
                If Attached Then ParentCollection.Modified = True

            End With

            Modified = True
            ' This completes the change sequence shared by all twelve week setters: notify, mark
            ' the item, mark the attached collection, set Modified, then report.
            PropertyModified(Of Byte)("Week16Hours", oldValue)
        End Set
    End Property


    Public ReadOnly Property Week16Hours_Label As String
        Get
            Dim dsc As String = ""

            ' The label falls back to "Week 16Hours", under the key "Week16Hours".
            If Not UserGetLabelDsc("Week16Hours", dsc) Then dsc = EnsembleViewModel.GetTextString("Week16Hours", "Week 16Hours")

            Return dsc
        End Get
    End Property


    Public ReadOnly Property Week16Hours_Visible As Boolean
        Get
            ' Readonly or Editable makes week 16 visible in every view mode. Anything else hides
            ' it.
            Select Case UserCodeCheckVisibility("Week16Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Readonly, TortenixCoreEnums.CheckVisibilityEnum.Editable
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.List, TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property


    Public ReadOnly Property Week16Hours_ToolTip As String
        Get
            Dim dsc As String = UserDefinedToolTip("Week16Hours")

            ' The fallback tooltip for the last week field is "Enter Week16Hours".
            If dsc = "" Then dsc = "Enter Week16Hours"

            Return dsc
        End Get
    End Property

End Class
