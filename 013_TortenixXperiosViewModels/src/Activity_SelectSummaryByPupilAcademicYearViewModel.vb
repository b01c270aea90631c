Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' One list row over an Activity_SelectSummaryByPupilAcademicYearModel. Each field has a value
''' property, a _Label, a _ToolTip and a _Visible property. Nullable fields also have an
''' _IsChecked flag, and date fields a _Formatted text. Values live only in ItemModel. Every
''' setter call that reaches a model flags that model, this row and, when attached, the parent
''' collection as modified.
''' </summary>
Public Class Activity_SelectSummaryByPupilAcademicYearViewModel
    Inherits ListItemBaseViewModel

#Region " ViewModel Properties "

    ''' <summary>
    ''' A typed view of ParentListCollection. It is Nothing for rows built in design mode,
    ''' because the constructor skips the assignment. Setters only touch it when Attached is
    ''' True.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Activity_SelectSummaryByPupilAcademicYearViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides any base member of the same name. Code holding this row through a
    ''' base-typed reference does not reach this typed property.
    ''' </summary>
    Public Shadows Property ItemModel As Activity_SelectSummaryByPupilAcademicYearModel
        Get
            ' Get the Models value for this property
            Return ItemModelBase
        End Get
        Set(value As Activity_SelectSummaryByPupilAcademicYearModel)
            ' Shares ItemModelBase as storage with the base class, so every field property
            ' reads the new model on its next get.
            ItemModelBase = value
        End Set
    End Property

#End Region


#Region " Properties "

    ''' <summary>
    ''' The string "AcademicYear" is repeated as a literal here, in ChangePropertyValue,
    ''' RaisePropertyChanged, PropertyModified, UserCodeCheckVisibility, UserGetLabelDsc,
    ''' UserDefinedToolTip and the language keys. Renaming the property means updating every
    ''' copy, or bindings, user overrides and translations stop matching without any error.
    ''' </summary>
    <VSEditor("", "AcademicYear")>
    Public Property AcademicYear As Guid?
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Get the Models value for this property
            If Not ItemModel Is Nothing AndAlso ItemModel.AcademicYear.HasValue Then
                ' Reached only when a model exists and its AcademicYear holds a value. A
                ' missing model and an empty value both come out as Nothing.
                Return ItemModel.AcademicYear
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)
            ' Nothing happens without a model, not even PropertyModified. With a model, only
            ' the notifications sit inside the change test. MarkAsModified, the parent flag,
            ' Modified and PropertyModified run even when the new AcademicYear equals the old
            ' one.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Guid? = ItemModel.AcademicYear

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Guid?)(ItemModel.AcademicYear, value, "AcademicYear") Then
                    ' Raised only when ChangePropertyValue reports that the stored value
                    ' really changed.
                    RaisePropertyChanged("AcademicYear")
                    ' In Display mode AcademicYear_Visible depends on whether AcademicYear is
                    ' Nothing. A write that sets or clears the value can flip it, so bindings
                    ' must be told here. AcademicYear_IsChecked is not raised by this setter.
                    RaisePropertyChanged("AcademicYear_Visible")
                End If

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Guid?)("AcademicYear", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user override wins whenever UserGetLabelDsc returns True, even if the text it hands
    ''' back is empty. Otherwise the translation is looked up under the bare field name, with
    ''' the English text as the fallback.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("AcademicYear", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Has no storage of its own. It reads as checked exactly when AcademicYear holds a value,
    ''' so any write to AcademicYear also changes what this returns.
    ''' </summary>
    Public Property AcademicYear_IsChecked As Boolean
        Get
            ' Get the conditional check against which the property may be shown/hidden
            Return AcademicYear.HasValue

        End Get
        Set(value As Boolean)
            ' Cache the prior visibility
            Dim bOrigValue As Boolean = Me.AcademicYear.HasValue

            ' Switch the condition against which the element is visible or hidden
            ' based on the visible prior to the change
            If Not value Then
                ' Hide the element by clearing the field
                AcademicYear = Nothing
            Else
                ' Show the element by setting the field to a default value
                AcademicYear = Nothing
            End If

            ' Notify the UI that the visibility condition flag and property have changed
            RaisePropertyChanged("AcademicYear_IsChecked")
            ' Raised on every write to AcademicYear_IsChecked, even when the field did not
            ' change. When a model exists, the AcademicYear setter has already called
            ' PropertyModified for "AcademicYear". The hook therefore runs twice, first for
            ' the field and then for "AcademicYear_IsChecked".
            RaisePropertyChanged("AcademicYear_Visible")

            ' Call the Partial Function, in case the host ViewModel implements behaviour
            PropertyModified(Of Boolean)("AcademicYear_IsChecked", bOrigValue, True)

        End Set
    End Property

    ''' <summary>
    ''' User code decides first. The view mode and the value count only when it returns
    ''' Notspecified. The _IsChecked flag is never consulted.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' In Display mode a missing AcademicYear hides the control. With no
                        ' model the getter returns Nothing, so a row without a model is hidden
                        ' too.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If AcademicYear Is Nothing Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than the three handled here hides the
                ' control.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("AcademicYear")
            ' Unlike the label, an empty override does not win. Nothing and "" from
            ' UserDefinedToolTip both fall back to the translation, because VB's = treats
            ' Nothing as equal to "". The tooltip key is the field name plus "_ToolTip".
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            Return tltp
        End Get
    End Property

    <VSEditor("", "AcademicYearNo")>
    Public Property AcademicYearNo As Integer
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return 1

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                ' With no model the getter ends without a Return, and VB then yields 0.
                ' AcademicYearNo_Visible reads that 0 as "no value" and hides the control in
                ' Display mode.
                Return ItemModel.AcademicYearNo
            End If
        End Get
        Set(value As Integer)
            ' Same flagging rules as the other setters: any write with a model marks
            ' everything modified, changed or not. Only "AcademicYearNo" is raised.
            ' AcademicYearNo_Visible is not raised, although it depends on the value being 0.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Integer = ItemModel.AcademicYearNo

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Integer)(ItemModel.AcademicYearNo, value, "AcademicYearNo") Then RaisePropertyChanged("AcademicYearNo")

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Integer)("AcademicYearNo", OrigValue, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' The label key is the bare field name. The fallback text spaces the words out.
    ''' </summary>
    Public ReadOnly Property AcademicYearNo_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("AcademicYearNo", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("AcademicYearNo")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' 0 counts as no value here. A stored 0 is hidden in Display mode
                        ' exactly like a missing model.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If AcademicYearNo = 0 Then Return False Else Return True
                        ' Every mode other than Display shows the field, including when its
                        ' value is 0.
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYearNo_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("AcademicYearNo")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("AcademicYearNo_ToolTip", "Enter Academic Year No")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Derived on every read, never stored. The result is "" when there is no date. A user
    ''' override wins whenever UserGetFormattedValue returns True, whatever text it returns.
    ''' </summary>
    Public ReadOnly Property AcceptedDate_Formatted As String
        Get
            Dim fv As String = ""
            If Not UserGetFormattedValue("AcceptedDate", fv) Then
                If AcceptedDate.HasValue Then
                    ' Uses the pattern dd-MMM-yy under CurrentUICulture, not CurrentCulture,
                    ' so the month abbreviation follows the UI language. Under an English UI
                    ' culture, day 5 of March in a year ending 09 prints as "05-Mar-09". Only
                    ' two year digits are kept, so years a century apart print the same.
                    fv = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcceptedDate)
                End If
            End If
            ' Holds either the override, the formatted date or "". It is never Nothing unless
            ' the override itself hands back Nothing.
            Return fv
        End Get
    End Property

    <VSEditor("", "AcceptedDate")>
    Public Property AcceptedDate As Date?
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)

            ' Get the Models value for this property
            If Not ItemModel Is Nothing AndAlso ItemModel.AcceptedDate.HasValue Then
                ' Reached only when a model exists and AcceptedDate holds a value. Otherwise
                ' the getter returns Nothing.
                Return ItemModel.AcceptedDate
            Else
                Return Nothing
            End If

        End Get
        Set(value As Date?)
            ' Date setters follow the common rules: nothing without a model; otherwise
            ' everything is marked modified even for an unchanged value. On a real change they
            ' also raise the _Formatted and _Visible properties that derive from the date.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Date? = ItemModel.AcceptedDate

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Date?)(ItemModel.AcceptedDate, value, "AcceptedDate") Then
                    RaisePropertyChanged("AcceptedDate")
                    ' AcceptedDate_Formatted is computed on each read. Without this
                    ' notification a bound display would keep the old text after the date
                    ' changes.
                    RaisePropertyChanged("AcceptedDate_Formatted")
                    ' The Display-mode visibility of AcceptedDate follows whether the date is
                    ' Nothing, so it may flip on this change.
                    RaisePropertyChanged("AcceptedDate_Visible")
                End If

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Date?)("AcceptedDate", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AcceptedDate_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("AcceptedDate", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Writing True puts today's date in AcceptedDate, taken from the local clock with the time
    ''' cut to midnight, and replaces any date already there. Writing False clears it. Reading
    ''' reports only whether a date is present.
    ''' </summary>
    Public Property AcceptedDate_IsChecked As Boolean
        Get
            ' Get the conditional check against which the property may be shown/hidden
            Return AcceptedDate.HasValue

        End Get
        Set(value As Boolean)
            ' Cache the prior visibility
            Dim bOrigValue As Boolean = Me.AcceptedDate.HasValue

            ' Switch the condition against which the element is visible or hidden
            ' based on the visible prior to the change
            If Not value Then
                ' Hide the element by clearing the field
                AcceptedDate = Nothing
            Else
                ' Show the element by setting the field to a default value
                AcceptedDate = Date.Now.Date
            End If

            ' Notify the UI that the visibility condition flag and property have changed
            RaisePropertyChanged("AcceptedDate_IsChecked")
            ' Raised even when the field setter saw no change. When a model exists,
            ' PropertyModified runs first for "AcceptedDate" inside the field setter and then
            ' again for "AcceptedDate_IsChecked".
            RaisePropertyChanged("AcceptedDate_Visible")

            ' Call the Partial Function, in case the host ViewModel implements behaviour
            PropertyModified(Of Boolean)("AcceptedDate_IsChecked", bOrigValue, True)

        End Set
    End Property

    Public ReadOnly Property AcceptedDate_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("AcceptedDate")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' In Display mode a missing date hides the control. A row without a
                        ' model reads as Nothing and is hidden as well.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If AcceptedDate Is Nothing Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcceptedDate_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("AcceptedDate")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("AcceptedDate_ToolTip", "Enter Accepted Date")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' The attribute declares a 100-character limit. The setter below stores whatever length it
    ''' is given.
    ''' </summary>
    <VSEditor("", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc As String
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return "(ActivityDsc Value)"

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                ' Returns the model's text as it is, which may be Nothing or "".
                Return ItemModel.ActivityDsc
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)
            ' Assigning Nothing is dropped completely: no model change, no modified flags and
            ' no PropertyModified call. Assign "" to clear the text. Only "ActivityDsc" is
            ' raised on a change; ActivityDsc_Visible is not.
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As String = ItemModel.ActivityDsc

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of String)(ItemModel.ActivityDsc, value, "ActivityDsc") Then RaisePropertyChanged("ActivityDsc")

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of String)("ActivityDsc", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ActivityDsc_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ActivityDsc", lblDsc) Then
                ' The fallback text "Activity" drops the Dsc suffix, so the translation key
                ' and the English default differ.
                Return XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' VB's string = treats Nothing as "", so both a null and an empty
                        ' description hide the control in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If ActivityDsc = "" Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("ActivityDsc")
            ' The English fallback reads "Enter Activity", which matches the label rather than
            ' the key.
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("ActivityDsc_ToolTip", "Enter Activity")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Same rules as AcceptedDate_Formatted: the override wins when UserGetFormattedValue
    ''' returns True, and the result is "" when ActivityEndDate has no value.
    ''' </summary>
    Public ReadOnly Property ActivityEndDate_Formatted As String
        Get
            Dim fv As String = ""
            If Not UserGetFormattedValue("ActivityEndDate", fv) Then
                If ActivityEndDate.HasValue Then
                    ' Two-digit year and a month abbreviation from the UI culture. Under an
                    ' English UI culture, day 30 of June in a year ending 24 prints as
                    ' "30-Jun-24".
                    fv = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityEndDate)
                End If
            End If
            Return fv
        End Get
    End Property

    <VSEditor("", "ActivityEndDate")>
    Public Property ActivityEndDate As Date?
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)

            ' Get the Models value for this property
            If Not ItemModel Is Nothing AndAlso ItemModel.ActivityEndDate.HasValue Then
                Return ItemModel.ActivityEndDate
            Else
                Return Nothing
            End If

        End Get
        Set(value As Date?)
            ' Nothing happens without a model. With one, the flags and PropertyModified run on
            ' every write, and the three notifications only on a real change.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Date? = ItemModel.ActivityEndDate

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Date?)(ItemModel.ActivityEndDate, value, "ActivityEndDate") Then
                    RaisePropertyChanged("ActivityEndDate")
                    ' The end date's formatted text is derived on read and must be
                    ' re-announced whenever the stored value changes.
                    RaisePropertyChanged("ActivityEndDate_Formatted")
                    RaisePropertyChanged("ActivityEndDate_Visible")
                End If

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Date?)("ActivityEndDate", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityEndDate_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ActivityEndDate", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("ActivityEndDate", "Activity End Date")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Writing True sets ActivityEndDate to local midnight today and overwrites any existing
    ''' end date. No check against ActivityStartDate is made here. Writing False clears it.
    ''' </summary>
    Public Property ActivityEndDate_IsChecked As Boolean
        Get
            ' Get the conditional check against which the property may be shown/hidden
            Return ActivityEndDate.HasValue

        End Get
        Set(value As Boolean)
            ' Cache the prior visibility
            Dim bOrigValue As Boolean = Me.ActivityEndDate.HasValue

            ' Switch the condition against which the element is visible or hidden
            ' based on the visible prior to the change
            If Not value Then
                ' Hide the element by clearing the field
                ActivityEndDate = Nothing
            Else
                ' Show the element by setting the field to a default value
                ActivityEndDate = Date.Now.Date
            End If

            ' Notify the UI that the visibility condition flag and property have changed
            RaisePropertyChanged("ActivityEndDate_IsChecked")
            ' Sent on every write to ActivityEndDate_IsChecked. PropertyModified runs for the
            ' field inside its setter, when a model exists, and then for the flag.
            RaisePropertyChanged("ActivityEndDate_Visible")

            ' Call the Partial Function, in case the host ViewModel implements behaviour
            PropertyModified(Of Boolean)("ActivityEndDate_IsChecked", bOrigValue, True)

        End Set
    End Property

    Public ReadOnly Property ActivityEndDate_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("ActivityEndDate")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' In Display mode the control is hidden only when ActivityEndDate is
                        ' Nothing.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If ActivityEndDate Is Nothing Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityEndDate_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("ActivityEndDate")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("ActivityEndDate_ToolTip", "Enter Activity End Date")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' ActivityID is not nullable, so it has no _IsChecked flag and no _Formatted text.
    ''' </summary>
    <VSEditor("", "ActivityID")>
    Public Property ActivityID As Guid
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                ' With no model the getter falls through without a Return and yields the
                ' default value of Guid.
                Return ItemModel.ActivityID
            End If
        End Get
        Set(value As Guid)
            ' Every write with a model flags the row and collection as modified, even the same
            ' Guid. Only "ActivityID" is raised, because ActivityID_Visible does not depend on
            ' the value.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Guid = ItemModel.ActivityID

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Guid)(ItemModel.ActivityID, value, "ActivityID") Then RaisePropertyChanged("ActivityID")

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Guid)("ActivityID", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ActivityID_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ActivityID", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityID_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("ActivityID")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                ' The value is never examined. With no user override the control shows in
                ' every mode.
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            ' Unlike nullable fields, Display mode has no emptiness test for
                            ' ActivityID.
                            Return True
                        Case Else       ' Insert / Search / Filter etc.
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityID_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("ActivityID")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("ActivityID_ToolTip", "Enter Activity ID")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Derived text for ActivityStartDate. It is "" when there is no date, unless
    ''' UserGetFormattedValue supplies an override.
    ''' </summary>
    Public ReadOnly Property ActivityStartDate_Formatted As String
        Get
            Dim fv As String = ""
            If Not UserGetFormattedValue("ActivityStartDate", fv) Then
                If ActivityStartDate.HasValue Then
                    ' Only the date part is printed, using the UI culture's month names. A
                    ' start date of day 1 in January of a year ending 25 reads "01-Jan-25"
                    ' under an English UI culture.
                    fv = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityStartDate)
                End If
            End If
            Return fv
        End Get
    End Property

    <VSEditor("", "ActivityStartDate")>
    Public Property ActivityStartDate As Date?
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)

            ' Get the Models value for this property
            If Not ItemModel Is Nothing AndAlso ItemModel.ActivityStartDate.HasValue Then
                Return ItemModel.ActivityStartDate
            Else
                Return Nothing
            End If

        End Get
        Set(value As Date?)
            ' Without a model the write is ignored silently. With one, the modified flags and
            ' PropertyModified run whether or not the date changed.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Date? = ItemModel.ActivityStartDate

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Date?)(ItemModel.ActivityStartDate, value, "ActivityStartDate") Then
                    RaisePropertyChanged("ActivityStartDate")
                    ' ActivityStartDate_Formatted has no storage, so bindings learn of new
                    ' text only through this notification.
                    RaisePropertyChanged("ActivityStartDate_Formatted")
                    RaisePropertyChanged("ActivityStartDate_Visible")
                End If

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Date?)("ActivityStartDate", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityStartDate_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ActivityStartDate", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("ActivityStartDate", "Activity Start Date")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Writing True sets the start date to local midnight today, replacing any stored date.
    ''' False clears it. The getter only reports whether a date is present.
    ''' </summary>
    Public Property ActivityStartDate_IsChecked As Boolean
        Get
            ' Get the conditional check against which the property may be shown/hidden
            Return ActivityStartDate.HasValue

        End Get
        Set(value As Boolean)
            ' Cache the prior visibility
            Dim bOrigValue As Boolean = Me.ActivityStartDate.HasValue

            ' Switch the condition against which the element is visible or hidden
            ' based on the visible prior to the change
            If Not value Then
                ' Hide the element by clearing the field
                ActivityStartDate = Nothing
            Else
                ' Show the element by setting the field to a default value
                ActivityStartDate = Date.Now.Date
            End If

            ' Notify the UI that the visibility condition flag and property have changed
            RaisePropertyChanged("ActivityStartDate_IsChecked")
            ' Raised even if the date did not change. PropertyModified fires twice, first for
            ' "ActivityStartDate" and then for "ActivityStartDate_IsChecked".
            RaisePropertyChanged("ActivityStartDate_Visible")

            ' Call the Partial Function, in case the host ViewModel implements behaviour
            PropertyModified(Of Boolean)("ActivityStartDate_IsChecked", bOrigValue, True)

        End Set
    End Property

    Public ReadOnly Property ActivityStartDate_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("ActivityStartDate")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' Hidden in Display mode only when ActivityStartDate is Nothing. Every
                        ' other mode shows it.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If ActivityStartDate Is Nothing Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityStartDate_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("ActivityStartDate")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("ActivityStartDate_ToolTip", "Enter Activity Start Date")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 declares a single-character code. The setter does not itself shorten longer
    ''' text.
    ''' </summary>
    <VSEditor("", "ActivityStatus", MaxLength:=1)>
    Public Property ActivityStatus As String
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return "(ActivityStatus Value)"

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                Return ItemModel.ActivityStatus
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)
            ' A Nothing assignment is ignored with no flags set; "" is accepted and stored.
            ' ActivityStatus_Visible is not raised on a change, so Display-mode visibility is
            ' refreshed only by another notification.
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As String = ItemModel.ActivityStatus

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of String)(ItemModel.ActivityStatus, value, "ActivityStatus") Then RaisePropertyChanged("ActivityStatus")

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of String)("ActivityStatus", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ActivityStatus_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ActivityStatus", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("ActivityStatus", "Activity Status")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityStatus_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("ActivityStatus")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' Both Nothing and "" hide the status in Display mode, because VB
                        ' string equality treats them as the same.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If ActivityStatus = "" Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityStatus_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("ActivityStatus")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("ActivityStatus_ToolTip", "Enter Activity Status")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' A single-character field. Together with VenueDsc, it is one of the two text fields whose
    ''' setter also announces its _Visible property.
    ''' </summary>
    <VSEditor("", "ActivityType", MaxLength:=1)>
    Public Property ActivityType As String
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return "(ActivityType Value)"

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                Return ItemModel.ActivityType
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)
            ' Nothing is dropped without any flag or PropertyModified call; "" clears the
            ' type.
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As String = ItemModel.ActivityType

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of String)(ItemModel.ActivityType, value, "ActivityType") Then
                    RaisePropertyChanged("ActivityType")
                    ' ActivityType_Visible hides an empty type in Display mode. Raising it
                    ' here keeps that state in step when the type is set or cleared.
                    RaisePropertyChanged("ActivityType_Visible")
                End If

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of String)("ActivityType", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ActivityType_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ActivityType", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("ActivityType", "Activity Type")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityType_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("ActivityType")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' An empty or Nothing type hides the control in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If ActivityType = "" Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityType_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("ActivityType")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("ActivityType_ToolTip", "Enter Activity Type")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' A plain Integer with no _IsChecked flag. 0 is the value that counts as empty for
    ''' visibility.
    ''' </summary>
    <VSEditor("", "ApplicantsRequireApproval")>
    Public Property ApplicantsRequireApproval As Integer
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return 1

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                ' With no model the getter returns 0 implicitly, which the visibility rule
                ' reads as empty.
                Return ItemModel.ApplicantsRequireApproval
            End If
        End Get
        Set(value As Integer)
            ' Any write with a model, even an unchanged number, marks the model, this row and
            ' an attached parent as modified. ApplicantsRequireApproval_Visible is not raised.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Integer = ItemModel.ApplicantsRequireApproval

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Integer)(ItemModel.ApplicantsRequireApproval, value, "ApplicantsRequireApproval") Then RaisePropertyChanged("ApplicantsRequireApproval")

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Integer)("ApplicantsRequireApproval", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ApplicantsRequireApproval", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("ApplicantsRequireApproval")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' 0 is treated as no value, so a stored 0 is hidden in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If ApplicantsRequireApproval = 0 Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("ApplicantsRequireApproval")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval_ToolTip", "Enter Applicants Require Approval")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Derived text for ApplicationDateTime. A user override wins whenever
    ''' UserGetFormattedValue returns True.
    ''' </summary>
    Public ReadOnly Property ApplicationDateTime_Formatted As String
        Get
            Dim fv As String = ""
            If Not UserGetFormattedValue("ApplicationDateTime", fv) Then
                If ApplicationDateTime.HasValue Then
                    ' The pattern has no time part. A stored time of 14:30 does not appear;
                    ' only day, month abbreviation and two-digit year do.
                    fv = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
                End If
            End If
            Return fv
        End Get
    End Property

    <VSEditor("", "ApplicationDateTime")>
    Public Property ApplicationDateTime As Date?
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)

            ' Get the Models value for this property
            If Not ItemModel Is Nothing AndAlso ItemModel.ApplicationDateTime.HasValue Then
                Return ItemModel.ApplicationDateTime
            Else
                Return Nothing
            End If

        End Get
        Set(value As Date?)
            ' Same setter rules as the other dates. The time part is stored as given, and only
            ' the formatted text drops it.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Date? = ItemModel.ApplicationDateTime

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Date?)(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
                    RaisePropertyChanged("ApplicationDateTime")
                    ' Re-announces the derived text. Because only the date part is shown, a
                    ' change that alters only the time still raises this but leaves the
                    ' displayed text the same.
                    RaisePropertyChanged("ApplicationDateTime_Formatted")
                    RaisePropertyChanged("ApplicationDateTime_Visible")
                End If

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Date?)("ApplicationDateTime", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ApplicationDateTime_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ApplicationDateTime", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Writing True sets ApplicationDateTime to midnight today by the local clock, so any time
    ''' of day previously held is lost. Writing False clears it.
    ''' </summary>
    Public Property ApplicationDateTime_IsChecked As Boolean
        Get
            ' Get the conditional check against which the property may be shown/hidden
            Return ApplicationDateTime.HasValue

        End Get
        Set(value As Boolean)
            ' Cache the prior visibility
            Dim bOrigValue As Boolean = Me.ApplicationDateTime.HasValue

            ' Switch the condition against which the element is visible or hidden
            ' based on the visible prior to the change
            If Not value Then
                ' Hide the element by clearing the field
                ApplicationDateTime = Nothing
            Else
                ' Show the element by setting the field to a default value
                ApplicationDateTime = Date.Now.Date
            End If

            ' Notify the UI that the visibility condition flag and property have changed
            RaisePropertyChanged("ApplicationDateTime_IsChecked")
            ' Raised unconditionally. PropertyModified runs for "ApplicationDateTime" in the
            ' field setter when a model exists, then for "ApplicationDateTime_IsChecked".
            RaisePropertyChanged("ApplicationDateTime_Visible")

            ' Call the Partial Function, in case the host ViewModel implements behaviour
            PropertyModified(Of Boolean)("ApplicationDateTime_IsChecked", bOrigValue, True)

        End Set
    End Property

    Public ReadOnly Property ApplicationDateTime_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("ApplicationDateTime")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' Only a missing ApplicationDateTime hides the control in Display
                        ' mode. Midnight counts as a value.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If ApplicationDateTime Is Nothing Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ApplicationDateTime_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("ApplicationDateTime")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("ApplicationDateTime_ToolTip", "Enter Application Date Time")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Declared limit of 20 characters. The setter itself stores whatever it receives.
    ''' </summary>
    <VSEditor("", "ApplicationRef", MaxLength:=20)>
    Public Property ApplicationRef As String
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                Return ItemModel.ApplicationRef
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)
            ' Nothing is ignored entirely; use "" to clear. Only "ApplicationRef" is raised,
            ' and ApplicationRef_Visible is not.
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As String = ItemModel.ApplicationRef

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of String)(ItemModel.ApplicationRef, value, "ApplicationRef") Then RaisePropertyChanged("ApplicationRef")

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of String)("ApplicationRef", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ApplicationRef_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ApplicationRef", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("ApplicationRef")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' Null and empty references are both hidden in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If ApplicationRef = "" Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("ApplicationRef")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("ApplicationRef_ToolTip", "Enter Application Ref")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid. HasValue drives both AssociatedHireID_IsChecked and Display-mode
    ''' visibility.
    ''' </summary>
    <VSEditor("", "AssociatedHireID")>
    Public Property AssociatedHireID As Guid?
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Get the Models value for this property
            If Not ItemModel Is Nothing AndAlso ItemModel.AssociatedHireID.HasValue Then
                ' Returned only when a model exists and holds a value. Every other case gives
                ' Nothing.
                Return ItemModel.AssociatedHireID
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)
            ' Writes with no model are ignored. Otherwise the flags and PropertyModified run
            ' on every write, changed or not.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Guid? = ItemModel.AssociatedHireID

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Guid?)(ItemModel.AssociatedHireID, value, "AssociatedHireID") Then
                    RaisePropertyChanged("AssociatedHireID")
                    ' Setting or clearing AssociatedHireID can change its Display-mode
                    ' visibility, so that property is re-announced with the value.
                    RaisePropertyChanged("AssociatedHireID_Visible")
                End If

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Guid?)("AssociatedHireID", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AssociatedHireID_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("AssociatedHireID", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("AssociatedHireID", "Associated Hire ID")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Has no storage. It reads as checked exactly when AssociatedHireID holds a value.
    ''' </summary>
    Public Property AssociatedHireID_IsChecked As Boolean
        Get
            ' Get the conditional check against which the property may be shown/hidden
            Return AssociatedHireID.HasValue

        End Get
        Set(value As Boolean)
            ' Cache the prior visibility
            Dim bOrigValue As Boolean = Me.AssociatedHireID.HasValue

            ' Switch the condition against which the element is visible or hidden
            ' based on the visible prior to the change
            If Not value Then
                ' Hide the element by clearing the field
                AssociatedHireID = Nothing
            Else
                ' Show the element by setting the field to a default value
                AssociatedHireID = Nothing
            End If

            ' Notify the UI that the visibility condition flag and property have changed
            RaisePropertyChanged("AssociatedHireID_IsChecked")
            ' Raised on every write to the flag. When a model exists, PropertyModified runs
            ' first for "AssociatedHireID" and then for "AssociatedHireID_IsChecked".
            RaisePropertyChanged("AssociatedHireID_Visible")

            ' Call the Partial Function, in case the host ViewModel implements behaviour
            PropertyModified(Of Boolean)("AssociatedHireID_IsChecked", bOrigValue, True)

        End Set
    End Property

    Public ReadOnly Property AssociatedHireID_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("AssociatedHireID")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' A missing AssociatedHireID, including a row with no model, is hidden
                        ' in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If AssociatedHireID Is Nothing Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AssociatedHireID_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("AssociatedHireID")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("AssociatedHireID_ToolTip", "Enter Associated Hire ID")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid. Booker_IsChecked and Booker_Visible both derive from whether it holds a
    ''' value.
    ''' </summary>
    <VSEditor("", "Booker")>
    Public Property Booker As Guid?
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Get the Models value for this property
            If Not ItemModel Is Nothing AndAlso ItemModel.Booker.HasValue Then
                Return ItemModel.Booker
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)
            ' Without a model the write is ignored. With one, every write flags the model,
            ' this row and an attached parent, even when the value repeats.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Guid? = ItemModel.Booker

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Guid?)(ItemModel.Booker, value, "Booker") Then
                    RaisePropertyChanged("Booker")
                    ' Booker_Visible follows whether Booker is Nothing in Display mode, so it
                    ' is re-announced on each real change.
                    RaisePropertyChanged("Booker_Visible")
                End If

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Guid?)("Booker", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Booker_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Booker", lblDsc) Then
                ' The translation key and the English fallback are both "Booker".
                Return XperiosLanguage.GetLanguageString("Booker", "Booker")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Derived from Booker.HasValue. There is no separate stored flag that could drift from the
    ''' value.
    ''' </summary>
    Public Property Booker_IsChecked As Boolean
        Get
            ' Get the conditional check against which the property may be shown/hidden
            Return Booker.HasValue

        End Get
        Set(value As Boolean)
            ' Cache the prior visibility
            Dim bOrigValue As Boolean = Me.Booker.HasValue

            ' Switch the condition against which the element is visible or hidden
            ' based on the visible prior to the change
            If Not value Then
                ' Hide the element by clearing the field
                Booker = Nothing
            Else
                ' Show the element by setting the field to a default value
                Booker = Nothing
            End If

            ' Notify the UI that the visibility condition flag and property have changed
            RaisePropertyChanged("Booker_IsChecked")
            ' Sent even when Booker did not change. PropertyModified fires for the field
            ' inside its setter, when a model exists, and then for "Booker_IsChecked".
            RaisePropertyChanged("Booker_Visible")

            ' Call the Partial Function, in case the host ViewModel implements behaviour
            PropertyModified(Of Boolean)("Booker_IsChecked", bOrigValue, True)

        End Set
    End Property

    Public ReadOnly Property Booker_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("Booker")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' In Display mode a missing Booker hides the control. Other modes show
                        ' it regardless.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If Booker Is Nothing Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Booker_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("Booker")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("Booker_ToolTip", "Enter Booker")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid with a derived _IsChecked flag and value-dependent visibility.
    ''' </summary>
    <VSEditor("", "ContactID")>
    Public Property ContactID As Guid?
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Get the Models value for this property
            If Not ItemModel Is Nothing AndAlso ItemModel.ContactID.HasValue Then
                Return ItemModel.ContactID
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)
            ' Ignored without a model. With one, the modified flags and PropertyModified run
            ' unconditionally, and the notifications only on change.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Guid? = ItemModel.ContactID

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Guid?)(ItemModel.ContactID, value, "ContactID") Then
                    RaisePropertyChanged("ContactID")
                    ' Re-announces ContactID_Visible, since clearing or setting the ID can
                    ' hide or show it in Display mode.
                    RaisePropertyChanged("ContactID_Visible")
                End If

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Guid?)("ContactID", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ContactID", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Checked exactly when ContactID holds a value. Reading it never touches the model
    ''' directly.
    ''' </summary>
    Public Property ContactID_IsChecked As Boolean
        Get
            ' Get the conditional check against which the property may be shown/hidden
            Return ContactID.HasValue

        End Get
        Set(value As Boolean)
            ' Cache the prior visibility
            Dim bOrigValue As Boolean = Me.ContactID.HasValue

            ' Switch the condition against which the element is visible or hidden
            ' based on the visible prior to the change
            If Not value Then
                ' Hide the element by clearing the field
                ContactID = Nothing
            Else
                ' Show the element by setting the field to a default value
                ContactID = Nothing
            End If

            ' Notify the UI that the visibility condition flag and property have changed
            RaisePropertyChanged("ContactID_IsChecked")
            ' Raised unconditionally. The field setter's PropertyModified for "ContactID" runs
            ' before the one for "ContactID_IsChecked".
            RaisePropertyChanged("ContactID_Visible")

            ' Call the Partial Function, in case the host ViewModel implements behaviour
            PropertyModified(Of Boolean)("ContactID_IsChecked", bOrigValue, True)

        End Set
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("ContactID")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' Only a missing ContactID hides the control in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If ContactID Is Nothing Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("ContactID")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid. Debtor_IsChecked and Debtor_Visible both read Debtor.HasValue.
    ''' </summary>
    <VSEditor("", "Debtor")>
    Public Property Debtor As Guid?
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Get the Models value for this property
            If Not ItemModel Is Nothing AndAlso ItemModel.Debtor.HasValue Then
                Return ItemModel.Debtor
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)
            ' Ignored without a model. Otherwise every write marks the model, row and attached
            ' parent modified, even an unchanged Debtor.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Guid? = ItemModel.Debtor

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Guid?)(ItemModel.Debtor, value, "Debtor") Then
                    RaisePropertyChanged("Debtor")
                    ' Debtor_Visible depends on Debtor being Nothing in Display mode, so it is
                    ' raised alongside the value.
                    RaisePropertyChanged("Debtor_Visible")
                End If

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Guid?)("Debtor", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Debtor", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads Debtor.HasValue and holds no state of its own.
    ''' </summary>
    Public Property Debtor_IsChecked As Boolean
        Get
            ' Get the conditional check against which the property may be shown/hidden
            Return Debtor.HasValue

        End Get
        Set(value As Boolean)
            ' Cache the prior visibility
            Dim bOrigValue As Boolean = Me.Debtor.HasValue

            ' Switch the condition against which the element is visible or hidden
            ' based on the visible prior to the change
            If Not value Then
                ' Hide the element by clearing the field
                Debtor = Nothing
            Else
                ' Show the element by setting the field to a default value
                Debtor = Nothing
            End If

            ' Notify the UI that the visibility condition flag and property have changed
            RaisePropertyChanged("Debtor_IsChecked")
            ' Sent on every write to the flag. PropertyModified for "Debtor" runs first when a
            ' model exists, then for "Debtor_IsChecked".
            RaisePropertyChanged("Debtor_Visible")

            ' Call the Partial Function, in case the host ViewModel implements behaviour
            PropertyModified(Of Boolean)("Debtor_IsChecked", bOrigValue, True)

        End Set
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("Debtor")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' A missing Debtor hides the control in Display mode, and so does a
                        ' row without a model.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If Debtor Is Nothing Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("Debtor")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Integer with no unit stated in this class. 0 is the value treated as empty.
    ''' </summary>
    <VSEditor("", "Duration")>
    Public Property Duration As Integer
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return 1

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                ' Falls through to VB's implicit 0 when there is no model.
                Return ItemModel.Duration
            End If
        End Get
        Set(value As Integer)
            ' Every write with a model flags the row and collection, even the same number.
            ' Duration_Visible is not raised on change.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Integer = ItemModel.Duration

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Integer)(ItemModel.Duration, value, "Duration") Then RaisePropertyChanged("Duration")

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Integer)("Duration", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("Duration", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("Duration", "Duration")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Duration_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("Duration")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' A Duration of 0 is hidden in Display mode, the same as having no
                        ' model.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If Duration = 0 Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Duration_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("Duration")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("Duration_ToolTip", "Enter Duration")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Derived text for EndDate, distinct from ActivityEndDate_Formatted. It is "" when EndDate
    ''' has no value and no override is supplied.
    ''' </summary>
    Public ReadOnly Property EndDate_Formatted As String
        Get
            Dim fv As String = ""
            If Not UserGetFormattedValue("EndDate", fv) Then
                If EndDate.HasValue Then
                    ' Two-digit year with the UI culture's month abbreviation. An English UI
                    ' culture prints day 12 of November in a year ending 30 as "12-Nov-30".
                    fv = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
                End If
            End If
            Return fv
        End Get
    End Property

    <VSEditor("", "EndDate")>
    Public Property EndDate As Date?
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)

            ' Get the Models value for this property
            If Not ItemModel Is Nothing AndAlso ItemModel.EndDate.HasValue Then
                Return ItemModel.EndDate
            Else
                Return Nothing
            End If

        End Get
        Set(value As Date?)
            ' Ignored without a model. With one, flags and PropertyModified run on every
            ' write, and the three notifications only on a real change.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Date? = ItemModel.EndDate

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Date?)(ItemModel.EndDate, value, "EndDate") Then
                    RaisePropertyChanged("EndDate")
                    ' EndDate_Formatted is recomputed on read, so it must be re-announced
                    ' whenever EndDate changes.
                    RaisePropertyChanged("EndDate_Formatted")
                    RaisePropertyChanged("EndDate_Visible")
                End If

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Date?)("EndDate", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EndDate_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("EndDate", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("EndDate", "End Date")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Writing True sets EndDate to midnight today by the local clock, overwriting any existing
    ''' end date. No comparison with StartDate is made here. False clears it.
    ''' </summary>
    Public Property EndDate_IsChecked As Boolean
        Get
            ' Get the conditional check against which the property may be shown/hidden
            Return EndDate.HasValue

        End Get
        Set(value As Boolean)
            ' Cache the prior visibility
            Dim bOrigValue As Boolean = Me.EndDate.HasValue

            ' Switch the condition against which the element is visible or hidden
            ' based on the visible prior to the change
            If Not value Then
                ' Hide the element by clearing the field
                EndDate = Nothing
            Else
                ' Show the element by setting the field to a default value
                EndDate = Date.Now.Date
            End If

            ' Notify the UI that the visibility condition flag and property have changed
            RaisePropertyChanged("EndDate_IsChecked")
            ' Raised even when EndDate did not change. PropertyModified fires for "EndDate"
            ' and then for "EndDate_IsChecked".
            RaisePropertyChanged("EndDate_Visible")

            ' Call the Partial Function, in case the host ViewModel implements behaviour
            PropertyModified(Of Boolean)("EndDate_IsChecked", bOrigValue, True)

        End Set
    End Property

    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("EndDate")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' Hidden in Display mode only when EndDate is Nothing.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If EndDate Is Nothing Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EndDate_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("EndDate")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("EndDate_ToolTip", "Enter End Date")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Integer where 0 counts as empty for visibility.
    ''' </summary>
    <VSEditor("", "EvidenceRequired")>
    Public Property EvidenceRequired As Integer
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return 1

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                ' Implicit 0 when no model is attached to the row.
                Return ItemModel.EvidenceRequired
            End If
        End Get
        Set(value As Integer)
            ' Writes mark everything modified even when unchanged. EvidenceRequired_Visible is
            ' not re-announced here.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Integer = ItemModel.EvidenceRequired

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Integer)(ItemModel.EvidenceRequired, value, "EvidenceRequired") Then RaisePropertyChanged("EvidenceRequired")

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Integer)("EvidenceRequired", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property EvidenceRequired_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("EvidenceRequired", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property EvidenceRequired_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("EvidenceRequired")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' A stored 0 hides EvidenceRequired in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If EvidenceRequired = 0 Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EvidenceRequired_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("EvidenceRequired")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("EvidenceRequired_ToolTip", "Enter Evidence Required")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Integer where 0 is treated as empty in Display mode.
    ''' </summary>
    <VSEditor("", "HireAvailable")>
    Public Property HireAvailable As Integer
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return 1

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                ' With no model VB's implicit return value, 0, comes back.
                Return ItemModel.HireAvailable
            End If
        End Get
        Set(value As Integer)
            ' Any write with a model flags the model, row and attached parent. Only
            ' "HireAvailable" is raised, and only on change.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Integer = ItemModel.HireAvailable

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Integer)(ItemModel.HireAvailable, value, "HireAvailable") Then RaisePropertyChanged("HireAvailable")

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Integer)("HireAvailable", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property HireAvailable_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("HireAvailable", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("HireAvailable", "Hire Available")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property HireAvailable_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("HireAvailable")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' 0 hides the control in Display mode, the same as a missing model.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If HireAvailable = 0 Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property HireAvailable_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("HireAvailable")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("HireAvailable_ToolTip", "Enter Hire Available")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid. HasValue drives InvoiceTransID_IsChecked and Display-mode visibility.
    ''' </summary>
    <VSEditor("", "InvoiceTransID")>
    Public Property InvoiceTransID As Guid?
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Get the Models value for this property
            If Not ItemModel Is Nothing AndAlso ItemModel.InvoiceTransID.HasValue Then
                Return ItemModel.InvoiceTransID
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)
            ' Ignored without a model. With one, every write flags the model, row and attached
            ' parent.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Guid? = ItemModel.InvoiceTransID

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Guid?)(ItemModel.InvoiceTransID, value, "InvoiceTransID") Then
                    RaisePropertyChanged("InvoiceTransID")
                    ' Re-announces visibility because InvoiceTransID being Nothing hides the
                    ' control in Display mode.
                    RaisePropertyChanged("InvoiceTransID_Visible")
                End If

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Guid?)("InvoiceTransID", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("InvoiceTransID", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Derived from InvoiceTransID.HasValue and stores nothing itself.
    ''' </summary>
    Public Property InvoiceTransID_IsChecked As Boolean
        Get
            ' Get the conditional check against which the property may be shown/hidden
            Return InvoiceTransID.HasValue

        End Get
        Set(value As Boolean)
            ' Cache the prior visibility
            Dim bOrigValue As Boolean = Me.InvoiceTransID.HasValue

            ' Switch the condition against which the element is visible or hidden
            ' based on the visible prior to the change
            If Not value Then
                ' Hide the element by clearing the field
                InvoiceTransID = Nothing
            Else
                ' Show the element by setting the field to a default value
                InvoiceTransID = Nothing
            End If

            ' Notify the UI that the visibility condition flag and property have changed
            RaisePropertyChanged("InvoiceTransID_IsChecked")
            ' Raised unconditionally. When a model exists, PropertyModified fires for
            ' "InvoiceTransID" inside the field setter and then for
            ' "InvoiceTransID_IsChecked".
            RaisePropertyChanged("InvoiceTransID_Visible")

            ' Call the Partial Function, in case the host ViewModel implements behaviour
            PropertyModified(Of Boolean)("InvoiceTransID_IsChecked", bOrigValue, True)

        End Set
    End Property

    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("InvoiceTransID")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' A missing InvoiceTransID hides the control in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If InvoiceTransID Is Nothing Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("InvoiceTransID")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "Enter Invoice Trans ID")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Declared limit of 1000 characters, not applied by the setter itself.
    ''' </summary>
    <VSEditor("", "LeaveReasonInfo", MaxLength:=1000)>
    Public Property LeaveReasonInfo As String
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                Return ItemModel.LeaveReasonInfo
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)
            ' Nothing is dropped with no flags raised; "" clears the text.
            ' LeaveReasonInfo_Visible is not raised on change.
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As String = ItemModel.LeaveReasonInfo

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of String)(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then RaisePropertyChanged("LeaveReasonInfo")

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of String)("LeaveReasonInfo", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property LeaveReasonInfo_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("LeaveReasonInfo", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveReasonInfo_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("LeaveReasonInfo")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' A null or empty reason hides the control in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If LeaveReasonInfo = "" Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LeaveReasonInfo_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("LeaveReasonInfo")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("LeaveReasonInfo_ToolTip", "Enter Leave Reason Info")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Declared limit of 1000 characters, not applied by the setter itself.
    ''' </summary>
    <VSEditor("", "LeaveRequestInfo", MaxLength:=1000)>
    Public Property LeaveRequestInfo As String
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return "(LeaveRequestInfo Value)"

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                Return ItemModel.LeaveRequestInfo
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)
            ' Assigning Nothing is a no-op; assign "" to clear. Only "LeaveRequestInfo" is
            ' raised on change.
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As String = ItemModel.LeaveRequestInfo

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of String)(ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") Then RaisePropertyChanged("LeaveRequestInfo")

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of String)("LeaveRequestInfo", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property LeaveRequestInfo_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("LeaveRequestInfo", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveRequestInfo_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("LeaveRequestInfo")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' Null and "" both hide the control in Display mode under VB string
                        ' equality.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If LeaveRequestInfo = "" Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("LeaveRequestInfo")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("LeaveRequestInfo_ToolTip", "Enter Leave Request Info")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Integer where 0 counts as empty for visibility.
    ''' </summary>
    <VSEditor("", "ParentArchive")>
    Public Property ParentArchive As Integer
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return 1

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                ' Returns 0 implicitly when there is no model.
                Return ItemModel.ParentArchive
            End If
        End Get
        Set(value As Integer)
            ' Flags everything modified on every write with a model. ParentArchive_Visible is
            ' not raised.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Integer = ItemModel.ParentArchive

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Integer)(ItemModel.ParentArchive, value, "ParentArchive") Then RaisePropertyChanged("ParentArchive")

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Integer)("ParentArchive", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ParentArchive_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ParentArchive", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("ParentArchive", "Parent Archive")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ParentArchive_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("ParentArchive")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' A stored 0 hides ParentArchive in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If ParentArchive = 0 Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ParentArchive_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("ParentArchive")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("ParentArchive_ToolTip", "Enter Parent Archive")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Declared as a single character, with no length check in the setter.
    ''' </summary>
    <VSEditor("", "ParentStatus", MaxLength:=1)>
    Public Property ParentStatus As String
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return "(ParentStatus Value)"

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                Return ItemModel.ParentStatus
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)
            ' Nothing is ignored and leaves the flags untouched; "" is stored. Only
            ' "ParentStatus" is raised on change.
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As String = ItemModel.ParentStatus

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of String)(ItemModel.ParentStatus, value, "ParentStatus") Then RaisePropertyChanged("ParentStatus")

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of String)("ParentStatus", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ParentStatus_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ParentStatus", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("ParentStatus", "Parent Status")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ParentStatus_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("ParentStatus")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' An empty or Nothing status hides the control in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If ParentStatus = "" Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ParentStatus_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("ParentStatus")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("ParentStatus_ToolTip", "Enter Parent Status")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Declared limit of 30 characters, not applied by the setter itself.
    ''' </summary>
    <VSEditor("", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName As String
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return "(PupilFirstName Value)"

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                Return ItemModel.PupilFirstName
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)
            ' Nothing is ignored; "" clears the name. The modified flags run on every accepted
            ' write, and PupilFirstName_Visible is not raised.
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As String = ItemModel.PupilFirstName

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of String)(ItemModel.PupilFirstName, value, "PupilFirstName") Then RaisePropertyChanged("PupilFirstName")

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of String)("PupilFirstName", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("PupilFirstName", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' A null or empty first name hides the control in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If PupilFirstName = "" Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("PupilFirstName")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("PupilFirstName_ToolTip", "Enter Pupil First Name")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid with a derived PupilID_IsChecked flag and value-dependent visibility.
    ''' </summary>
    <VSEditor("", "PupilID")>
    Public Property PupilID As Guid?
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Get the Models value for this property
            If Not ItemModel Is Nothing AndAlso ItemModel.PupilID.HasValue Then
                Return ItemModel.PupilID
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)
            ' Ignored without a model. With one, the flags and PropertyModified run even when
            ' PupilID repeats.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Guid? = ItemModel.PupilID

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Guid?)(ItemModel.PupilID, value, "PupilID") Then
                    RaisePropertyChanged("PupilID")
                    ' PupilID_Visible depends on PupilID being Nothing in Display mode, so it
                    ' is raised with the value.
                    RaisePropertyChanged("PupilID_Visible")
                End If

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Guid?)("PupilID", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("PupilID", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Checked exactly when PupilID holds a value. It has no storage of its own.
    ''' </summary>
    Public Property PupilID_IsChecked As Boolean
        Get
            ' Get the conditional check against which the property may be shown/hidden
            Return PupilID.HasValue

        End Get
        Set(value As Boolean)
            ' Cache the prior visibility
            Dim bOrigValue As Boolean = Me.PupilID.HasValue

            ' Switch the condition against which the element is visible or hidden
            ' based on the visible prior to the change
            If Not value Then
                ' Hide the element by clearing the field
                PupilID = Nothing
            Else
                ' Show the element by setting the field to a default value
                PupilID = Nothing
            End If

            ' Notify the UI that the visibility condition flag and property have changed
            RaisePropertyChanged("PupilID_IsChecked")
            ' Sent on every write to the flag. PropertyModified runs for "PupilID" inside the
            ' field setter, when a model exists, and then for "PupilID_IsChecked".
            RaisePropertyChanged("PupilID_Visible")

            ' Call the Partial Function, in case the host ViewModel implements behaviour
            PropertyModified(Of Boolean)("PupilID_IsChecked", bOrigValue, True)

        End Set
    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("PupilID")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' A missing PupilID hides the control in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If PupilID Is Nothing Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilID_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("PupilID")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("PupilID_ToolTip", "Enter Pupil ID")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Declared limit of 30 characters, not applied by the setter itself.
    ''' </summary>
    <VSEditor("", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName As String
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return "(PupilLastName Value)"

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                Return ItemModel.PupilLastName
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)
            ' Nothing is ignored; "" clears the name. PupilLastName_Visible is not raised on
            ' change.
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As String = ItemModel.PupilLastName

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of String)(ItemModel.PupilLastName, value, "PupilLastName") Then RaisePropertyChanged("PupilLastName")

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of String)("PupilLastName", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("PupilLastName", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' Null and empty last names both hide in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If PupilLastName = "" Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("PupilLastName")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("PupilLastName_ToolTip", "Enter Pupil Last Name")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' ServiceType is a non-nullable Guid, so it has no _IsChecked flag.
    ''' </summary>
    <VSEditor("", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                ' With no model the getter falls through and yields the default value of Guid.
                Return ItemModel.ServiceType
            End If
        End Get
        Set(value As Guid)
            ' Any write with a model flags the row, even an unchanged value. Only
            ' "ServiceType" is raised, since ServiceType_Visible ignores the value.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Guid = ItemModel.ServiceType

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Guid)(ItemModel.ServiceType, value, "ServiceType") Then RaisePropertyChanged("ServiceType")

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Guid)("ServiceType", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceType", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("ServiceType")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                ' The value is never examined. With no user override ServiceType shows in
                ' every mode.
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Display
                            Return True
                        Case Else       ' Insert / Search / Filter etc.
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("ServiceType")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Integer where 0 counts as empty for visibility.
    ''' </summary>
    <VSEditor("", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory As Integer
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return 1

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                ' Implicit 0 when no model is attached to the row.
                Return ItemModel.ServiceTypeCategory
            End If
        End Get
        Set(value As Integer)
            ' Writes flag everything modified whether or not the number changed.
            ' ServiceTypeCategory_Visible is not raised.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Integer = ItemModel.ServiceTypeCategory

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Integer)(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then RaisePropertyChanged("ServiceTypeCategory")

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Integer)("ServiceTypeCategory", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("ServiceTypeCategory", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' A stored 0 hides the category in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If ServiceTypeCategory = 0 Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("ServiceTypeCategory")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("ServiceTypeCategory_ToolTip", "Enter Service Type Category")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Derived text for StartDate, separate from ActivityStartDate_Formatted. It is "" without
    ''' a date unless UserGetFormattedValue supplies an override.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim fv As String = ""
            If Not UserGetFormattedValue("StartDate", fv) Then
                If StartDate.HasValue Then
                    ' Prints day, UI-culture month abbreviation and two-digit year. Under an
                    ' English UI culture, day 9 of September in a year ending 18 gives
                    ' "09-Sep-18".
                    fv = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
                End If
            End If
            Return fv
        End Get
    End Property

    <VSEditor("", "StartDate")>
    Public Property StartDate As Date?
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)

            ' Get the Models value for this property
            If Not ItemModel Is Nothing AndAlso ItemModel.StartDate.HasValue Then
                Return ItemModel.StartDate
            Else
                Return Nothing
            End If

        End Get
        Set(value As Date?)
            ' Ignored without a model. Flags and PropertyModified run on every write with one;
            ' notifications only on change.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Date? = ItemModel.StartDate

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Date?)(ItemModel.StartDate, value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    ' StartDate_Formatted is computed on read, so it must be re-announced when
                    ' StartDate changes.
                    RaisePropertyChanged("StartDate_Formatted")
                    RaisePropertyChanged("StartDate_Visible")
                End If

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Date?)("StartDate", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("StartDate", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Writing True sets StartDate to local midnight today and overwrites any stored date. No
    ''' check against EndDate is made. False clears it.
    ''' </summary>
    Public Property StartDate_IsChecked As Boolean
        Get
            ' Get the conditional check against which the property may be shown/hidden
            Return StartDate.HasValue

        End Get
        Set(value As Boolean)
            ' Cache the prior visibility
            Dim bOrigValue As Boolean = Me.StartDate.HasValue

            ' Switch the condition against which the element is visible or hidden
            ' based on the visible prior to the change
            If Not value Then
                ' Hide the element by clearing the field
                StartDate = Nothing
            Else
                ' Show the element by setting the field to a default value
                StartDate = Date.Now.Date
            End If

            ' Notify the UI that the visibility condition flag and property have changed
            RaisePropertyChanged("StartDate_IsChecked")
            ' Raised unconditionally. PropertyModified fires for "StartDate" and then for
            ' "StartDate_IsChecked".
            RaisePropertyChanged("StartDate_Visible")

            ' Call the Partial Function, in case the host ViewModel implements behaviour
            PropertyModified(Of Boolean)("StartDate_IsChecked", bOrigValue, True)

        End Set
    End Property

    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("StartDate")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' Only a missing StartDate hides the control in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If StartDate Is Nothing Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StartDate_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("StartDate")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Integer where 0 counts as empty for visibility.
    ''' </summary>
    <VSEditor("", "TestIndicator")>
    Public Property TestIndicator As Integer
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return 1

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                ' Returns 0 implicitly when there is no model.
                Return ItemModel.TestIndicator
            End If
        End Get
        Set(value As Integer)
            ' Every write with a model flags the model, row and attached parent.
            ' TestIndicator_Visible is not raised.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Integer = ItemModel.TestIndicator

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Integer)(ItemModel.TestIndicator, value, "TestIndicator") Then RaisePropertyChanged("TestIndicator")

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Integer)("TestIndicator", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property TestIndicator_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("TestIndicator", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("TestIndicator", "Test Indicator")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property TestIndicator_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("TestIndicator")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' A stored 0 hides TestIndicator in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If TestIndicator = 0 Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TestIndicator_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("TestIndicator")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("TestIndicator_ToolTip", "Enter Test Indicator")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid. HasValue drives TransferredTo_IsChecked and Display-mode visibility.
    ''' </summary>
    <VSEditor("", "TransferredTo")>
    Public Property TransferredTo As Guid?
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Get the Models value for this property
            If Not ItemModel Is Nothing AndAlso ItemModel.TransferredTo.HasValue Then
                Return ItemModel.TransferredTo
            Else
                Return Nothing
            End If

        End Get
        Set(value As Guid?)
            ' Ignored without a model. With one, every write flags the model, row and attached
            ' parent, changed or not.
            If Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As Guid? = ItemModel.TransferredTo

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of Guid?)(ItemModel.TransferredTo, value, "TransferredTo") Then
                    RaisePropertyChanged("TransferredTo")
                    ' Re-announces visibility, because a TransferredTo of Nothing hides the
                    ' control in Display mode.
                    RaisePropertyChanged("TransferredTo_Visible")
                End If

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of Guid?)("TransferredTo", OrigValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransferredTo_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("TransferredTo", lblDsc) Then
                Return XperiosLanguage.GetLanguageString("TransferredTo", "Transferred To")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Checked exactly when TransferredTo holds a value, with no separate stored state.
    ''' </summary>
    Public Property TransferredTo_IsChecked As Boolean
        Get
            ' Get the conditional check against which the property may be shown/hidden
            Return TransferredTo.HasValue

        End Get
        Set(value As Boolean)
            ' Cache the prior visibility
            Dim bOrigValue As Boolean = Me.TransferredTo.HasValue

            ' Switch the condition against which the element is visible or hidden
            ' based on the visible prior to the change
            If Not value Then
                ' Hide the element by clearing the field
                TransferredTo = Nothing
            Else
                ' Show the element by setting the field to a default value
                TransferredTo = Nothing
            End If

            ' Notify the UI that the visibility condition flag and property have changed
            RaisePropertyChanged("TransferredTo_IsChecked")
            ' Sent even when the field did not change. PropertyModified fires for
            ' "TransferredTo" in the field setter, when a model exists, and then for
            ' "TransferredTo_IsChecked".
            RaisePropertyChanged("TransferredTo_Visible")

            ' Call the Partial Function, in case the host ViewModel implements behaviour
            PropertyModified(Of Boolean)("TransferredTo_IsChecked", bOrigValue, True)

        End Set
    End Property

    Public ReadOnly Property TransferredTo_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("TransferredTo")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' A missing TransferredTo hides the control in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If TransferredTo Is Nothing Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransferredTo_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("TransferredTo")
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("TransferredTo_ToolTip", "Enter Transferred To")
            Return tltp
        End Get
    End Property

    ''' <summary>
    ''' Declared limit of 100 characters. The setter stores any length it receives.
    ''' </summary>
    <VSEditor("", "VenueDsc", MaxLength:=100)>
    Public Property VenueDsc As String
        Get
            ' Check Run Mode
            If Bootstrapper.IsDesignMode Then Return "(VenueDsc Value)"

            ' Get the Models value for this property
            If Not ItemModel Is Nothing Then
                Return ItemModel.VenueDsc
            Else
                Return Nothing
            End If

        End Get
        Set(value As String)
            ' Nothing is ignored with no flags set; "" clears the venue. This setter also
            ' raises VenueDsc_Visible on change.
            If Not value Is Nothing AndAlso Not ItemModel Is Nothing Then
                ' Get the current value of the field
                Dim OrigValue As String = ItemModel.VenueDsc

                ' Assign the new value (only if different), also triggering the PropertyChanged event
                If ChangePropertyValue(Of String)(ItemModel.VenueDsc, value, "VenueDsc") Then
                    RaisePropertyChanged("VenueDsc")
                    ' VenueDsc_Visible hides an empty venue in Display mode. Raising it keeps
                    ' that in step as the venue is set or cleared.
                    RaisePropertyChanged("VenueDsc_Visible")
                End If

                ' Update the Model's IsModified flag
                ItemModel.MarkAsModified()

                ' Notify the Parent Collection that data in this collection has been modified
                If Attached Then ParentCollection.Modified = True

                ' Store the Modified value for persistence
                Modified = True

                ' Call the user defined function to indicate that the property has been modified
                PropertyModified(Of String)("VenueDsc", OrigValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property VenueDsc_Label As String
        Get
            ' Get the user defined Label override, or use the Language translation, or use the default value
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("VenueDsc", lblDsc) Then
                ' The fallback text "Venue" drops the Dsc suffix, so the key and the English
                ' default differ.
                Return XperiosLanguage.GetLanguageString("VenueDsc", "Venue")
            Else
                Return lblDsc
            End If
        End Get
    End Property

    Public ReadOnly Property VenueDsc_Visible As Boolean
        Get
            ' Get the user defined settings for Visibility Code, ignoring/overriding any isChecked property
            Select Case UserCodeCheckVisibility("VenueDsc")
                Case CheckVisibilityEnum.Hide
                    ' User Code is Hiding the Control
                    Return False
                Case CheckVisibilityEnum.Show
                    ' User Code is Showing the Control
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Use the default visibility
                    Select Case Me.ViewMode
                        ' A null or empty venue hides the control in Display mode.
                        Case ViewModeEnum.Display
                            ' Hide the control by default if it has no value
                            If VenueDsc = "" Then Return False Else Return True
                        Case Else       ' Insert / Search / Filter etc.
                            ' Show the control by default in input mode
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VenueDsc_ToolTip As String
        Get
            ' Get the user defined ToolTip override, or use the Language translation, or use the default value
            Dim tltp As String = UserDefinedToolTip("VenueDsc")
            ' The English fallback reads "Enter Venue", matching the label rather than the
            ' key.
            If tltp = "" Then tltp = XperiosLanguage.GetLanguageString("VenueDsc_ToolTip", "Enter Venue")
            Return tltp
        End Get
    End Property

#End Region

#Region " Overrides "

    ' Returns the RootViewModel
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' Get the RootViewModel from the Parent Collection
            If ParentCollection Is Nothing Then
                ' A row with no stored parent has no root. This covers every row built in
                ' design mode, and callers must allow for Nothing.
                Return Nothing
            Else
                ' The root always comes from the parent collection, never from this row.
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

#End Region

#Region " Events "

    ''' <summary>
    ''' Builds one row. Outside design mode it stores the parent and the Attach flag, and adds
    ''' itself to the parent's VmList when attached. In design mode none of that runs, so
    ''' ParentCollection stays Nothing and Attached is not assigned here.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As Activity_SelectSummaryByPupilAcademicYearViewModelCollection, ByVal Attach As Boolean)
        If Not Bootstrapper.IsDesignMode Then
            ' This assignment must come before the Add below. Me.ParentCollection reads
            ' ParentListCollection, so adding first would dereference a parent that was never
            ' stored.
            Me.ParentListCollection = ParentCollection
            ' Attached decides whether every setter sets ParentCollection.Modified. A row
            ' built with Attach False still edits and flags its own model, but the collection
            ' is never told.
            Me.Attached = Attach
            If Attach Then
                ' Inside this constructor the parameter named ParentCollection hides the
                ' property, so Me. is what reaches the property. Nothing checks VmList for
                ' this row already being there, so each attached construction adds one more
                ' entry.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' Assign the Item Type Description (for use in Activity Logging and messages for example)
        Me.ItemTypeDsc = "Activity_SelectSummaryByPupilAcademicYears"

        ' Procedure to Initialise various things
        InitialiseViewModel()
    End Sub

#End Region

End Class
