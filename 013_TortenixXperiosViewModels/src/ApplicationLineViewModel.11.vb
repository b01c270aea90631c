' Exposes a set of application-line fields from the underlying ItemModel to a bound UI. Each field
' has a value property that reads and writes ItemModel, plus companion Label, Visible and ToolTip
' properties, and sometimes Formatted and IsChecked properties that user configuration can
' override. Every value setter follows the same order: record the old value, call
' ChangePropertyValue and raise notifications only if it reports a change, mark the model
' modified, mark the parent collection and this line modified, and finally call PropertyModified.
' When ItemModel is Nothing, getters return the type's default and setters do nothing, while
' design mode returns fixed sample values without touching the model.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

#Region "Public Functions"

    ''' <summary>
    ''' Presents the optional LedgerCode as a checkbox: the getter reads True exactly when
    ''' LedgerCode holds a value, so checked and unchecked stay tied to the nullable rather than to
    ''' a separate flag.
    ''' </summary>
    Public Property LedgerCode_IsChecked As Boolean
        Get
            Return LedgerCode.HasValue
        End Get
        Set(value As Boolean)
            ' The old state is read before any clearing so that PropertyModified receives the
            ' checkbox state as it was before this assignment.
            Dim oldValue = LedgerCode.HasValue

            ' Only unchecking has an effect on data: it clears LedgerCode. Checking leaves
            ' LedgerCode untouched, so the getter keeps returning False until a code is assigned
            ' through another path.
            If value = False Then
                LedgerCode = Nothing
            End If

            RaisePropertyChanged("LedgerCode_IsChecked")
            ' Visibility is re-raised because the read-only rule in LedgerCode_Visible depends on
            ' LedgerCode.HasValue while inserting.
            RaisePropertyChanged("LedgerCode_Visible")
            PropertyModified("LedgerCode_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Maps the user's visibility setting for LedgerCode to a Boolean. For example, CheckBox_True
    ''' always shows the field, while CheckBox_True_ReadOnly on a line in Insert mode with no
    ''' LedgerCode hides it.
    ''' </summary>
    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            '0 = TORTENIX CORE DEV - Identifies whether the field is visible or not
            Select Case UserCodeCheckVisibility("LedgerCode")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_True_ReadOnly
                    'Hide when the record is NEW
                    If ViewMode <> Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        Return True
                    Else
                        ' In Insert mode the read-only field is shown only once it already carries
                        ' a value, so a new line with LedgerCode unset hides it.
                        Return LedgerCode.HasValue
                    End If
                ' Any setting not matched above, including ones added to the enum later, hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the user-configured tooltip for LedgerCode, normalising the value "0" to an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property LedgerCode_ToolTip As String
        Get
            '0 - Get the user defined tooltip
            Dim userToolTip As String = UserDefinedToolTip("LedgerCode")
            ' "0" from UserDefinedToolTip is treated as no tooltip, so a result of "0" yields ""
            ' and any other text passes through unchanged.
            If userToolTip = "0" Then userToolTip = ""

            Return userToolTip
        End Get
    End Property

