' Exposes twelve byte-valued hour fields, Week17Hours through Week28Hours, of a teacher contract
' year record for data binding, each with a matching label, visibility flag and tooltip. Reads
' come from the loaded item model when there is one, otherwise from the lookup view model by
' column name, otherwise they yield zero. Writes go only to the item model through
' ChangePropertyValue, and an actual change then raises a property notification, marks the item,
' its parent collection and this view model as modified, and records the old value. Label, tooltip
' and visibility first consult user-defined settings keyed by the same column name and fall back
' to fixed defaults.
Option Strict On
Option Explicit On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class TeacherContractYearViewModel
    Inherits ListModifyItemBaseViewModel

#Region "DB Properties"


#Region "Week17Hours"
''' <summary>
''' The Byte type limits stored hours to 0 through 255. The getter tries its sources in a fixed
''' order, and the first one that is available decides the result.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week17Hours")> Public Property Week17Hours() As Byte
    Get
        ' In design mode every hours property in this file reports 1 without touching ItemModel or
        ' the lookup view model, so neither needs to exist at that point.
        If bootstrapper.isDesignMode Then
            Return 1
        Else
            'Check if view model
            If ItemModel IsNot Nothing Then
                ' When an item model is loaded it always wins, and any lookup view model that is
                ' also set is ignored for reads.
                Return ItemModel.Week17Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' The lookup is by the column name string, so this literal must match the name the
                ' lookup view model stores the value under.
                Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week17Hours")
            Else
                ' Nothing assigned to a Byte becomes 0, so with neither source present the field
                ' reads as zero hours.
                Return Nothing
            End If
        End If
    End Get
    Set(value As Byte)
        ' The setter has no fallback to the lookup view model and reads ItemModel directly, so it
        ' needs an item model to be loaded. The old value is read before the change call so that
        ' PropertyModified receives the value being replaced.
        Dim oldValue = ItemModel.Week17Hours
        ' ChangePropertyValue is handed the target, the new value and the column name, and its
        ' Boolean result decides whether any of the follow-up steps run.
        If ChangePropertyValue(ItemModel.Week17Hours, value, "Week17Hours") Then
            ' The notification is raised after the change has gone through, so a bound reader that
            ' re-reads the property sees the new value.
            RaisePropertyChanged("Week17Hours")
            ' This and the next three steps run only when the value changed. Assigning the
            ' current value again leaves the item, its collection and this view model as they
            ' were, and records no change.
            ItemModel.MarkAsModified()
            ' Only an attached item flags its parent collection. A detached item records the
            ' change on itself and on this view model only.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' The column name and the value captured before the change are passed on, so whatever
            ' PropertyModified records can tell which field changed and what it held before.
            PropertyModified(Of Byte)("Week17Hours", oldValue, True)
        End If
    End Set
End Property

''' <summary>
''' Returns a user defined label for the Week17Hours or the given default value.
''' </summary>
''' <value>Week 17Hours</value>
''' <returns>String</returns>
Public ReadOnly Property Week17Hours_Label() As String
    Get
        ' The label starts empty and is filled by UserGetLabelDsc only when that call reports
        ' success.
        Dim usrLbl As String = ""
        ' When no user label exists, the text is looked up under the column name with "Week
        ' 17Hours" as the default, so an unconfigured field shows that default text.
        If UserGetLabelDsc("Week17Hours", usrLbl) = False Then usrLbl = EnsembleViewModel.GetTextString("Week17Hours", "Week 17Hours")
        Return usrLbl
    End Get
End Property

''' <summary>
''' Visibility comes from the user code check for the column name and is turned into a Boolean for
''' binding.
''' </summary>
Public ReadOnly Property Week17Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("Week17Hours")
            ' An explicit hidden setting wins regardless of view mode.
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            ' With the Ask setting, both the control view mode and every other mode return True,
            ' so the field is shown.
            Case TortenixCoreEnums.CheckVisibilityEnum.Ask
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Control Then
                    Return True
                Else
                    Return True
                End If
            ' Any enum value not listed above hides the field.
            Case Else
                Return False
        End Select
    End Get
End Property

