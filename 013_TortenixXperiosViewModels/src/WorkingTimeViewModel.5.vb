' Exposes the Tuesday and Wednesday working-time fields of one record to a bound view: nullable
' start and finish dates, and AM and PM flags. Each field's value property reads from ItemModel
' when one is bound, otherwise asks LKWorkingTimeViewModel by field name, and returns fixed
' placeholders in design mode. Writes go only to ItemModel; they then flag the item, its parent
' collection while Attached, and this view model as modified, and finally report the old value
' through PropertyModified. Companion properties produce display text, labels, tooltips and
' visibility. Each one first asks a user hook (UserGetFormattedValue, UserGetLabelDsc,
' UserDefinedToolTip, UserCodeCheckVisibility) and falls back to language strings or view-mode
' rules. Date setters raise change notices for their _Formatted and _Visible companions so that
' bound displays re-read them.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.TortenixCoreEnums

Partial Public Class WorkingTimeViewModel

    ''' <summary>
    ''' A tooltip supplied by the user hook wins. Otherwise the language table is asked for the key
    ''' "TuesdayAMFinish_ToolTip", passing the English phrase alongside the key.
    ''' </summary>
    Public ReadOnly Property TuesdayAMFinish_ToolTip As String
        Get
            Dim re As String = ""
            re = UserDefinedToolTip("TuesdayAMFinish")
            ' In Visual Basic a Nothing string also compares equal to "", so a hook that returns
            ' Nothing takes this fallback as well.
            If re = "" Then
                re = XperiosLanguage.GetLanguageString("TuesdayAMFinish_ToolTip", "Enter Tuesday AMFinish")
            End If
            Return re
        End Get
    End Property
    ''' <summary>
    ''' The hook's text is used when UserGetFormattedValue reports True. Otherwise the date is
    ''' formatted as a two-digit day, an abbreviated month name and a two-digit year. A null date
    ''' yields an empty string rather than Nothing.
    ''' </summary>
    Public ReadOnly Property TuesdayAMStart_Formatted As String
        Get
            Dim re As String = ""
            If UserGetFormattedValue("TuesdayAMStart", re) = False Then
                If TuesdayAMStart Is Nothing = False Then
                    ' The current UI culture supplies the month abbreviation, so it follows the
                    ' user's language. The pattern has no time part, so any time stored in the
                    ' date is not shown.
                    re = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuesdayAMStart)
                End If
            End If

            Return re
        End Get
    End Property

    ''' <summary>
    ''' The getter checks its sources in order: design mode first, so the designer gets a fixed
    ''' placeholder without touching any model; then the bound ItemModel; then
    ''' LKWorkingTimeViewModel, looked up by the field-name string.
    ''' </summary>
    <VSEditor("tblWorkingTime", "TuesdayAMStart")>
    Public Property TuesdayAMStart As Date?
        Get
            ' A non-null placeholder means the companions that test for null (_Formatted,
            ' _Visible, _IsChecked) see a populated field in the designer.
            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' When ItemModel exists it decides the result even if its value is null. The
            ' LKWorkingTimeViewModel fallback is reached only when no ItemModel is bound.
            If ItemModel Is Nothing = False Then
                If ItemModel.TuesdayAMStart Is Nothing = False Then
                    Return ItemModel.TuesdayAMStart
                Else
                    Return Nothing
                End If
            End If
            If LKWorkingTimeViewModel Is Nothing = False Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("TuesdayAMStart")
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            ' Writes are dropped when no ItemModel is bound. A view model that reads only through
            ' LKWorkingTimeViewModel therefore cannot change this field.
            If ItemModel Is Nothing Then Exit Property
            ' The old value is captured before ChangePropertyValue, so that PropertyModified can
            ' be given what the field held before the write.
            Dim PopValue = ItemModel.TuesdayAMStart
            ' Notices fire only when ChangePropertyValue returns True. The _Formatted and _Visible
            ' companions are raised too, because both read this date.
            If ChangePropertyValue(ItemModel.TuesdayAMStart, value, "TuesdayAMStart") Then
                RaisePropertyChanged("TuesdayAMStart")
                RaisePropertyChanged("TuesdayAMStart_Formatted")
                RaisePropertyChanged("TuesdayAMStart_Visible")

            End If
            ' These steps run on every assignment, including one that repeats the current value.
            ' Writing the same date still marks ItemModel, the parent collection (only while
            ' Attached) and this view model as modified.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' This call runs after every flag above is set, so whatever PropertyModified does sees
            ' this item already marked modified.
            PropertyModified("TuesdayAMStart", PopValue, True)
        End Set
    End Property

    ''' <summary>
    ''' A True result from UserGetLabelDsc returns its text as is, even when that text is empty.
    ''' Otherwise the language table is asked with the bare field name as the key.
    ''' </summary>
    Public ReadOnly Property TuesdayAMStart_Label As String
        Get
            Dim re As String = ""
            If UserGetLabelDsc("TuesdayAMStart", re) Then Return re


            Return XperiosLanguage.GetLanguageString("TuesdayAMStart", "Tuesday AMStart")
        End Get
    End Property


    ''' <summary>
    ''' This property presents the nullable date as a checkbox: checked means a value is present.
    ''' Setting True writes today's date with the time cut to midnight, and setting False clears the
    ''' date. Both go through the TuesdayAMStart setter, so all of its modified flags and notices
    ''' apply.
    ''' </summary>
    Public Property TuesdayAMStart_IsChecked As Boolean
        Get
            Return TuesdayAMStart.HasValue
        End Get
        Set(value As Boolean)
            ' The prior checked state, taken before the write, is what PropertyModified receives.
            Dim PopValue As Boolean = TuesdayAMStart.HasValue
            Dim NewValue As Date? = Nothing
            ' Setting True while a date is already present replaces that date with today's date.
            If value Then
                NewValue = Date.Now.Date
            End If
            ' If ItemModel is Nothing, the date setter exits without storing. The notices and the
            ' PropertyModified call below still run, while the getter keeps reporting the
            ' unchanged state.
            TuesdayAMStart = NewValue
            RaisePropertyChanged("TuesdayAMStart_IsChecked")
            RaisePropertyChanged("TuesdayAMStart_Visible")
            PropertyModified("TuesdayAMStart_IsChecked", PopValue, True)
        End Set
    End Property
    ''' <summary>
    ''' The user hook decides first, and Hide or Show is final. With Notspecified, Normal view mode
    ''' hides the field while its date is null, and every other view mode shows it. Any other hook
    ''' result falls through to the final False.
    ''' </summary>
    Public ReadOnly Property TuesdayAMStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuesdayAMStart")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Normal
                            ' Example: in Normal mode with TuesdayAMStart null this returns False.
                            ' Once a date is set, the setter raises TuesdayAMStart_Visible and
                            ' bound controls re-read True.
                            If TuesdayAMStart Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get

    End Property
    Public ReadOnly Property TuesdayAMStart_ToolTip As String
        Get
            Dim re As String = ""
            re = UserDefinedToolTip("TuesdayAMStart")
            If re = "" Then
                re = XperiosLanguage.GetLanguageString("TuesdayAMStart_ToolTip", "Enter Tuesday AMStart")
            End If
            Return re
        End Get
    End Property

    ''' <summary>
    ''' This is a Boolean flag field, read from the same sources as the dates. Design mode returns
    ''' False and a bound ItemModel's value is returned directly. Otherwise
    ''' LKWorkingTimeViewModel.GetValue(Of Boolean) is asked, and with neither source the flag reads
    ''' False.
    ''' </summary>
    <VSEditor("tblWorkingTime", "TuesdayPM")>
    Public Property [TuesdayPM] As Boolean
        Get
            If IsDesignMode Then Return False
            If ItemModel Is Nothing = False Then Return ItemModel.TuesdayPM
            If LKWorkingTimeViewModel Is Nothing = False Then
                Return LKWorkingTimeViewModel.GetValue(Of Boolean)("TuesdayPM")
            End If
            Return False
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim PopValue = ItemModel.TuesdayPM
            ' Only TuesdayPM itself is raised on change. It has no _Formatted companion, and its
            ' _Visible result does not depend on the value.
            If ChangePropertyValue(ItemModel.TuesdayPM, value, "TuesdayPM") Then
                RaisePropertyChanged("TuesdayPM")
            End If
            ' As with the dates, the modified flags and PropertyModified follow even when
            ' ChangePropertyValue reports no change.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("TuesdayPM", PopValue, True)
        End Set
    End Property
    Public ReadOnly Property [TuesdayPM_Label] As String
        Get
            Dim re As String = ""
            ' The label key is the plain field name, the same string used for the value lookup.
            If UserGetLabelDsc("TuesdayPM", re) Then Return re

            Return XperiosLanguage.GetLanguageString("TuesdayPM", "Tuesday PM")
        End Get
    End Property
    ''' <summary>
    ''' With Notspecified, both view-mode branches return True, so unlike the date fields the flag
    ''' is shown whatever its value. Only a Hide from the hook, or a hook result not listed here,
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property [TuesdayPM_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuesdayPM")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Normal
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get

    End Property
    Public ReadOnly Property TuesdayPM_ToolTip As String
        Get
            Dim re As String = ""
            re = UserDefinedToolTip("TuesdayPM")
            If re = "" Then
                re = XperiosLanguage.GetLanguageString("TuesdayPM_ToolTip", "Enter Tuesday PM")
            End If
            Return re
        End Get
    End Property
    ''' <summary>
    ''' Formatting uses the thread's CurrentUICulture at the moment of reading. A culture change
    ''' therefore appears only when the binding re-reads this property, for example after the
    ''' TuesdayPMFinish setter raises it.
    ''' </summary>
    Public ReadOnly Property TuesdayPMFinish_Formatted As String
        Get
            Dim re As String = ""
            If UserGetFormattedValue("TuesdayPMFinish", re) = False Then
                If TuesdayPMFinish Is Nothing = False Then
                    re = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuesdayPMFinish)
                End If
            End If

            Return re
        End Get
    End Property

    ''' <summary>
    ''' The string "TuesdayPMFinish" appears in every call in this property and its companions. A
    ''' rename must update all of them, because nothing ties these strings to the property name at
    ''' compile time.
    ''' </summary>
    <VSEditor("tblWorkingTime", "TuesdayPMFinish")>
    Public Property [TuesdayPMFinish] As Date?
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing = False Then
                If ItemModel.TuesdayPMFinish Is Nothing = False Then
                    Return ItemModel.TuesdayPMFinish
                Else
                    Return Nothing
                End If
            End If
            If LKWorkingTimeViewModel Is Nothing = False Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("TuesdayPMFinish")
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            ' A missing ItemModel ends the setter before any flag is touched or any notice is
            ' raised.
            If ItemModel Is Nothing Then Exit Property
            Dim PopValue = ItemModel.TuesdayPMFinish
            If ChangePropertyValue(ItemModel.TuesdayPMFinish, value, "TuesdayPMFinish") Then
                RaisePropertyChanged("TuesdayPMFinish")
                RaisePropertyChanged("TuesdayPMFinish_Formatted")
                RaisePropertyChanged("TuesdayPMFinish_Visible")

            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("TuesdayPMFinish", PopValue, True)
        End Set
    End Property

    Public ReadOnly Property TuesdayPMFinish_Label As String
        Get
            Dim re As String = ""
            ' This uses the same override rule as the other labels; a hook returning True bypasses
            ' the language table entirely.
            If UserGetLabelDsc("TuesdayPMFinish", re) Then Return re


            Return XperiosLanguage.GetLanguageString("TuesdayPMFinish", "Tuesday PMFinish")
        End Get
    End Property


    ''' <summary>
    ''' Unchecking a field that is already null still passes Nothing through the setter. That sets
    ''' the modified flags and calls PropertyModified with False as the prior checked state.
    ''' </summary>
    Public Property TuesdayPMFinish_IsChecked As Boolean
        Get
            Return TuesdayPMFinish.HasValue
        End Get
        Set(value As Boolean)
            Dim PopValue As Boolean = TuesdayPMFinish.HasValue
            Dim NewValue As Date? = Nothing
            If value Then
                NewValue = Date.Now.Date
            End If
            TuesdayPMFinish = NewValue
            RaisePropertyChanged("TuesdayPMFinish_IsChecked")
            RaisePropertyChanged("TuesdayPMFinish_Visible")
            PropertyModified("TuesdayPMFinish_IsChecked", PopValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Both the date setter and TuesdayPMFinish_IsChecked raise this property, so ticking or
    ''' clearing the box makes bound controls re-evaluate this rule.
    ''' </summary>
    Public ReadOnly Property TuesdayPMFinish_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuesdayPMFinish")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Normal
                            If TuesdayPMFinish Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get

    End Property
    Public ReadOnly Property TuesdayPMFinish_ToolTip As String
        Get
            Dim re As String = ""
            re = UserDefinedToolTip("TuesdayPMFinish")
            If re = "" Then
                re = XperiosLanguage.GetLanguageString("TuesdayPMFinish_ToolTip", "Enter Tuesday PMFinish")
            End If
            Return re
        End Get
    End Property
    ''' <summary>
    ''' The hook is asked on every read before the date is examined, so it can supply text even when
    ''' TuesdayPMStart is null.
    ''' </summary>
    Public ReadOnly Property TuesdayPMStart_Formatted As String
        Get
            Dim re As String = ""
            If UserGetFormattedValue("TuesdayPMStart", re) = False Then
                If TuesdayPMStart Is Nothing = False Then
                    re = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuesdayPMStart)
                End If
            End If

            Return re
        End Get
    End Property

    ''' <summary>
    ''' In design mode the getter returns before ItemModel is checked, so designer previews never
    ''' reach the LKWorkingTimeViewModel lookup.
    ''' </summary>
    <VSEditor("tblWorkingTime", "TuesdayPMStart")>
    Public Property TuesdayPMStart As Date?
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing = False Then
                If ItemModel.TuesdayPMStart Is Nothing = False Then
                    Return ItemModel.TuesdayPMStart
                Else
                    Return Nothing
                End If
            End If
            If LKWorkingTimeViewModel Is Nothing = False Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("TuesdayPMStart")
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Exit Property
            Dim PopValue = ItemModel.TuesdayPMStart
            ' A False result from ChangePropertyValue suppresses all three notices, yet the
            ' modified bookkeeping below still runs.
            If ChangePropertyValue(ItemModel.TuesdayPMStart, value, "TuesdayPMStart") Then
                RaisePropertyChanged("TuesdayPMStart")
                RaisePropertyChanged("TuesdayPMStart_Formatted")
                RaisePropertyChanged("TuesdayPMStart_Visible")

            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("TuesdayPMStart", PopValue, True)
        End Set
    End Property

    Public ReadOnly Property TuesdayPMStart_Label As String
        Get
            Dim re As String = ""
            If UserGetLabelDsc("TuesdayPMStart", re) Then Return re


            Return XperiosLanguage.GetLanguageString("TuesdayPMStart", "Tuesday PMStart")
        End Get
    End Property


    ''' <summary>
    ''' Example: in Normal view mode with no date, ticking the box stores today's date.
    ''' TuesdayPMStart_Visible flips from False to True, and PropertyModified is told the box was
    ''' previously unchecked (False).
    ''' </summary>
    Public Property TuesdayPMStart_IsChecked As Boolean
        Get
            Return TuesdayPMStart.HasValue
        End Get
        Set(value As Boolean)
            Dim PopValue As Boolean = TuesdayPMStart.HasValue
            Dim NewValue As Date? = Nothing
            If value Then
                NewValue = Date.Now.Date
            End If
            TuesdayPMStart = NewValue
            RaisePropertyChanged("TuesdayPMStart_IsChecked")
            RaisePropertyChanged("TuesdayPMStart_Visible")
            PropertyModified("TuesdayPMStart_IsChecked", PopValue, True)
        End Set
    End Property
    ''' <summary>
    ''' This follows the same rule as TuesdayAMStart_Visible: in Normal mode the field is hidden
    ''' only while TuesdayPMStart is null.
    ''' </summary>
    Public ReadOnly Property TuesdayPMStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuesdayPMStart")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Normal
                            If TuesdayPMStart Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get

    End Property
    Public ReadOnly Property TuesdayPMStart_ToolTip As String
        Get
            Dim re As String = ""
            re = UserDefinedToolTip("TuesdayPMStart")
            If re = "" Then
                ' The fallback key adds "_ToolTip" to the field name, so it is kept separate from
                ' the label key "TuesdayPMStart".
                re = XperiosLanguage.GetLanguageString("TuesdayPMStart_ToolTip", "Enter Tuesday PMStart")
            End If
            Return re
        End Get
    End Property

    ''' <summary>
    ''' This setter writes only ItemModel.WednesdayAM and raises no notice for WednesdayAMStart or
    ''' WednesdayAMFinish. The flag and the two dates are read and written independently here.
    ''' </summary>
    <VSEditor("tblWorkingTime", "WednesdayAM")>
    Public Property [WednesdayAM] As Boolean
        Get
            If IsDesignMode Then Return False
            If ItemModel Is Nothing = False Then Return ItemModel.WednesdayAM
            If LKWorkingTimeViewModel Is Nothing = False Then
                Return LKWorkingTimeViewModel.GetValue(Of Boolean)("WednesdayAM")
            End If
            Return False
        End Get
        Set(value As Boolean)
            ' As with every field here, the write is ignored without ItemModel, even though the
            ' getter may still show an LKWorkingTimeViewModel value.
            If ItemModel Is Nothing Then Exit Property
            Dim PopValue = ItemModel.WednesdayAM
            If ChangePropertyValue(ItemModel.WednesdayAM, value, "WednesdayAM") Then
                RaisePropertyChanged("WednesdayAM")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("WednesdayAM", PopValue, True)
        End Set
    End Property
    Public ReadOnly Property [WednesdayAM_Label] As String
        Get
            Dim re As String = ""
            If UserGetLabelDsc("WednesdayAM", re) Then Return re

            Return XperiosLanguage.GetLanguageString("WednesdayAM", "Wednesday AM")
        End Get
    End Property
    Public ReadOnly Property [WednesdayAM_Visible] As Boolean
        Get
            ' Because the Notspecified branch always yields True, this flag's visibility can be
            ' changed only through UserCodeCheckVisibility.
            Select Case UserCodeCheckVisibility("WednesdayAM")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Normal
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get

    End Property
    Public ReadOnly Property WednesdayAM_ToolTip As String
        Get
            Dim re As String = ""
            re = UserDefinedToolTip("WednesdayAM")
            If re = "" Then
                re = XperiosLanguage.GetLanguageString("WednesdayAM_ToolTip", "Enter Wednesday AM")
            End If
            Return re
        End Get
    End Property
    ''' <summary>
    ''' An empty string is returned both when the hook declines and the date is null, and when the
    ''' hook returns True with empty text.
    ''' </summary>
    Public ReadOnly Property WednesdayAMFinish_Formatted As String
        Get
            Dim re As String = ""
            If UserGetFormattedValue("WednesdayAMFinish", re) = False Then
                If WednesdayAMFinish Is Nothing = False Then
                    re = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", WednesdayAMFinish)
                End If
            End If

            Return re
        End Get
    End Property

    ''' <summary>
    ''' With ItemModel bound, the inner null check only chooses between returning the stored value
    ''' and returning Nothing. Both give the same result, so a null stored date reads as null here.
    ''' </summary>
    <VSEditor("tblWorkingTime", "WednesdayAMFinish")>
    Public Property WednesdayAMFinish As Date?
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing = False Then
                If ItemModel.WednesdayAMFinish Is Nothing = False Then
                    Return ItemModel.WednesdayAMFinish
                Else
                    Return Nothing
                End If
            End If
            If LKWorkingTimeViewModel Is Nothing = False Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("WednesdayAMFinish")
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Exit Property
            Dim PopValue = ItemModel.WednesdayAMFinish
            ' Raising WednesdayAMFinish_Visible here keeps a Normal-mode field from staying hidden
            ' after its first date is entered.
            If ChangePropertyValue(ItemModel.WednesdayAMFinish, value, "WednesdayAMFinish") Then
                RaisePropertyChanged("WednesdayAMFinish")
                RaisePropertyChanged("WednesdayAMFinish_Formatted")
                RaisePropertyChanged("WednesdayAMFinish_Visible")

            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("WednesdayAMFinish", PopValue, True)
        End Set
    End Property

    Public ReadOnly Property WednesdayAMFinish_Label As String
        Get
            Dim re As String = ""
            If UserGetLabelDsc("WednesdayAMFinish", re) Then Return re


            Return XperiosLanguage.GetLanguageString("WednesdayAMFinish", "Wednesday AMFinish")
        End Get
    End Property


    ''' <summary>
    ''' The getter depends only on HasValue, so any stored date, whether or not it is today, reads
    ''' as checked.
    ''' </summary>
    Public Property WednesdayAMFinish_IsChecked As Boolean
        Get
            Return WednesdayAMFinish.HasValue
        End Get
        Set(value As Boolean)
            Dim PopValue As Boolean = WednesdayAMFinish.HasValue
            Dim NewValue As Date? = Nothing
            If value Then
                NewValue = Date.Now.Date
            End If
            WednesdayAMFinish = NewValue
            RaisePropertyChanged("WednesdayAMFinish_IsChecked")
            RaisePropertyChanged("WednesdayAMFinish_Visible")
            PropertyModified("WednesdayAMFinish_IsChecked", PopValue, True)
        End Set
    End Property
    Public ReadOnly Property WednesdayAMFinish_Visible As Boolean
        Get
            ' The hook result is re-read on every access, so visibility can change without any
            ' setter running. Bound controls, however, refresh only when this property is raised.
            Select Case UserCodeCheckVisibility("WednesdayAMFinish")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Normal
                            If WednesdayAMFinish Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get

    End Property
    Public ReadOnly Property WednesdayAMFinish_ToolTip As String
        Get
            Dim re As String = ""
            re = UserDefinedToolTip("WednesdayAMFinish")
            If re = "" Then
                re = XperiosLanguage.GetLanguageString("WednesdayAMFinish_ToolTip", "Enter Wednesday AMFinish")
            End If
            Return re
        End Get
    End Property
    Public ReadOnly Property WednesdayAMStart_Formatted As String
        Get
            Dim re As String = ""
            ' A True result from the hook means CurrentUICulture and the date itself are not
            ' consulted at all.
            If UserGetFormattedValue("WednesdayAMStart", re) = False Then
                If WednesdayAMStart Is Nothing = False Then
                    re = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", WednesdayAMStart)
                End If
            End If

            Return re
        End Get
    End Property

    ''' <summary>
    ''' When neither ItemModel nor LKWorkingTimeViewModel is available outside design mode, the
    ''' getter returns Nothing. The _Visible companion then hides the field in Normal mode.
    ''' </summary>
    <VSEditor("tblWorkingTime", "WednesdayAMStart")>
    Public Property WednesdayAMStart As Date?
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel Is Nothing = False Then
                If ItemModel.WednesdayAMStart Is Nothing = False Then
                    Return ItemModel.WednesdayAMStart
                Else
                    Return Nothing
                End If
            End If
            If LKWorkingTimeViewModel Is Nothing = False Then
                Return LKWorkingTimeViewModel.GetValue(Of Date?)("WednesdayAMStart")
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing Then Exit Property
            Dim PopValue = ItemModel.WednesdayAMStart
            If ChangePropertyValue(ItemModel.WednesdayAMStart, value, "WednesdayAMStart") Then
                RaisePropertyChanged("WednesdayAMStart")
                RaisePropertyChanged("WednesdayAMStart_Formatted")
                RaisePropertyChanged("WednesdayAMStart_Visible")

            End If
            ' MarkAsModified runs before the collection and view-model flags, so the item is dirty
            ' before its container is.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("WednesdayAMStart", PopValue, True)
        End Set
    End Property

    Public ReadOnly Property WednesdayAMStart_Label As String
        Get
            Dim re As String = ""
            If UserGetLabelDsc("WednesdayAMStart", re) Then Return re


            Return XperiosLanguage.GetLanguageString("WednesdayAMStart", "Wednesday AMStart")
        End Get
    End Property


    ''' <summary>
    ''' Setting True stores Date.Now.Date, the local date at midnight. Two ticks on the same day
    ''' store equal values, so the second ChangePropertyValue call may report no change.
    ''' </summary>
    Public Property WednesdayAMStart_IsChecked As Boolean
        Get
            Return WednesdayAMStart.HasValue
        End Get
        Set(value As Boolean)
            Dim PopValue As Boolean = WednesdayAMStart.HasValue
            Dim NewValue As Date? = Nothing
            If value Then
                NewValue = Date.Now.Date
            End If
            WednesdayAMStart = NewValue
            RaisePropertyChanged("WednesdayAMStart_IsChecked")
            RaisePropertyChanged("WednesdayAMStart_Visible")
            PropertyModified("WednesdayAMStart_IsChecked", PopValue, True)
        End Set
    End Property
    ''' <summary>
    ''' In view modes other than Normal, the field is shown even when WednesdayAMStart is null,
    ''' which lets an empty date be entered.
    ''' </summary>
    Public ReadOnly Property WednesdayAMStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WednesdayAMStart")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Normal
                            If WednesdayAMStart Is Nothing Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get

    End Property
    Public ReadOnly Property WednesdayAMStart_ToolTip As String
        Get
            Dim re As String = ""
            re = UserDefinedToolTip("WednesdayAMStart")
            If re = "" Then
                ' If the language table has no tooltip entry, the English phrase passed here is
                ' what GetLanguageString is given to fall back on.
                re = XperiosLanguage.GetLanguageString("WednesdayAMStart_ToolTip", "Enter Wednesday AMStart")
            End If
            Return re
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns False for the flag, unlike the date fields, which return a non-null
    ''' placeholder.
    ''' </summary>
    <VSEditor("tblWorkingTime", "WednesdayPM")>
    Public Property [WednesdayPM] As Boolean
        Get
            If IsDesignMode Then Return False
            If ItemModel Is Nothing = False Then Return ItemModel.WednesdayPM
            If LKWorkingTimeViewModel Is Nothing = False Then
                Return LKWorkingTimeViewModel.GetValue(Of Boolean)("WednesdayPM")
            End If
            Return False
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim PopValue = ItemModel.WednesdayPM
            ' After a change, only WednesdayPM is raised. Its label, tooltip and visibility do not
            ' read the flag's value.
            If ChangePropertyValue(ItemModel.WednesdayPM, value, "WednesdayPM") Then
                RaisePropertyChanged("WednesdayPM")
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            ' The Boolean prior value is passed to PropertyModified even when no change was
            ' detected.
            PropertyModified("WednesdayPM", PopValue, True)
        End Set
    End Property
    Public ReadOnly Property [WednesdayPM_Label] As String
        Get
            Dim re As String = ""
            ' The label hook receives the field name, not the property name "WednesdayPM_Label".
            If UserGetLabelDsc("WednesdayPM", re) Then Return re

            Return XperiosLanguage.GetLanguageString("WednesdayPM", "Wednesday PM")
        End Get
    End Property
    Public ReadOnly Property [WednesdayPM_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("WednesdayPM")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Both ViewMode branches return True, so this rule is equivalent to showing
                    ' the flag unless the hook says otherwise.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Normal
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get

    End Property
    Public ReadOnly Property WednesdayPM_ToolTip As String
        Get
            Dim re As String = ""
            re = UserDefinedToolTip("WednesdayPM")
            If re = "" Then
                ' The tooltip key "WednesdayPM_ToolTip" differs from the label key "WednesdayPM",
                ' so the two texts can be translated separately.
                re = XperiosLanguage.GetLanguageString("WednesdayPM_ToolTip", "Enter Wednesday PM")
            End If
            Return re
        End Get
    End Property
    ''' <summary>
    ''' This follows the same order as the other _Formatted properties: hook first, then
    ''' culture-aware formatting for a non-null WednesdayPMFinish, otherwise an empty string.
    ''' </summary>
    Public ReadOnly Property WednesdayPMFinish_Formatted As String
        Get
            Dim re As String = ""
            If UserGetFormattedValue("WednesdayPMFinish", re) = False Then
                If WednesdayPMFinish Is Nothing = False Then
                    re = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", WednesdayPMFinish)
                End If
            End If

            Return re
        End Get
    End Property

End Class