''' <summary>
''' Binds this property to the LedgerCodeRef column of tblApplicationLine for the editor, declaring
''' a maximum length of 50.
''' </summary>
<Core.VSEditor("tblApplicationLine", "LedgerCodeRef", MaxLength:=50)>
    Public Property LedgerCodeRef As String
        Get
            ' In the designer a literal string is returned so bound controls show text without a
            ' loaded model.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(LedgerCodeRef Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.LedgerCodeRef
                End If
            End If

            ' Reached when there is no ItemModel, so bindings receive Nothing instead of an
            ' exception.
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is silently ignored, so this field cannot be cleared with Nothing;
            ' assigning "" is the way to empty it.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                ' The previous value is captured before ChangePropertyValue runs so that
                ' PropertyModified can report what was replaced.
                Dim oldValue = ItemModel.LedgerCodeRef
                ' The LedgerCodeRef notification is raised only when ChangePropertyValue returns
                ' True; the modified marking below runs on every non-Nothing assignment, even when
                ' the value is the same.
                If ChangePropertyValue(ItemModel.LedgerCodeRef, value, "LedgerCodeRef") Then RaisePropertyChanged("LedgerCodeRef")

                'Mark the underlying data as modified so that the update functions will be called
                ItemModel.MarkAsModified()
                ' ParentCollection is only touched while the line is Attached, so a detached line
                ' can still be edited without reaching a parent.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True

                ' PropertyModified is called last, after the model and both Modified flags are
                ' updated, so any handler it reaches sees the line already marked modified.
                PropertyModified("LedgerCodeRef", oldValue, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' A user-defined label wins: when UserGetLabelDsc returns True, the text it leaves in
    ''' defaultValue is returned; otherwise the language lookup runs with the field key and an
    ''' English fallback.
    ''' </summary>
    Public ReadOnly Property LedgerCodeRef_Label As String
        Get
            Dim defaultValue As String = ""
            If UserGetLabelDsc("LedgerCodeRef", defaultValue) = False Then
                Return XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
            End If
            Return defaultValue
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as the other _Visible properties, but in Insert mode the test is a
    ''' non-empty string; VB treats Nothing as equal to "", so an unset reference is hidden as well.
    ''' </summary>
    Public ReadOnly Property LedgerCodeRef_Visible As Boolean
        Get
            '0 = TORTENIX CORE DEV - Identifies whether the field is visible or not
            Select Case UserCodeCheckVisibility("LedgerCodeRef")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_True_ReadOnly
                    If ViewMode <> Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        Return True
                    Else
                        Return LedgerCodeRef <> ""
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the user tooltip for LedgerCodeRef, with "0" normalised to an empty string.
    ''' </summary>
    Public ReadOnly Property LedgerCodeRef_ToolTip As String
        Get
            '0 - Get the user defined tooltip
            Dim userToolTip As String = UserDefinedToolTip("LedgerCodeRef")
            If userToolTip = "0" Then userToolTip = ""

            Return userToolTip
        End Get
    End Property

''' <summary>
''' Nullable Guid column; unlike the string fields, its setter accepts Nothing, which clears the
''' link.
''' </summary>
<Core.VSEditor("tblApplicationLine", "LinkedHireRemission")>
    Public Property LinkedHireRemission As Guid?
        Get
            ' Design mode returns a fixed parsed Guid so the designer has a value to bind.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Whether the model holds no value or there is no model at all, the result is
                ' Nothing, so callers only need to test HasValue.
                If ItemModel IsNot Nothing AndAlso ItemModel.LinkedHireRemission.HasValue Then
                    Return ItemModel.LinkedHireRemission
                End If
            End If

            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.LinkedHireRemission
                If ChangePropertyValue(ItemModel.LinkedHireRemission, value, "LinkedHireRemission") Then
                    RaisePropertyChanged("LinkedHireRemission")
                    ' Visibility is re-raised with the value because, in Insert mode,
                    ' LinkedHireRemission_Visible depends on HasValue.
                    RaisePropertyChanged("LinkedHireRemission_Visible")
                End If

                'Mark the underlying data as modified so that the update functions will be called
                ItemModel.MarkAsModified()
                ' As with the other setters, parent and line Modified flags are set even when
                ' ChangePropertyValue reports no change.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True

                PropertyModified("LinkedHireRemission", oldValue, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from user configuration, otherwise the language string keyed by "LinkedHireRemission".
    ''' </summary>
    Public ReadOnly Property LinkedHireRemission_Label As String
        Get
            Dim defaultValue As String = ""
            If UserGetLabelDsc("LinkedHireRemission", defaultValue) = False Then
                Return XperiosLanguage.GetLanguageString("LinkedHireRemission", "Linked Hire Remission")
            End If
            Return defaultValue
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of LinkedHireRemission: checked means a Guid is present.
    ''' </summary>
    Public Property LinkedHireRemission_IsChecked As Boolean
        Get
            Return LinkedHireRemission.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = LinkedHireRemission.HasValue

            If value = False Then
                ' Clearing goes through the LinkedHireRemission setter, so the model marking,
                ' Modified flags and that property's own notifications happen there before the
                ' checkbox notifications below.
                LinkedHireRemission = Nothing
            End If

            RaisePropertyChanged("LinkedHireRemission_IsChecked")
            RaisePropertyChanged("LinkedHireRemission_Visible")
            ' PropertyModified is called even when checking the box changed nothing, in which case
            ' the old and current states are both False.
            PropertyModified("LinkedHireRemission_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' For the read-only setting, the field stays hidden on a new line until a linked Guid is
    ''' present.
    ''' </summary>
    Public ReadOnly Property LinkedHireRemission_Visible As Boolean
        Get
            '0 = TORTENIX CORE DEV - Identifies whether the field is visible or not
            Select Case UserCodeCheckVisibility("LinkedHireRemission")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_True_ReadOnly
                    'Hide when the record is NEW
                    If ViewMode <> Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        Return True
                    Else
                        Return LinkedHireRemission.HasValue
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User tooltip for LinkedHireRemission, with "0" normalised to empty.
    ''' </summary>
    Public ReadOnly Property LinkedHireRemission_ToolTip As String
        Get
            '0 - Get the user defined tooltip
            Dim userToolTip As String = UserDefinedToolTip("LinkedHireRemission")
            If userToolTip = "0" Then userToolTip = ""

            Return userToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display text for LinkedHireRemissionAmt: user formatting wins when UserGetFormattedValue
    ''' returns True; otherwise the amount is formatted as currency.
    ''' </summary>
    Public ReadOnly Property LinkedHireRemissionAmt_Formatted As String
        Get
            Dim defaultValue As String = ""
            If UserGetFormattedValue("LinkedHireRemissionAmt", defaultValue) = False Then
                ' "{0:c}" uses the current culture's currency format, so 1234.5 becomes
                ' "$1,234.50" under en-US; a missing model gives 0, which shows as "$0.00".
                Return String.Format("{0:c}", LinkedHireRemissionAmt)
            End If
            Return defaultValue
        End Get
    End Property

<Core.VSEditor("tblApplicationLine", "LinkedHireRemissionAmt")>
    Public Property LinkedHireRemissionAmt As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' Design mode shows an amount of 1 so currency formatting can be previewed.
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.LinkedHireRemissionAmt
                End If
            End If

            ' Returning Nothing from a Decimal property yields 0, so a missing model reads as a
            ' zero amount.
            Return Nothing
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.LinkedHireRemissionAmt
                If ChangePropertyValue(ItemModel.LinkedHireRemissionAmt, value, "LinkedHireRemissionAmt") Then
                    RaisePropertyChanged("LinkedHireRemissionAmt")
                    ' The formatted text is re-raised with the raw value because
                    ' LinkedHireRemissionAmt_Formatted is computed from it on every read.
                    RaisePropertyChanged("LinkedHireRemissionAmt_Formatted")

                End If

                'Mark the underlying data as modified so that the update functions will be called
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True

                PropertyModified("LinkedHireRemissionAmt", oldValue, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from user configuration, otherwise the language string keyed by
    ''' "LinkedHireRemissionAmt".
    ''' </summary>
    Public ReadOnly Property LinkedHireRemissionAmt_Label As String
        Get
            Dim defaultValue As String = ""
            If UserGetLabelDsc("LinkedHireRemissionAmt", defaultValue) = False Then
                Return XperiosLanguage.GetLanguageString("LinkedHireRemissionAmt", "Linked Hire Remission Amt")
            End If
            Return defaultValue
        End Get
    End Property

    Public ReadOnly Property LinkedHireRemissionAmt_Visible As Boolean
        Get
            '0 = TORTENIX CORE DEV - Identifies whether the field is visible or not
            Select Case UserCodeCheckVisibility("LinkedHireRemissionAmt")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_True_ReadOnly
                    If ViewMode <> Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        Return True
                    Else
                        ' A Decimal has no empty state, so zero counts as empty while inserting: 0
                        ' hides the read-only field and 0.01 shows it.
                        Return LinkedHireRemissionAmt <> 0
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User tooltip for LinkedHireRemissionAmt, with "0" normalised to empty.
    ''' </summary>
    Public ReadOnly Property LinkedHireRemissionAmt_ToolTip As String
        Get
            '0 - Get the user defined tooltip
            Dim userToolTip As String = UserDefinedToolTip("LinkedHireRemissionAmt")
            If userToolTip = "0" Then userToolTip = ""

            Return userToolTip
        End Get
    End Property

''' <summary>
''' Boolean column; the setter has no Nothing guard because a Boolean cannot hold Nothing.
''' </summary>
<Core.VSEditor("tblApplicationLine", "LookedAfterChild")>
    Public Property LookedAfterChild As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.LookedAfterChild
                End If
            End If

            ' Returning Nothing from a Boolean property yields False, so a missing model reads as
            ' unchecked.
            Return Nothing
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.LookedAfterChild
                If ChangePropertyValue(ItemModel.LookedAfterChild, value, "LookedAfterChild") Then
                    ' Only the value itself is notified here; no other property of this line is
                    ' raised from this setter.
                    RaisePropertyChanged("LookedAfterChild")

                End If

                'Mark the underlying data as modified so that the update functions will be called
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True

                PropertyModified("LookedAfterChild", oldValue, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from user configuration, otherwise the language string keyed by "LookedAfterChild".
    ''' </summary>
    Public ReadOnly Property LookedAfterChild_Label As String
        Get
            Dim defaultValue As String = ""
            If UserGetLabelDsc("LookedAfterChild", defaultValue) = False Then
                Return XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            End If
            Return defaultValue
        End Get
    End Property

    Public ReadOnly Property LookedAfterChild_Visible As Boolean
        Get
            '0 = TORTENIX CORE DEV - Identifies whether the field is visible or not
            Select Case UserCodeCheckVisibility("LookedAfterChild")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_True
                    Return True
                ' Both branches of the read-only case return True, so with this setting the field
                ' is shown in every view mode, including Insert.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_True_ReadOnly
                    If ViewMode <> Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User tooltip for LookedAfterChild, with "0" normalised to empty.
    ''' </summary>
    Public ReadOnly Property LookedAfterChild_ToolTip As String
        Get
            '0 - Get the user defined tooltip
            Dim userToolTip As String = UserDefinedToolTip("LookedAfterChild")
            If userToolTip = "0" Then userToolTip = ""

            Return userToolTip
        End Get
    End Property

''' <summary>
''' Nullable Guid column whose setter accepts Nothing to clear it; its checkbox is
''' MedicalInformationForm_IsChecked.
''' </summary>
<Core.VSEditor("tblApplicationLine", "MedicalInformationForm")>
    Public Property MedicalInformationForm As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' An empty model value and a missing model both return Nothing.
                If ItemModel IsNot Nothing AndAlso ItemModel.MedicalInformationForm.HasValue Then
                    Return ItemModel.MedicalInformationForm
                End If
            End If

            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.MedicalInformationForm
                If ChangePropertyValue(ItemModel.MedicalInformationForm, value, "MedicalInformationForm") Then
                    RaisePropertyChanged("MedicalInformationForm")
                    RaisePropertyChanged("MedicalInformationForm_Visible")
                    ' Besides the value and its visibility, the
                    ' MedicalInformationForm_TortenixFormLK notification is raised so bindings to
                    ' that property refresh whenever this Guid changes.
                    RaisePropertyChanged("MedicalInformationForm_TortenixFormLK")
                End If

                'Mark the underlying data as modified so that the update functions will be called
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True

                PropertyModified("MedicalInformationForm", oldValue, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from user configuration; the same text is also used as the title of the message shown
    ''' when no forms exist.
    ''' </summary>
    Public ReadOnly Property MedicalInformationForm_Label As String
        Get
            Dim defaultValue As String = ""
            If UserGetLabelDsc("MedicalInformationForm", defaultValue) = False Then
                Return XperiosLanguage.GetLanguageString("MedicalInformationForm", "Medical Information Form")
            End If
            Return defaultValue
        End Get
    End Property

    ''' <summary>
    ''' Checkbox for MedicalInformationForm: unchecking clears it, and checking tries to select a
    ''' default form from AvailableTortenixFormLK.
    ''' </summary>
    Public Property MedicalInformationForm_IsChecked As Boolean
        Get
            Return MedicalInformationForm.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = MedicalInformationForm.HasValue

            If value = False Then
                ' Clearing goes through the MedicalInformationForm setter, so model marking and
                ' the lookup notification happen there.
                MedicalInformationForm = Nothing
            Else
                ' Checking the box with no forms available only shows a message, so the field
                ' stays unset and the IsChecked getter still returns False. With forms available,
                ' the first entry of AvailableTortenixFormLK is picked as the default.
                If AvailableTortenixFormLK.Count = 0 Then
                    DisplayMessage("Select " & MedicalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
                Else
                    MedicalInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
                    RaisePropertyChanged("MedicalInformationForm_TortenixFormLK")
                End If
            End If

            ' These notifications and PropertyModified run on every branch, including the
            ' message-only one, where the old and current states are both False.
            RaisePropertyChanged("MedicalInformationForm_IsChecked")
            RaisePropertyChanged("MedicalInformationForm_Visible")
            PropertyModified("MedicalInformationForm_IsChecked", oldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Uses the read-only rule with HasValue, so on a new line the field stays hidden until a form
    ''' is chosen.
    ''' </summary>
    Public ReadOnly Property MedicalInformationForm_Visible As Boolean
        Get
            '0 = TORTENIX CORE DEV - Identifies whether the field is visible or not
            Select Case UserCodeCheckVisibility("MedicalInformationForm")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_True_ReadOnly
                    'Hide when the record is NEW
                    If ViewMode <> Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        Return True
                    Else
                        Return MedicalInformationForm.HasValue
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User tooltip for MedicalInformationForm, with "0" normalised to empty.
    ''' </summary>
    Public ReadOnly Property MedicalInformationForm_ToolTip As String
        Get
            '0 - Get the user defined tooltip
            Dim userToolTip As String = UserDefinedToolTip("MedicalInformationForm")
            If userToolTip = "0" Then userToolTip = ""

            Return userToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display text for MedicalInformationXML: user formatting wins when UserGetFormattedValue
    ''' returns True; otherwise the raw text is passed through CoreFunctions.FormatXMLContent.
    ''' </summary>
    Public ReadOnly Property MedicalInformationXML_Formatted As String
        Get
            Dim defaultValue As String = ""
            If UserGetFormattedValue("MedicalInformationXML", defaultValue) = False Then
                Return Core.CoreFunctions.FormatXMLContent(MedicalInformationXML)
            End If
            Return defaultValue
        End Get
    End Property

''' <summary>
''' Binds to the MedicalInformationXML column of tblApplicationLine with a declared maximum length
''' of 10000.
''' </summary>
<Core.VSEditor("tblApplicationLine", "MedicalInformationXML", MaxLength:=10000)>
    Public Property MedicalInformationXML As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(MedicalInformationXML Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.MedicalInformationXML
                End If
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored; assigning "" is the way to clear the XML.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.MedicalInformationXML
                If ChangePropertyValue(ItemModel.MedicalInformationXML, value, "MedicalInformationXML") Then
                    RaisePropertyChanged("MedicalInformationXML")
                    ' The formatted view is re-raised together with the raw value because it is
                    ' recomputed from MedicalInformationXML on each read.
                    RaisePropertyChanged("MedicalInformationXML_Formatted")
                End If

                'Mark the underlying data as modified so that the update functions will be called
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True

                PropertyModified("MedicalInformationXML", oldValue, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from user configuration, otherwise the language string keyed by
    ''' "MedicalInformationXML".
    ''' </summary>
    Public ReadOnly Property MedicalInformationXML_Label As String
        Get
            Dim defaultValue As String = ""
            If UserGetLabelDsc("MedicalInformationXML", defaultValue) = False Then
                Return XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
            End If
            Return defaultValue
        End Get
    End Property

    Public ReadOnly Property MedicalInformationXML_Visible As Boolean
        Get
            '0 = TORTENIX CORE DEV - Identifies whether the field is visible or not
            Select Case UserCodeCheckVisibility("MedicalInformationXML")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_True_ReadOnly
                    If ViewMode <> Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        Return True
                    Else
                        ' In Insert mode the read-only field appears only once the XML is
                        ' non-empty, with Nothing treated as "".
                        Return MedicalInformationXML <> ""
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User tooltip for MedicalInformationXML, with "0" normalised to empty.
    ''' </summary>
    Public ReadOnly Property MedicalInformationXML_ToolTip As String
        Get
            '0 - Get the user defined tooltip
            Dim userToolTip As String = UserDefinedToolTip("MedicalInformationXML")
            If userToolTip = "0" Then userToolTip = ""

            Return userToolTip
        End Get
    End Property

''' <summary>
''' Free-text column of tblApplicationLine with a declared maximum length of 10000; it has no
''' formatted companion.
''' </summary>
<Core.VSEditor("tblApplicationLine", "MedicalNotes", MaxLength:=10000)>
    Public Property MedicalNotes As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(MedicalNotes Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.MedicalNotes
                End If
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored; assigning "" clears the notes.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.MedicalNotes
                If ChangePropertyValue(ItemModel.MedicalNotes, value, "MedicalNotes") Then
                    RaisePropertyChanged("MedicalNotes")

                End If

                'Mark the underlying data as modified so that the update functions will be called
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True

                ' Reported after the model and Modified flags are updated, matching the order used
                ' by every setter in this class part.
                PropertyModified("MedicalNotes", oldValue, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from user configuration, otherwise the language string keyed by "MedicalNotes".
    ''' </summary>
    Public ReadOnly Property MedicalNotes_Label As String
        Get
            Dim defaultValue As String = ""
            If UserGetLabelDsc("MedicalNotes", defaultValue) = False Then
                Return XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            End If
            Return defaultValue
        End Get
    End Property

    Public ReadOnly Property MedicalNotes_Visible As Boolean
        Get
            '0 = TORTENIX CORE DEV - Identifies whether the field is visible or not
            Select Case UserCodeCheckVisibility("MedicalNotes")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_True_ReadOnly
                    If ViewMode <> Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        Return True
                    Else
                        ' While inserting, the read-only field is hidden until the notes are
                        ' non-empty.
                        Return MedicalNotes <> ""
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User tooltip for MedicalNotes, with "0" normalised to empty.
    ''' </summary>
    Public ReadOnly Property MedicalNotes_ToolTip As String
        Get
            '0 - Get the user defined tooltip
            Dim userToolTip As String = UserDefinedToolTip("MedicalNotes")
            If userToolTip = "0" Then userToolTip = ""

            Return userToolTip
        End Get
    End Property

''' <summary>
''' Binds to the Mobile column of tblApplicationLine with a declared maximum length of 20.
''' </summary>
<Core.VSEditor("tblApplicationLine", "Mobile", MaxLength:=20)>
    Public Property Mobile As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Mobile Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Mobile
                End If
            End If

            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored; assigning "" clears the number.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Mobile
                If ChangePropertyValue(ItemModel.Mobile, value, "Mobile") Then
                    RaisePropertyChanged("Mobile")

                End If

                'Mark the underlying data as modified so that the update functions will be called
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                ' The line's own Modified flag is set after the parent's, and on every non-Nothing
                ' assignment, even when the value is unchanged.
                Me.Modified = True

                PropertyModified("Mobile", oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property Mobile_Label As String
        Get
            Dim defaultValue As String = ""
            If UserGetLabelDsc("Mobile", defaultValue) = False Then
                ' The language key and the English fallback are both "Mobile".
                Return XperiosLanguage.GetLanguageString("Mobile", "Mobile")
            End If
            Return defaultValue
        End Get
    End Property

    Public ReadOnly Property Mobile_Visible As Boolean
        Get
            '0 = TORTENIX CORE DEV - Identifies whether the field is visible or not
            Select Case UserCodeCheckVisibility("Mobile")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckBox_True_ReadOnly
                    If ViewMode <> Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        Return True
                    Else
                        ' While inserting, the read-only field is hidden until a number is
                        ' entered, with Nothing treated as "".
                        Return Mobile <> ""
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User tooltip for Mobile, with "0" normalised to empty.
    ''' </summary>
    Public ReadOnly Property Mobile_ToolTip As String
        Get
            '0 - Get the user defined tooltip
            Dim userToolTip As String = UserDefinedToolTip("Mobile")
            If userToolTip = "0" Then userToolTip = ""

            Return userToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display text for MultiDiscount: user formatting wins when UserGetFormattedValue returns
    ''' True; otherwise it is formatted with "{0:c}", so 15 shows as "$15.00" under en-US.
    ''' </summary>
    Public ReadOnly Property MultiDiscount_Formatted As String
        Get
            Dim defaultValue As String = ""
            If UserGetFormattedValue("MultiDiscount", defaultValue) = False Then
                Return String.Format("{0:c}", MultiDiscount)
            End If
            Return defaultValue
        End Get
    End Property

<Core.VSEditor("tblApplicationLine", "MultiDiscount")>
    Public Property MultiDiscount As Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' Design mode shows a value of 1 so the currency formatting can be previewed.
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.MultiDiscount
                End If
            End If

            ' Returning Nothing from a Decimal property yields 0 when there is no model.
            Return Nothing
        End Get
        Set(value As Decimal)
            ' There is no Nothing guard because a Decimal always carries a value; 0 is a real
            ' assignment that still marks the line modified.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.MultiDiscount
                If ChangePropertyValue(ItemModel.MultiDiscount, value, "MultiDiscount") Then
                    RaisePropertyChanged("MultiDiscount")
                    ' The formatted text is re-raised with the value so bound displays of
                    ' MultiDiscount_Formatted refresh.
                    RaisePropertyChanged("MultiDiscount_Formatted")

                End If

                'Mark the underlying data as modified so that the update functions will be called
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True

                PropertyModified("MultiDiscount", oldValue, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Label from user configuration, otherwise the language string keyed by "MultiDiscount" with
    ''' the English fallback "Multi Discount".
    ''' </summary>
    Public ReadOnly Property MultiDiscount_Label As String
        Get
            Dim defaultValue As String = ""
            If UserGetLabelDsc("MultiDiscount", defaultValue) = False Then
                Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return defaultValue
        End Get
    End Property

#End Region

End Class