Public ReadOnly Property Week17Hours_ToolTip() As String
    Get
        ' Tooltip text is looked up by the same column name that the value and label use.
        Dim usrTip As String = UserDefinedToolTip("Week17Hours")
        ' In Visual Basic, comparing with "" is also true for Nothing, so a missing tooltip and an
        ' empty one both fall back to the default prompt.
        If usrTip = "" Then usrTip = "Enter Week17Hours"
        Return usrTip
    End Get
End Property
#End Region

#Region "Week18Hours"
''' <summary>
''' Week 18 follows the same read order as the other hours properties: design mode first, then
''' ItemModel, then the lookup view model, then zero.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week18Hours")> Public Property Week18Hours() As Byte
    Get
        If bootstrapper.isDesignMode Then
            Return 1
        Else
            'Check if view model
            If ItemModel IsNot Nothing Then
                ' A loaded item model is read directly, so a value set through the setter is
                ' visible here at once.
                Return ItemModel.Week18Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' GetValue is asked for a Byte, so the lookup side has to supply a value that fits
                ' 0 to 255 for this column.
                Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week18Hours")
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(value As Byte)
        ' oldValue is inferred as Byte from ItemModel.Week18Hours, which matches the type argument
        ' later passed to PropertyModified.
        Dim oldValue = ItemModel.Week18Hours
        If ChangePropertyValue(ItemModel.Week18Hours, value, "Week18Hours") Then
            RaisePropertyChanged("Week18Hours")
            ItemModel.MarkAsModified()
            ' The collection-level flag is what tells the owning list that one of its rows has
            ' unsaved edits.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' The value from before the change goes to PropertyModified, not the one just written.
            PropertyModified(Of Byte)("Week18Hours", oldValue, True)
        End If
    End Set
End Property

''' <summary>
''' Returns a user defined label for the Week18Hours or the given default value.
''' </summary>
''' <value>Week 18Hours</value>
''' <returns>String</returns>
Public ReadOnly Property Week18Hours_Label() As String
    Get
        Dim usrLbl As String = ""
        ' For example, with no user label the result is whatever GetTextString returns for
        ' "Week18Hours", and if that key has no text, "Week 18Hours".
        If UserGetLabelDsc("Week18Hours", usrLbl) = False Then usrLbl = EnsembleViewModel.GetTextString("Week18Hours", "Week 18Hours")
        Return usrLbl
    End Get
End Property

