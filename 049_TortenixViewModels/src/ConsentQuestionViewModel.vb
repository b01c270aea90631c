' Presents one consent question record to the user interface as bindable properties, reading from
' a fully loaded ConsentQuestionModel when there is one and otherwise from a lighter lookup row.
' Each field has the same set of members: a getter that falls back from design mode to ItemModel
' to the lookup view model, a setter that writes into ItemModel and records the change, and
' companion _Label, _Visible and _ToolTip properties that let user settings override built-in
' defaults. GetItem fetches the record through ConsentQuestionProxy, loads lookups, swaps in the
' new model and clears the Modified flag. Save runs the user-code hooks around the proxy update
' and then calls UpdateLKData, which pushes a sync copy and keeps any open lookup collection in
' step.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' Field setters write straight into ItemModel, so the record must be loaded through GetItem (or
''' ItemModel assigned) before any field is set; getters alone can run on just a lookup row.
''' </summary>
Public Class ConsentQuestionViewModel
    Inherits RecordCardBaseViewModel(Of ConsentQuestionModel)


#Region " Standard Code for all BaseModel Inherited Models "

    '		Standard Properties for BaseModel

    <VSEditor("tblConsentQuestion", "ConsentQuestion")>
    Public Property ConsentQuestion As Guid
        Get
            ' In design mode a fixed value is returned before ItemModel or the lookup row is
            ' touched, so a designer can render the form with neither loaded.
            If Bootstrapper.isDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The full model wins over the lookup row; the lookup row is read by its "ID" column,
            ' and if neither exists Nothing becomes the default Guid for this value type.
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.ConsentQuestion
            If Me.LKConsentQuestionViewModel IsNot Nothing Then Return Me.LKConsentQuestionViewModel.GetValue(Of Guid)("ID")
            Return Nothing
        End Get
        Set(value As Guid)
            ' The old value is read before ChangePropertyValue runs so that PropertyModified still
            ' receives the previous key after the field has been overwritten.
            Dim originalValue As Guid = Me.ItemModel.ConsentQuestion
            ' A change notification goes out only when ChangePropertyValue returns True, but
            ' PropertyModified below is called in every case, including when the same value is set
            ' again.
            If ChangePropertyValue(Of Guid)(Me.ItemModel.ConsentQuestion, value, "ConsentQuestion") Then
                RaisePropertyChanged("ConsentQuestion")
            End If
            PropertyModified(Of Guid)("ConsentQuestion", originalValue, True)

        End Set
    End Property

    ''' <summary>
    ''' A label defined in user settings takes priority; only when UserGetLabelDsc returns False is
    ''' the text looked up by key, with "Consent Question" as the fallback text.
    ''' </summary>
    Public ReadOnly Property ConsentQuestion_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ConsentQuestion", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("ConsentQuestion", "Consent Question")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Maps the visibility setting to a Boolean: Always gives False, User gives True, any unlisted
    ''' setting gives False, and Code gives True in both view modes for this key field.
    ''' </summary>
    Public ReadOnly Property ConsentQuestion_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Code
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.LimitedView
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
    ''' UserDefinedToolTip is tried first; because Visual Basic treats Nothing as equal to an empty
    ''' string, a missing tooltip and an empty one both fall back to the built-in text.
    ''' </summary>
    Public ReadOnly Property ConsentQuestion_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("ConsentQuestion")
            If sToolTip = "" Then
                sToolTip = "Enter ConsentQuestion"
            End If
            Return sToolTip
        End Get

    End Property

#End Region

#Region " Standard Code for all RecordCardBaseViewModel Inherited Models "

    '		Standard Properties for RecordCardBaseViewModel
#End Region

#Region " Database Fields "

    ''' <summary>
    ''' The editor attribute ties this property to the ConsentQuestionDsc column and limits input to
    ''' 100 characters.
    ''' </summary>
    <VSEditor("tblConsentQuestion", "ConsentQuestionDsc", MaxLength:=100)>
    Public Property ConsentQuestionDsc As String
        Get
            If Bootstrapper.isDesignMode() Then Return "(ConsentQuestionDsc Value)"
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.ConsentQuestionDsc
            If Me.LKConsentQuestionViewModel IsNot Nothing Then Return Me.LKConsentQuestionViewModel.GetValue(Of String)("ConsentQuestionDsc")
            Return Nothing
        End Get
        Set(value As String)
            ' Setting Nothing is ignored: the model keeps its current text and neither
            ' ChangePropertyValue nor PropertyModified runs, so a binding cannot clear the field
            ' to Nothing.
            If value IsNot Nothing Then
                Dim originalValue As String = Me.ItemModel.ConsentQuestionDsc
                If ChangePropertyValue(Of String)(Me.ItemModel.ConsentQuestionDsc, value, "ConsentQuestionDsc") Then
                    RaisePropertyChanged("ConsentQuestionDsc")
                End If
                PropertyModified(Of String)("ConsentQuestionDsc", originalValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resolved the same way as the other labels; the fallback text here is "Consent Question", the
    ''' same as the key field's.
    ''' </summary>
    Public ReadOnly Property ConsentQuestionDsc_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ConsentQuestionDsc", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("ConsentQuestionDsc", "Consent Question")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' When the setting is Code, LimitedView hides the field if its text is empty or Nothing, and
    ''' every other view mode shows it.
    ''' </summary>
    Public ReadOnly Property ConsentQuestionDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Code
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.LimitedView
                            ' The Visual Basic string comparison treats Nothing as "", so a record
                            ' with no description is hidden here too.
                            If Me.ConsentQuestionDsc = "" Then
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

    ''' <summary>
    ''' Same tooltip rule as the other fields: user text first, and if it is empty or Nothing the
    ''' built-in "Enter" prompt is used.
    ''' </summary>
    Public ReadOnly Property ConsentQuestionDsc_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("ConsentQuestionDsc")
            If sToolTip = "" Then
                sToolTip = "Enter ConsentQuestionDsc"
            End If
            Return sToolTip
        End Get

    End Property


    ''' <summary>
    ''' Bound to the ConsentQuestionPositive column with a 500-character limit; reads and writes
    ''' follow the same order as the description field.
    ''' </summary>
    <VSEditor("tblConsentQuestion", "ConsentQuestionPositive", MaxLength:=500)>
    Public Property ConsentQuestionPositive As String
        Get
            If Bootstrapper.isDesignMode() Then Return "(ConsentQuestionPositive Value)"
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.ConsentQuestionPositive
            If Me.LKConsentQuestionViewModel IsNot Nothing Then Return Me.LKConsentQuestionViewModel.GetValue(Of String)("ConsentQuestionPositive")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored in the same way as in the description setter, so the stored text
            ' stays as it was.
            If value IsNot Nothing Then
                Dim originalValue As String = Me.ItemModel.ConsentQuestionPositive
                If ChangePropertyValue(Of String)(Me.ItemModel.ConsentQuestionPositive, value, "ConsentQuestionPositive") Then
                    RaisePropertyChanged("ConsentQuestionPositive")
                End If
                PropertyModified(Of String)("ConsentQuestionPositive", originalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsentQuestionPositive_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ConsentQuestionPositive", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("ConsentQuestionPositive", "Consent Question Positive")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Under Code visibility in LimitedView, empty positive text hides the field; otherwise the
    ''' same mapping as the other fields applies.
    ''' </summary>
    Public ReadOnly Property ConsentQuestionPositive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestionPositive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Code
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.LimitedView
                            If Me.ConsentQuestionPositive = "" Then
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

    Public ReadOnly Property ConsentQuestionPositive_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("ConsentQuestionPositive")
            If sToolTip = "" Then
                sToolTip = "Enter ConsentQuestionPositive"
            End If
            Return sToolTip
        End Get

    End Property


    ''' <summary>
    ''' Bound to the ConsentQuestionNegative column, also limited to 500 characters.
    ''' </summary>
    <VSEditor("tblConsentQuestion", "ConsentQuestionNegative", MaxLength:=500)>
    Public Property ConsentQuestionNegative As String
        Get
            If Bootstrapper.isDesignMode() Then Return "(ConsentQuestionNegative Value)"
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.ConsentQuestionNegative
            If Me.LKConsentQuestionViewModel IsNot Nothing Then Return Me.LKConsentQuestionViewModel.GetValue(Of String)("ConsentQuestionNegative")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value leaves the stored negative text and the modification tracking
            ' untouched.
            If value IsNot Nothing Then
                Dim originalValue As String = Me.ItemModel.ConsentQuestionNegative
                If ChangePropertyValue(Of String)(Me.ItemModel.ConsentQuestionNegative, value, "ConsentQuestionNegative") Then
                    RaisePropertyChanged("ConsentQuestionNegative")
                End If
                PropertyModified(Of String)("ConsentQuestionNegative", originalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsentQuestionNegative_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ConsentQuestionNegative", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("ConsentQuestionNegative", "Consent Question Negative")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Under Code visibility in LimitedView, empty negative text hides the field; User shows it and
    ''' Always hides it.
    ''' </summary>
    Public ReadOnly Property ConsentQuestionNegative_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestionNegative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Code
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.LimitedView
                            If Me.ConsentQuestionNegative = "" Then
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

    Public ReadOnly Property ConsentQuestionNegative_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("ConsentQuestionNegative")
            If sToolTip = "" Then
                sToolTip = "Enter ConsentQuestionNegative"
            End If
            Return sToolTip
        End Get

    End Property


    ''' <summary>
    ''' Bound to the ConsentQuestionAdditionalText column with the largest limit on this record,
    ''' 1000 characters.
    ''' </summary>
    <VSEditor("tblConsentQuestion", "ConsentQuestionAdditionalText", MaxLength:=1000)>
    Public Property ConsentQuestionAdditionalText As String
        Get
            If Bootstrapper.isDesignMode() Then Return "(ConsentQuestionAdditionalText Value)"
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.ConsentQuestionAdditionalText
            If Me.LKConsentQuestionViewModel IsNot Nothing Then Return Me.LKConsentQuestionViewModel.GetValue(Of String)("ConsentQuestionAdditionalText")
            Return Nothing
        End Get
        Set(value As String)
            ' As with the other text fields, only a non-Nothing value is written and tracked.
            If value IsNot Nothing Then
                Dim originalValue As String = Me.ItemModel.ConsentQuestionAdditionalText
                If ChangePropertyValue(Of String)(Me.ItemModel.ConsentQuestionAdditionalText, value, "ConsentQuestionAdditionalText") Then
                    RaisePropertyChanged("ConsentQuestionAdditionalText")
                End If
                PropertyModified(Of String)("ConsentQuestionAdditionalText", originalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ConsentQuestionAdditionalText_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ConsentQuestionAdditionalText", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("ConsentQuestionAdditionalText", "Consent Question Additional Text")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Under Code visibility in LimitedView, the additional text is shown only when it is not
    ''' empty.
    ''' </summary>
    Public ReadOnly Property ConsentQuestionAdditionalText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestionAdditionalText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Code
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.LimitedView
                            If Me.ConsentQuestionAdditionalText = "" Then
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

    Public ReadOnly Property ConsentQuestionAdditionalText_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("ConsentQuestionAdditionalText")
            If sToolTip = "" Then
                sToolTip = "Enter ConsentQuestionAdditionalText"
            End If
            Return sToolTip
        End Get

    End Property


    ''' <summary>
    ''' An Integer column; with neither model nor lookup row loaded, the getter's Return Nothing
    ''' yields 0.
    ''' </summary>
    <VSEditor("tblConsentQuestion", "ContactCategory")>
    Public Property ContactCategory As Integer
        Get
            If Bootstrapper.isDesignMode() Then Return 1
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.ContactCategory
            If Me.LKConsentQuestionViewModel IsNot Nothing Then Return Me.LKConsentQuestionViewModel.GetValue(Of Integer)("ContactCategory")
            Return Nothing
        End Get
        Set(value As Integer)
            ' Integer setters have no Nothing guard, so every assignment reaches
            ' ChangePropertyValue and PropertyModified.
            Dim originalValue As Integer = Me.ItemModel.ContactCategory
            If ChangePropertyValue(Of Integer)(Me.ItemModel.ContactCategory, value, "ContactCategory") Then
                RaisePropertyChanged("ContactCategory")
            End If
            PropertyModified(Of Integer)("ContactCategory", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactCategory", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' In LimitedView a category of 0 counts as empty and hides the field; with a category of 3,
    ''' for example, the field is shown.
    ''' </summary>
    Public ReadOnly Property ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Code
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.LimitedView
                            If Me.ContactCategory = 0 Then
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

    ''' <summary>
    ''' Default tooltip "Enter ContactCategory" unless user settings supply text.
    ''' </summary>
    Public ReadOnly Property ContactCategory_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("ContactCategory")
            If sToolTip = "" Then
                sToolTip = "Enter ContactCategory"
            End If
            Return sToolTip
        End Get

    End Property

    ' Process Formatted fields for byte or Nullable(Of Byte) Type fields
    Public ReadOnly Property MinorOrAdult_Formatted() As String
        Get
            ' A user formatter gets first chance; only when UserGetFormattedValue returns False
            ' are the built-in texts used.
            Dim sFormattedValue As String = ""
            If Not UserGetFormattedValue("MinorOrAdult", sFormattedValue) Then
                ' The built-in mapping is 0 to "Both", 1 to "Minor" and 2 to "Adult". Any other
                ' byte gives "". When MinorOrAdult is Nothing, each comparison yields a null
                ' Boolean that If treats as False, so the result is also "". In design mode the
                ' getter returns 0, which displays as "Both".
                If Me.MinorOrAdult = 0 Then
                    sFormattedValue = "Both"
                ElseIf Me.MinorOrAdult = 1 Then
                    sFormattedValue = "Minor"
                ElseIf Me.MinorOrAdult = 2 Then
                    sFormattedValue = "Adult"
                Else
                    sFormattedValue = ""
                End If
            End If
            Return sFormattedValue
        End Get
    End Property

    ''' <summary>
    ''' A nullable byte column; the lookup row is read as a nullable byte as well, so a missing
    ''' value can come back as Nothing.
    ''' </summary>
    <VSEditor("tblConsentQuestion", "MinorOrAdult")>
    Public Property MinorOrAdult As System.Nullable(Of Byte)
        Get
            ' The design-mode value 0 makes the formatted text show "Both" in the designer.
            If Bootstrapper.isDesignMode() Then Return 0
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.MinorOrAdult
            If Me.LKConsentQuestionViewModel IsNot Nothing Then Return Me.LKConsentQuestionViewModel.GetValue(Of System.Nullable(Of Byte))("MinorOrAdult")
            Return Nothing
        End Get
        Set(value As System.Nullable(Of Byte))
            ' Only a value that is present is written; assigning Nothing leaves the stored byte as
            ' it is and raises nothing.
            If value.HasValue Then
                Dim originalValue As Byte = Me.ItemModel.MinorOrAdult
                If ChangePropertyValue(Of Byte)(Me.ItemModel.MinorOrAdult, value.Value, "MinorOrAdult") Then
                    RaisePropertyChanged("MinorOrAdult")
                    ' The formatted text is derived from this field, so it is announced as well;
                    ' without this, a bound display of "Minor" or "Adult" would not refresh after
                    ' an edit.
                    RaisePropertyChanged("MinorOrAdult_Formatted")
                End If
                PropertyModified(Of System.Nullable(Of Byte))("MinorOrAdult", originalValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MinorOrAdult_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("MinorOrAdult", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("MinorOrAdult", "Minor Or Adult")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Under Code visibility both view modes show this field, so an empty value does not hide it in
    ''' LimitedView.
    ''' </summary>
    Public ReadOnly Property MinorOrAdult_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("MinorOrAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Code
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.LimitedView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property MinorOrAdult_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("MinorOrAdult")
            If sToolTip = "" Then
                sToolTip = "Enter MinorOrAdult"
            End If
            Return sToolTip
        End Get

    End Property


    ''' <summary>
    ''' A Byte column, so it holds 0 to 255 months; with no model or lookup row loaded, Return
    ''' Nothing yields 0.
    ''' </summary>
    <VSEditor("tblConsentQuestion", "ValidMonths")>
    Public Property ValidMonths As Byte
        Get
            If Bootstrapper.isDesignMode() Then Return 1
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.ValidMonths
            If Me.LKConsentQuestionViewModel IsNot Nothing Then Return Me.LKConsentQuestionViewModel.GetValue(Of Byte)("ValidMonths")
            Return Nothing
        End Get
        Set(value As Byte)
            Dim originalValue As Byte = Me.ItemModel.ValidMonths
            If ChangePropertyValue(Of Byte)(Me.ItemModel.ValidMonths, value, "ValidMonths") Then
                RaisePropertyChanged("ValidMonths")
            End If
            PropertyModified(Of Byte)("ValidMonths", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property ValidMonths_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ValidMonths", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("ValidMonths", "Valid Months")
            End If
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Under Code visibility this field is shown in every view mode, whatever its value.
    ''' </summary>
    Public ReadOnly Property ValidMonths_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ValidMonths")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Code
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.LimitedView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ValidMonths_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("ValidMonths")
            If sToolTip = "" Then
                sToolTip = "Enter ValidMonths"
            End If
            Return sToolTip
        End Get

    End Property


    ''' <summary>
    ''' An Integer column; with no data loaded the getter yields 0.
    ''' </summary>
    <VSEditor("tblConsentQuestion", "OrderBy")>
    Public Property OrderBy As Integer
        Get
            If Bootstrapper.isDesignMode() Then Return 1
            If Me.ItemModel IsNot Nothing Then Return Me.ItemModel.OrderBy
            If Me.LKConsentQuestionViewModel IsNot Nothing Then Return Me.LKConsentQuestionViewModel.GetValue(Of Integer)("OrderBy")
            Return Nothing
        End Get
        Set(value As Integer)
            Dim originalValue As Integer = Me.ItemModel.OrderBy
            If ChangePropertyValue(Of Integer)(Me.ItemModel.OrderBy, value, "OrderBy") Then
                RaisePropertyChanged("OrderBy")
            End If
            PropertyModified(Of Integer)("OrderBy", originalValue, True)

        End Set
    End Property

    Public ReadOnly Property OrderBy_Label As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("OrderBy", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("OrderBy", "Order By")
            End If
            Return sLabel
        End Get
    End Property

    Public ReadOnly Property OrderBy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("OrderBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.User
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Code
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.LimitedView
                            ' A value of 0 hides the field in LimitedView under Code visibility;
                            ' any other value shows it.
                            If Me.OrderBy = 0 Then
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

    Public ReadOnly Property OrderBy_ToolTip As String
        Get
            Dim sToolTip As String = Me.UserDefinedToolTip("OrderBy")
            If sToolTip = "" Then
                sToolTip = "Enter OrderBy"
            End If
            Return sToolTip
        End Get

    End Property


#End Region


    ''' <summary>
    ''' Return an abbreviation for use in breadcrumbs.  Changing the BaseModel classes maybe needed to add new Abbreviation Field
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property AbbrvDsc() As String
        Get
            ' The order of fallbacks is: GetAbbrv, then the lookup row's own abbreviation when a
            ' lookup view model exists, and otherwise an abbreviation built from DisplayName.
            If Bootstrapper.isDesignMode() Then Return "AB"
            Dim sReturn As String = GetAbbrv()
            If sReturn = "" Then
                If LKViewModel Is Nothing Then
                    sReturn = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    sReturn = LKViewModel.AbbrvDsc
                End If
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Return a string to be used as a display name when presenting this record in ComboBoxes and other presentations
    ''' </summary>
    ''' <returns>a string to display to users</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DisplayName() As String
        Get
            ' GetDisplayName gets first chance. If it returns "", a loaded lookup row supplies the
            ' name; without one, the description is used.
            Dim sReturn As String = GetDisplayName()
            If sReturn = "" Then
                If LKViewModel Is Nothing Then
                    ' Nothing is turned into "" first so that the empty check below also catches a
                    ' description that was never set.
                    sReturn = CoreFunctions.IIf(Of String)(Me.ConsentQuestionDsc Is Nothing, "", Me.ConsentQuestionDsc)
                    ' A new record still has no description. For example, a freshly added model
                    ' with description Nothing shows "Adding New Record", while a saved record
                    ' with an empty description shows "".
                    If sReturn = "" AndAlso Me.ItemModel IsNot Nothing AndAlso Me.ItemModel.IsAdded() Then
                        sReturn = "Adding New Record"
                    End If
                Else
                    sReturn = LKViewModel.DisplayName
                End If
            End If
            Return sReturn
        End Get
    End Property

    Public ReadOnly Property FormWidth() As Integer
        Get
            ' A user width greater than 0 overrides the default. Zero or a negative value falls
            ' back to 800, so a stored 1024 is used but a stored 0 is not.
            If Me.UserGetFormWidth() > 0 Then
                Return Me.UserGetFormWidth()
            End If
            Return 800

        End Get
    End Property
    Public ReadOnly Property FormHeight() As Integer
        Get
            ' The same rule applies to height: a positive user value wins, otherwise 500 is used.
            If Me.UserGetFormHeight() > 0 Then
                Return Me.UserGetFormHeight()
            End If
            Return 500
        End Get
    End Property


#Region " vmLK ViewModelCollection "
    Private Property vmLK As ObservableCollection(Of ILKConsentQuestionViewModel)
    ''' <summary>
    ''' Exposes LKViewModel under the consent-question lookup type, because the field getters read
    ''' lookup columns through it with GetValue.
    ''' </summary>
    Public ReadOnly Property LKConsentQuestionViewModel() As LKConsentQuestionViewModel
        Get
            Return LKViewModel
        End Get
    End Property

#End Region

#Region " Standard Code for all BaseModel Inherited Models "

    ''' <summary>
    ''' The parameterless constructor leaves all parents unset; the design-mode factory below uses
    ''' it.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Records the record-card and container parents. ParentViewModel becomes the explicitly
    ''' supplied view model when there is one, and otherwise the record-card parent.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

        If ViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ViewModel
        End If

    End Sub


    ''' <summary>
    ''' This is where any Lookups for this model are set.  Called from the LookupsLoaded region of the Model
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function SetLookupValues() As Boolean
        ' This record has no lookups to set, so it returns True and lets the caller carry on.
        Return True
    End Function

    ''' <summary>
    ''' Clear all the Dependency Lists for this Model
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub ClearDependencyLists()

    End Sub


    ''' <summary>
    ''' Nothing is linked to this record; GetItem still calls this after the model is assigned,
    ''' keeping the same call order as records that do have linked tables.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub

#End Region

#Region " Standard Code for all BaseModel Primary Key Changes "

#End Region

#Region " Standard Code for All BaseModel Inherited Models"
    ''' <summary>
    ''' Goes through the ConsentQuestion setter rather than the model directly, so the key change is
    ''' announced and tracked; ItemModel must already exist.
    ''' </summary>
    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        Me.ConsentQuestion = ID
    End Sub

#End Region

#Region " Standard Code for Design Mode "
    ''' <summary>
    ''' Builds an instance with an empty model and an empty lookup row so that bindings have both
    ''' sources to resolve; the field getters return their design-mode values first anyway.
    ''' </summary>
    Public Shared ReadOnly Property ConsentQuestionViewModel_DesignMode() As ConsentQuestionViewModel
        Get
            '  Please Note that design Mode requires that any BaseViewModel Lookup Code
            ' Invoke LoadLookups().GetResult() when initializing the BaseModel
            Dim mdlConsentQuestionViewModelDesignMode As New ConsentQuestionViewModel

            'Create BaseModelModel and assign it to the Model member of BaseViewModel
            Dim mdlConsentQuestionModel As New ConsentQuestionModel()
            mdlConsentQuestionViewModelDesignMode.ItemModel = mdlConsentQuestionModel

            Dim mdlLKConsentQuestionModel As New LKConsentQuestionModel
            Dim mdlLKConsentQuestionViewModel As New LKConsentQuestionViewModel
            mdlLKConsentQuestionViewModel.LKConsentQuestionModel = mdlLKConsentQuestionModel
            mdlConsentQuestionViewModelDesignMode.LKViewModel = mdlLKConsentQuestionViewModel

            Return mdlConsentQuestionViewModelDesignMode

        End Get
    End Property
#End Region


    ''' <summary>
    ''' Unlike the field labels, this one has no user-settings override and reads its text from
    ''' Language directly.
    ''' </summary>
    Public ReadOnly Property RequiredContacts_Label As String
        Get
            Return Language.GetLanguageString("RequiredContacts_Label", "Required Contacts")
        End Get
    End Property

    Public Overloads Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The ID is stored first because the parameterless overload below fetches whatever Me.ID
        ' holds.
        Me.ID = ID

        Dim returnContext As ServerReplyContext = Await Me.GetItem(IncludeDependantsMask)

        Return returnContext
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The dependants mask is stored on the instance before any early return, so it persists
        ' even when no reload happens.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequired reports False, a new ServerReplyContext is returned and nothing is
        ' fetched or changed; callers should check its state before assuming a reload took place.
        If UpdateRequired() = False Then
            Return New ServerReplyContext
        End If

        With Me
            Dim LookupsLoadedSuccess As Boolean = .LookupsLoaded
            ' Lookups are loaded before the record is fetched, and the result overwrites
            ' LookupsLoaded. For this class LoadLookups always returns True.
            .LookupsLoaded = Await .LoadLookups
        End With

        'Invoke our Before GetItem() External Function
        Me.BeforeGetItem()

        Dim ConsentQuestionProxy As New ConsentQuestionProxy
        ' Fetches the full record for Me.ID; the proxy's reply carries both the success flag and
        ' the model.
        Dim replyContext As ServerModelReplyContext(Of ConsentQuestionModel) = Await ConsentQuestionProxy.GetConsentQuestionAsync(Me.ID, False)

        If replyContext.Success = True Then
            ' The server can report success while returning no model. That case is turned into a
            ' failure with a "not found" message naming the ID, and ItemModel is left as it was.
            If replyContext.Model Is Nothing Then
                replyContext.ResultInformation = ""
                replyContext.Success = False
                replyContext.ErrorContext = New ErrorContext(String.Format("ConsentQuestion with ID {0} not found", Me.ID), "", "")
                Return replyContext.ToServerReplyContext()
            End If

            ' ItemModel is swapped only after a successful fetch that returned a model, so a
            ' failed call leaves the previously shown record in place.
            Me.ItemModel = replyContext.Model

            ' Runs after ItemModel is assigned, so linked loading and the after-get hook both see
            ' the new record.
            Me.LoadLinkedTables()

            ' Invoke our After GetItem() External Function
            Me.AfterGetItem()

            ' Let the Field Properties know that there are new values
            Me.RaisePropertyChanged("")

            ' let the RecordCard know there are not modifications
            Me.Modified = False

        End If

        ' On a proxy failure this is the only step taken; the error passes back unchanged and
        ' ItemModel, Modified and the bindings stay as they were.
        Return replyContext.ToServerReplyContext()

    End Function

    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)

        Dim ctx As ServerLKModelReplyContext(Of LKConsentQuestionModel)
        ' A lookup row is fetched only when none is attached. If one already exists, an empty
        ' reply is returned and the existing row is kept.
        If Me.LKViewModel Is Nothing Then
            Using proxy As New ConsentQuestionProxy
                ' The Using block disposes the proxy after the call, including on the early Return
                ' inside it.
                ctx = Await proxy.ConsentQuestionLookupItemAsync(Me.ID, False)

                If ctx.Success Then
                    ' Reset the ViewModel's LK Model
                    Me.LKViewModel = New LKConsentQuestionViewModel With {.LKConsentQuestionModel = ctx.Model}
                    Await Me.LoadLookups
                End If

                ' The lookup reply is returned as is, whether it succeeded or failed.
                Return ctx
            End Using
        Else
            Return New ServerReplyContext
        End If

    End Function

    ''' <summary>
    ''' Save (Insert or Update) a the bound ConsentQuestionModel entity to the server
    ''' </summary>
    ''' <returns>return a ServerReplyContext for the state of the Update</returns>
    ''' <remarks> wrapped by ConsentQuestionProxy.UpdateConsentQuestionAsync</remarks>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' OKToSave acts as a gate. If it fails, the save is skipped, no screen update is started,
        ' and its reply is returned unchanged.
        Dim replyContext As ServerReplyContext = Me.OKToSave
        If replyContext.Success Then
            ' StartScreenUpdate and EndScreenUpdate sit inside the same branch, so every started
            ' update is ended even when a later step fails.
            StartScreenUpdate("Updating " & Me.DisplayName, 0)
            ' The before-update hook can cancel the save; its reply replaces the gate's reply.
            replyContext = Await Me.BeforeUpdateUserCode

            If replyContext.Success Then
                Dim proxy As New ConsentQuestionProxy
                'Save Back Model
                If Me.ItemModel.IsAddedOrModifiedOrDeleted() Then
                    ' Stages and progress are each incremented by one around the single server
                    ' update, so a progress display sees one stage begin and complete.
                    Me.UpdateStages = Me.UpdateStages + 1
                    replyContext = Await proxy.UpdateConsentQuestionAsync(Me.ItemModel, False)
                    Me.UpdateProgress = Me.UpdateProgress + 1

                    If replyContext.Success Then
                        Dim lkvmc As LKConsentQuestionViewModelCollection = Nothing
                        ' The console's lookup list is used only when it currently holds
                        ' consent-question lookups; otherwise lkvmc stays Nothing and UpdateLKData
                        ' only sends the sync copy.
                        If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKConsentQuestionViewModelCollection Then
                            lkvmc = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
                        End If
                        ' The after-update hook runs once the server has accepted the change; if
                        ' it fails, Modified stays set and local changes are not accepted.
                        replyContext = Await Me.AfterUpdateUserCode
                        If replyContext.Success Then
                            Me.Modified = False

                            ' Sends the sync copy and adds, replaces or removes this record's
                            ' entry in the lookup list before that list is asked to refresh.
                            Await Me.UpdateLKData(proxy, lkvmc)

                            If lkvmc IsNot Nothing Then
                                lkvmc.RefreshLookupList()
                            End If

                            Me.RaisePropertyChanged("LKViewModel")    ' used for RecordCard Title


                            ' Accept All Changes in the Collection
                            Me.ItemModel.AcceptAllChanges()

                        End If
                    End If
                End If
            End If
            EndScreenUpdate()
        End If

        ' The reply is from the last step that ran: the gate, a hook, or the server update.
        Return replyContext

    End Function

    ''' <summary>
    ''' This overload sends the sync copy and also updates the given lookup collection to match. The
    ''' collection may be Nothing, in which case only the sync is sent.
    ''' </summary>
    Public Async Function UpdateLKData(ConsentQuestionProxy As ConsentQuestionProxy, LKConsentQuestionViewModelCollection As LKConsentQuestionViewModelCollection) As Task
        If Me.ItemModel.WasAddedOrModified Then
            ' Every field, including Archive, is copied from the current property values into the
            ' sync model, so a new column must be added here as well as to the other overload.
            Dim syncModel As New syncConsentQuestionModel
            syncModel.ConsentQuestion = ConsentQuestion
            syncModel.ConsentQuestionDsc = ConsentQuestionDsc
            syncModel.ConsentQuestionPositive = ConsentQuestionPositive
            syncModel.ConsentQuestionNegative = ConsentQuestionNegative
            syncModel.ConsentQuestionAdditionalText = ConsentQuestionAdditionalText
            syncModel.ContactCategory = ContactCategory
            syncModel.MinorOrAdult = MinorOrAdult
            syncModel.ValidMonths = ValidMonths
            syncModel.OrderBy = OrderBy
            syncModel.Archive = Archive
            Await ConsentQuestionProxy.UpdateConsentQuestionToSyncAsync(True, syncModel, False)
            If LKConsentQuestionViewModelCollection IsNot Nothing Then
                ' The lookup row is fetched again from the server by key, so the list holds the
                ' server's version rather than one built locally.
                Dim LKReply = Await ConsentQuestionProxy.ConsentQuestionLookupItemAsync(ConsentQuestion, False)
                If LKReply.Success AndAlso LKReply.Model IsNot Nothing Then
                    Dim lk = LKReply.Model
                    ' For a new record the row is appended when the list exists. For an edited
                    ' one, the entry whose ID matches the key gets the new row, and if no entry
                    ' matches, nothing changes.
                    If Me.ItemModel.WasAdded Then
                        ' If we've added a new record, add it to our local Lookup table
                        If LKConsentQuestionViewModelCollection.vmLK IsNot Nothing Then
                            LKConsentQuestionViewModelCollection.vmLK.Add(New LKConsentQuestionViewModel With {.LKConsentQuestionModel = lk})
                        End If
                    Else
                        Dim vmSelected As LKConsentQuestionViewModel = LKConsentQuestionViewModelCollection.vmLK.Where(Function(lkc) lkc.ID = ConsentQuestion).FirstOrDefault()
                        If vmSelected IsNot Nothing Then
                            vmSelected.LKConsentQuestionModel = lk
                        End If
                    End If
                End If
            End If
        ElseIf Me.ItemModel.WasDeleted Then
            ' For a deleted record, the matching entry is removed from the local list first, and
            ' then a delete is sent to sync by key.
            Dim vmRemove As LKConsentQuestionViewModel = Nothing
            If LKConsentQuestionViewModelCollection IsNot Nothing Then
                vmRemove = LKConsentQuestionViewModelCollection.vmLK.Where(Function(lkc) lkc.ID = ConsentQuestion).FirstOrDefault()
                Dim lk = vmRemove.LKConsentQuestionModel
                LKConsentQuestionViewModelCollection.vmLK.Remove(vmRemove)
            End If
            Await ConsentQuestionProxy.DeleteConsentQuestionToSyncAsync(True, Me.ConsentQuestion, False)
        End If
    End Function
    ''' <summary>
    ''' Does the same sync sending as the overload above but touches no lookup collection; a record
    ''' that is neither added, modified nor deleted sends nothing.
    ''' </summary>
    Public Async Function UpdateLKData(ConsentQuestionProxy As ConsentQuestionProxy) As Task
        If Me.ItemModel.WasAddedOrModified Then
            Dim syncModel As New syncConsentQuestionModel
            syncModel.ConsentQuestion = ConsentQuestion
            syncModel.ConsentQuestionDsc = ConsentQuestionDsc
            syncModel.ConsentQuestionPositive = ConsentQuestionPositive
            syncModel.ConsentQuestionNegative = ConsentQuestionNegative
            syncModel.ConsentQuestionAdditionalText = ConsentQuestionAdditionalText
            syncModel.ContactCategory = ContactCategory
            syncModel.MinorOrAdult = MinorOrAdult
            syncModel.ValidMonths = ValidMonths
            syncModel.OrderBy = OrderBy
            syncModel.Archive = Archive
            Await ConsentQuestionProxy.UpdateConsentQuestionToSyncAsync(True, syncModel, False)
        ElseIf Me.ItemModel.WasDeleted Then
            Await ConsentQuestionProxy.DeleteConsentQuestionToSyncAsync(True, Me.ConsentQuestion, False)
        End If
    End Function


    ''' <summary>
    ''' Load Lookups from the Server.  This Overridable Function is called from the VIEW ,internally before Save(),GetItem() and DeleteItem().
    ''' if the Derivative class overrides this Function and returns True the Activity will proceed, otherwise if it returns false the activiy is aborted
    ''' </summary>
    ''' <returns>Boolean - True is sucessfull load, False indicates unsuccessful load and the activity is aborted</returns>
    ''' <remarks>Must be Overridden in the derived class</remarks>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' Ok load the Look Ups 
        Me.LookupsLoaded = True

        ' No server call is made: the flag is set and a completed True is returned, so GetItem and
        ' other callers never abort on lookups for this record.
        Return Await Task.FromResult(Of Boolean)(True)

    End Function

End Class