Public ReadOnly Property Week18Hours_Visible() As Boolean
    Get
        ' The settings key is the bare column name, so renaming the property without changing this
        ' string would break the link to stored user settings.
        Select Case UserCodeCheckVisibility("Week18Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Ask
                ' The view mode is tested here, but both branches return True.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Control Then
                    Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property

Public ReadOnly Property Week18Hours_ToolTip() As String
    Get
        Dim usrTip As String = UserDefinedToolTip("Week18Hours")
        ' Only an empty or missing user tooltip is replaced. Any non-empty user text is returned
        ' unchanged.
        If usrTip = "" Then usrTip = "Enter Week18Hours"
        Return usrTip
    End Get
End Property
#End Region

#Region "Week19Hours"
''' <summary>
''' Week 19 is a Byte like its neighbours, so a value above 255 cannot reach ItemModel through this
''' property.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week19Hours")> Public Property Week19Hours() As Byte
    Get
        If bootstrapper.isDesignMode Then
            Return 1
        Else
            'Check if view model
            If ItemModel IsNot Nothing Then
                Return ItemModel.Week19Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' This branch is reached only when ItemModel is Nothing and the lookup view model
                ' is set.
                Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week19Hours")
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(value As Byte)
        ' Reading ItemModel here would fail if no item model were loaded, because the setter has
        ' no null check of its own.
        Dim oldValue = ItemModel.Week19Hours
        If ChangePropertyValue(ItemModel.Week19Hours, value, "Week19Hours") Then
            RaisePropertyChanged("Week19Hours")
            ' The item is marked before the collection and view-model flags, so the item's own
            ' state changes first.
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Byte)("Week19Hours", oldValue, True)
        End If
    End Set
End Property

''' <summary>
''' Returns a user defined label for the Week19Hours or the given default value.
''' </summary>
''' <value>Week 19Hours</value>
''' <returns>String</returns>
Public ReadOnly Property Week19Hours_Label() As String
    Get
        Dim usrLbl As String = ""
        ' UserGetLabelDsc returns its text through the usrLbl argument, which is why the variable
        ' is declared and initialised first.
        If UserGetLabelDsc("Week19Hours", usrLbl) = False Then usrLbl = EnsembleViewModel.GetTextString("Week19Hours", "Week 19Hours")
        Return usrLbl
    End Get
End Property

Public ReadOnly Property Week19Hours_Visible() As Boolean
    Get
        ' Hidden, always-visible and Ask are the three listed cases. Any other value from the
        ' check hides the field.
        Select Case UserCodeCheckVisibility("Week19Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Ask
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Control Then
                    Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property

Public ReadOnly Property Week19Hours_ToolTip() As String
    Get
        Dim usrTip As String = UserDefinedToolTip("Week19Hours")
        ' For example, with no user tooltip configured, this returns "Enter Week19Hours".
        If usrTip = "" Then usrTip = "Enter Week19Hours"
        Return usrTip
    End Get
End Property
#End Region

#Region "Week20Hours"
''' <summary>
''' The VSEditor attribute tags Week 20 with the table name and the column name used in the string
''' lookups below.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week20Hours")> Public Property Week20Hours() As Byte
    Get
        If bootstrapper.isDesignMode Then
            Return 1
        Else
            'Check if view model
            If ItemModel IsNot Nothing Then
                Return ItemModel.Week20Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' Reads through the lookup view model go by name, so a mistyped column string is
                ' caught only at run time, not by the compiler.
                Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week20Hours")
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(value As Byte)
        Dim oldValue = ItemModel.Week20Hours
        ' When the stored value already equals the one assigned, no notification is raised and no
        ' modified flag changes.
        If ChangePropertyValue(ItemModel.Week20Hours, value, "Week20Hours") Then
            RaisePropertyChanged("Week20Hours")
            ItemModel.MarkAsModified()
            ' Attached guards the access to ParentCollection, so the collection is only touched
            ' for an attached item.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Byte)("Week20Hours", oldValue, True)
        End If
    End Set
End Property

''' <summary>
''' Returns a user defined label for the Week20Hours or the given default value.
''' </summary>
''' <value>Week 20Hours</value>
''' <returns>String</returns>
Public ReadOnly Property Week20Hours_Label() As String
    Get
        Dim usrLbl As String = ""
        ' The user label takes precedence. GetTextString is called only when UserGetLabelDsc
        ' returns False.
        If UserGetLabelDsc("Week20Hours", usrLbl) = False Then usrLbl = EnsembleViewModel.GetTextString("Week20Hours", "Week 20Hours")
        Return usrLbl
    End Get
End Property

Public ReadOnly Property Week20Hours_Visible() As Boolean
    Get
        ' The result is recalculated on every read, so a change in user settings shows up the next
        ' time a binding reads the property.
        Select Case UserCodeCheckVisibility("Week20Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Ask
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Control Then
                    Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property

Public ReadOnly Property Week20Hours_ToolTip() As String
    Get
        ' UserDefinedToolTip is given the column name, the same key the label and visibility
        ' checks use.
        Dim usrTip As String = UserDefinedToolTip("Week20Hours")
        If usrTip = "" Then usrTip = "Enter Week20Hours"
        Return usrTip
    End Get
End Property
#End Region

#Region "Week21Hours"
''' <summary>
''' Week 21 returns 1 in design mode, the loaded item's value at run time, or 0 when no source is
''' available.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week21Hours")> Public Property Week21Hours() As Byte
    Get
        If bootstrapper.isDesignMode Then
            Return 1
        Else
            'Check if view model
            If ItemModel IsNot Nothing Then
                Return ItemModel.Week21Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' GetValue(Of Byte) is the only place this property reads from the lookup view
                ' model.
                Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week21Hours")
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(value As Byte)
        Dim oldValue = ItemModel.Week21Hours
        If ChangePropertyValue(ItemModel.Week21Hours, value, "Week21Hours") Then
            ' Listeners bound to Week21Hours are notified only on a real change, as the call sits
            ' inside the If.
            RaisePropertyChanged("Week21Hours")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' The True argument is passed the same way by every hours setter in this file.
            PropertyModified(Of Byte)("Week21Hours", oldValue, True)
        End If
    End Set
End Property

''' <summary>
''' Returns a user defined label for the Week21Hours or the given default value.
''' </summary>
''' <value>Week 21Hours</value>
''' <returns>String</returns>
Public ReadOnly Property Week21Hours_Label() As String
    Get
        Dim usrLbl As String = ""
        ' The default text "Week 21Hours" is used only when both the user label and the
        ' text-string lookup come up empty.
        If UserGetLabelDsc("Week21Hours", usrLbl) = False Then usrLbl = EnsembleViewModel.GetTextString("Week21Hours", "Week 21Hours")
        Return usrLbl
    End Get
End Property

Public ReadOnly Property Week21Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("Week21Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Ask
                ' Both paths under Ask return True, so switching view mode does not change what
                ' this property returns.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Control Then
                    Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property

Public ReadOnly Property Week21Hours_ToolTip() As String
    Get
        Dim usrTip As String = UserDefinedToolTip("Week21Hours")
        ' The fallback prompt is built from the column name, giving "Enter Week21Hours".
        If usrTip = "" Then usrTip = "Enter Week21Hours"
        Return usrTip
    End Get
End Property
#End Region

#Region "Week22Hours"
''' <summary>
''' Week 22 has the same shape as the other hours properties, so a change to the read order has to
''' be copied to each property to keep them alike.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week22Hours")> Public Property Week22Hours() As Byte
    Get
        If bootstrapper.isDesignMode Then
            Return 1
        Else
            'Check if view model
            If ItemModel IsNot Nothing Then
                Return ItemModel.Week22Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' The lookup path serves reads when no item model is loaded; the setter below
                ' never writes to it.
                Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week22Hours")
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(value As Byte)
        Dim oldValue = ItemModel.Week22Hours
        ' ChangePropertyValue receives the item model's own Week22Hours as its target, and the
        ' setter does not assign ItemModel.Week22Hours anywhere else.
        If ChangePropertyValue(ItemModel.Week22Hours, value, "Week22Hours") Then
            RaisePropertyChanged("Week22Hours")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            ' This flag marks the view model as changed, while MarkAsModified marks the underlying
            ' item.
            Modified = True
            PropertyModified(Of Byte)("Week22Hours", oldValue, True)
        End If
    End Set
End Property

''' <summary>
''' Returns a user defined label for the Week22Hours or the given default value.
''' </summary>
''' <value>Week 22Hours</value>
''' <returns>String</returns>
Public ReadOnly Property Week22Hours_Label() As String
    Get
        Dim usrLbl As String = ""
        ' The key "Week22Hours" must stay the same across label, tooltip and visibility, because
        ' each looks up user settings under it.
        If UserGetLabelDsc("Week22Hours", usrLbl) = False Then usrLbl = EnsembleViewModel.GetTextString("Week22Hours", "Week 22Hours")
        Return usrLbl
    End Get
End Property

Public ReadOnly Property Week22Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("Week22Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Ask
                ' The ViewMode test in the Ask case leads to True in both branches.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Control Then
                    Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property

Public ReadOnly Property Week22Hours_ToolTip() As String
    Get
        Dim usrTip As String = UserDefinedToolTip("Week22Hours")
        ' A user tooltip made only of spaces is not empty, so it is returned as is.
        If usrTip = "" Then usrTip = "Enter Week22Hours"
        Return usrTip
    End Get
End Property
#End Region

#Region "Week23Hours"
''' <summary>
''' Week 23 hours go through the same value, label, visibility and tooltip path as the other weeks.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week23Hours")> Public Property Week23Hours() As Byte
    Get
        If bootstrapper.isDesignMode Then
            Return 1
        Else
            'Check if view model
            If ItemModel IsNot Nothing Then
                ' The item model's Week23Hours is returned directly, with no conversion or
                ' clamping.
                Return ItemModel.Week23Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week23Hours")
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(value As Byte)
        Dim oldValue = ItemModel.Week23Hours
        ' A failed or unchanged assignment leaves every modified flag as it was, because all
        ' follow-up steps sit inside this If.
        If ChangePropertyValue(ItemModel.Week23Hours, value, "Week23Hours") Then
            RaisePropertyChanged("Week23Hours")
            ItemModel.MarkAsModified()
            ' Without Attached set, the collection's Modified flag is left unchanged by this edit.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Byte)("Week23Hours", oldValue, True)
        End If
    End Set
End Property

''' <summary>
''' Returns a user defined label for the Week23Hours or the given default value.
''' </summary>
''' <value>Week 23Hours</value>
''' <returns>String</returns>
Public ReadOnly Property Week23Hours_Label() As String
    Get
        Dim usrLbl As String = ""
        ' GetTextString is given both the key and the default text, so it has a fallback for an
        ' unknown key.
        If UserGetLabelDsc("Week23Hours", usrLbl) = False Then usrLbl = EnsembleViewModel.GetTextString("Week23Hours", "Week 23Hours")
        Return usrLbl
    End Get
End Property

Public ReadOnly Property Week23Hours_Visible() As Boolean
    Get
        ' AlwaysHidden returns False and AlwaysVisible returns True, whatever the view mode.
        Select Case UserCodeCheckVisibility("Week23Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Ask
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Control Then
                    Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property

Public ReadOnly Property Week23Hours_ToolTip() As String
    Get
        Dim usrTip As String = UserDefinedToolTip("Week23Hours")
        ' The default prompt is used for both Nothing and "" from UserDefinedToolTip.
        If usrTip = "" Then usrTip = "Enter Week23Hours"
        Return usrTip
    End Get
End Property
#End Region

#Region "Week24Hours"
''' <summary>
''' Week 24 is stored as a Byte, so whole hours from 0 to 255 are the only values it can hold.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week24Hours")> Public Property Week24Hours() As Byte
    Get
        If bootstrapper.isDesignMode Then
            Return 1
        Else
            'Check if view model
            If ItemModel IsNot Nothing Then
                Return ItemModel.Week24Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' The lookup view model is used only as a read fallback and is never consulted
                ' once ItemModel is set.
                Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week24Hours")
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(value As Byte)
        ' The old value is taken first because ChangePropertyValue works on ItemModel.Week24Hours
        ' directly.
        Dim oldValue = ItemModel.Week24Hours
        If ChangePropertyValue(ItemModel.Week24Hours, value, "Week24Hours") Then
            RaisePropertyChanged("Week24Hours")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' PropertyModified gets the old value as a Byte, matching the property's type.
            PropertyModified(Of Byte)("Week24Hours", oldValue, True)
        End If
    End Set
End Property

''' <summary>
''' Returns a user defined label for the Week24Hours or the given default value.
''' </summary>
''' <value>Week 24Hours</value>
''' <returns>String</returns>
Public ReadOnly Property Week24Hours_Label() As String
    Get
        Dim usrLbl As String = ""
        ' For example, a user label of "Hours wk 24" is returned as is, and GetTextString is not
        ' called.
        If UserGetLabelDsc("Week24Hours", usrLbl) = False Then usrLbl = EnsembleViewModel.GetTextString("Week24Hours", "Week 24Hours")
        Return usrLbl
    End Get
End Property

Public ReadOnly Property Week24Hours_Visible() As Boolean
    Get
        Select Case UserCodeCheckVisibility("Week24Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Ask
                ' Under Ask the field is shown in both branches of this view mode test.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Control Then
                    Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property

Public ReadOnly Property Week24Hours_ToolTip() As String
    Get
        Dim usrTip As String = UserDefinedToolTip("Week24Hours")
        ' Any non-empty text from the user tooltip lookup is returned unchanged.
        If usrTip = "" Then usrTip = "Enter Week24Hours"
        Return usrTip
    End Get
End Property
#End Region

#Region "Week25Hours"
''' <summary>
''' Week 25 uses the same sources as the others: design mode gives 1, the item model its stored
''' value, the lookup view model the named column, and 0 otherwise.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week25Hours")> Public Property Week25Hours() As Byte
    Get
        If bootstrapper.isDesignMode Then
            Return 1
        Else
            'Check if view model
            If ItemModel IsNot Nothing Then
                Return ItemModel.Week25Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week25Hours")
            Else
                ' A missing source and a stored zero both read as 0, so callers cannot tell them
                ' apart by value.
                Return Nothing
            End If
        End If
    End Get
    Set(value As Byte)
        Dim oldValue = ItemModel.Week25Hours
        If ChangePropertyValue(ItemModel.Week25Hours, value, "Week25Hours") Then
            ' The notification uses the same name string as the property, which is what bindings
            ' to Week25Hours listen for.
            RaisePropertyChanged("Week25Hours")
            ItemModel.MarkAsModified()
            ' Flagging the parent collection lets list-level save logic find this row without
            ' checking each item.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Byte)("Week25Hours", oldValue, True)
        End If
    End Set
End Property

''' <summary>
''' Returns a user defined label for the Week25Hours or the given default value.
''' </summary>
''' <value>Week 25Hours</value>
''' <returns>String</returns>
Public ReadOnly Property Week25Hours_Label() As String
    Get
        Dim usrLbl As String = ""
        ' UserGetLabelDsc is checked against False, so any True result keeps the text it filled
        ' in.
        If UserGetLabelDsc("Week25Hours", usrLbl) = False Then usrLbl = EnsembleViewModel.GetTextString("Week25Hours", "Week 25Hours")
        Return usrLbl
    End Get
End Property

Public ReadOnly Property Week25Hours_Visible() As Boolean
    Get
        ' The same column key as the value property picks this field's visibility setting.
        Select Case UserCodeCheckVisibility("Week25Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Ask
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Control Then
                    Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property

Public ReadOnly Property Week25Hours_ToolTip() As String
    Get
        Dim usrTip As String = UserDefinedToolTip("Week25Hours")
        ' With no user tooltip, this returns "Enter Week25Hours".
        If usrTip = "" Then usrTip = "Enter Week25Hours"
        Return usrTip
    End Get
End Property
#End Region

#Region "Week26Hours"
''' <summary>
''' Week 26 follows the pattern, and its getter never writes to any state.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week26Hours")> Public Property Week26Hours() As Byte
    Get
        If bootstrapper.isDesignMode Then
            Return 1
        Else
            'Check if view model
            If ItemModel IsNot Nothing Then
                Return ItemModel.Week26Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' The lookup view model serves reads by name when the item model is Nothing.
                Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week26Hours")
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(value As Byte)
        Dim oldValue = ItemModel.Week26Hours
        ' Only a changed value makes it past this test. Re-assigning the current hours has no side
        ' effects.
        If ChangePropertyValue(ItemModel.Week26Hours, value, "Week26Hours") Then
            RaisePropertyChanged("Week26Hours")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' The value from before the change lets whatever PropertyModified records show it next
            ' to the new one.
            PropertyModified(Of Byte)("Week26Hours", oldValue, True)
        End If
    End Set
End Property

''' <summary>
''' Returns a user defined label for the Week26Hours or the given default value.
''' </summary>
''' <value>Week 26Hours</value>
''' <returns>String</returns>
Public ReadOnly Property Week26Hours_Label() As String
    Get
        Dim usrLbl As String = ""
        ' The user label wins. Otherwise the text lookup for "Week26Hours" with default "Week
        ' 26Hours" supplies the text.
        If UserGetLabelDsc("Week26Hours", usrLbl) = False Then usrLbl = EnsembleViewModel.GetTextString("Week26Hours", "Week 26Hours")
        Return usrLbl
    End Get
End Property

Public ReadOnly Property Week26Hours_Visible() As Boolean
    Get
        ' Visibility is worked out fresh on each read and is not cached in this view model.
        Select Case UserCodeCheckVisibility("Week26Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Ask
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Control Then
                    Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property

Public ReadOnly Property Week26Hours_ToolTip() As String
    Get
        Dim usrTip As String = UserDefinedToolTip("Week26Hours")
        ' UserDefinedToolTip is asked under the column key, and only its empty result is replaced.
        If usrTip = "" Then usrTip = "Enter Week26Hours"
        Return usrTip
    End Get
End Property
#End Region

#Region "Week27Hours"
''' <summary>
''' Week 27 has the same four members as every week in this file: value, label, visibility and
''' tooltip.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week27Hours")> Public Property Week27Hours() As Byte
    Get
        If bootstrapper.isDesignMode Then
            Return 1
        Else
            'Check if view model
            If ItemModel IsNot Nothing Then
                Return ItemModel.Week27Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week27Hours")
            Else
                ' Nothing here is the Byte default 0, not a null reference.
                Return Nothing
            End If
        End If
    End Get
    Set(value As Byte)
        Dim oldValue = ItemModel.Week27Hours
        ' The column name passed here must match the one passed to RaisePropertyChanged and
        ' PropertyModified for the three to refer to the same field.
        If ChangePropertyValue(ItemModel.Week27Hours, value, "Week27Hours") Then
            RaisePropertyChanged("Week27Hours")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            ' The view model's own Modified flag is set even when the item is not attached to a
            ' collection.
            Modified = True
            PropertyModified(Of Byte)("Week27Hours", oldValue, True)
        End If
    End Set
End Property

''' <summary>
''' Returns a user defined label for the Week27Hours or the given default value.
''' </summary>
''' <value>Week 27Hours</value>
''' <returns>String</returns>
Public ReadOnly Property Week27Hours_Label() As String
    Get
        Dim usrLbl As String = ""
        ' With no user label and no text entry, the result is the default "Week 27Hours".
        If UserGetLabelDsc("Week27Hours", usrLbl) = False Then usrLbl = EnsembleViewModel.GetTextString("Week27Hours", "Week 27Hours")
        Return usrLbl
    End Get
End Property

Public ReadOnly Property Week27Hours_Visible() As Boolean
    Get
        ' Any value other than the three listed ones reaches Case Else and hides the field.
        Select Case UserCodeCheckVisibility("Week27Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Ask
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Control Then
                    Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property

Public ReadOnly Property Week27Hours_ToolTip() As String
    Get
        Dim usrTip As String = UserDefinedToolTip("Week27Hours")
        ' The prompt uses the column name as is, giving "Enter Week27Hours".
        If usrTip = "" Then usrTip = "Enter Week27Hours"
        Return usrTip
    End Get
End Property
#End Region

#Region "Week28Hours"
''' <summary>
''' Week 28 is the last hours field in this file and follows the same read and write rules as the
''' others.
''' </summary>
<VSEditor("tblTeacherContractYear", "Week28Hours")> Public Property Week28Hours() As Byte
    Get
        If bootstrapper.isDesignMode Then
            Return 1
        Else
            'Check if view model
            If ItemModel IsNot Nothing Then
                Return ItemModel.Week28Hours
            ElseIf LKTeacherContractYearViewModel IsNot Nothing Then
                ' GetValue(Of Byte) reads the named column from the lookup view model when no item
                ' model is loaded.
                Return LKTeacherContractYearViewModel.GetValue(Of Byte)("Week28Hours")
            Else
                Return Nothing
            End If
        End If
    End Get
    Set(value As Byte)
        Dim oldValue = ItemModel.Week28Hours
        ' The same guarded sequence of notify, mark and record runs here as in the other setters.
        If ChangePropertyValue(ItemModel.Week28Hours, value, "Week28Hours") Then
            RaisePropertyChanged("Week28Hours")
            ItemModel.MarkAsModified()
            ' Only an attached item has its parent collection flagged.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Byte)("Week28Hours", oldValue, True)
        End If
    End Set
End Property

''' <summary>
''' Returns a user defined label for the Week28Hours or the given default value.
''' </summary>
''' <value>Week 28Hours</value>
''' <returns>String</returns>
Public ReadOnly Property Week28Hours_Label() As String
    Get
        Dim usrLbl As String = ""
        ' For example, with no user label this returns the text stored under "Week28Hours", or
        ' "Week 28Hours" if there is none.
        If UserGetLabelDsc("Week28Hours", usrLbl) = False Then usrLbl = EnsembleViewModel.GetTextString("Week28Hours", "Week 28Hours")
        Return usrLbl
    End Get
End Property

Public ReadOnly Property Week28Hours_Visible() As Boolean
    Get
        ' The user code check decides visibility, and the Select turns its enum result into True
        ' or False.
        Select Case UserCodeCheckVisibility("Week28Hours")
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Ask
                If ViewMode = TortenixCoreEnums.ViewModeEnum.Control Then
                    Return True
                Else
                    Return True
                End If
            Case Else
                Return False
        End Select
    End Get
End Property

Public ReadOnly Property Week28Hours_ToolTip() As String
    Get
        Dim usrTip As String = UserDefinedToolTip("Week28Hours")
        ' Nothing and "" both count as empty here, so either gives "Enter Week28Hours".
        If usrTip = "" Then usrTip = "Enter Week28Hours"
        Return usrTip
    End Get
End Property
#End Region


#End Region

End Class
