' Wraps one ReportPupil_SelectByTuitionApplicantModel row so a UI can bind to it, exposing each
' column as a property with three companions: a label, a visibility flag and a tooltip. Getters
' read straight from ItemModel. Setters write through to it, raise change notifications, mark the
' model, this view model and (when attached) the parent collection as modified, and pass the old
' value to PropertyModified. The constructor stores the parent collection and registers the item
' before initialisation runs. Design mode bypasses the model entirely and returns placeholder
' values so layouts render without data.
#Region "Imports"

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

#End Region

''' <summary>
''' Keeps no fields of its own; every value lives in ItemModelBase and ParentListCollection
''' inherited from ListItemBaseViewModel, which the Shadows members below expose with concrete
''' types.
''' </summary>
Public Class ReportPupil_SelectByTuitionApplicantViewModel
    Inherits ListItemBaseViewModel


#Region "Properties"
    
#Region "ListItemBaseViewModel Properties"
    ''' <summary>
    ''' Returns the stored ParentListCollection typed as the concrete collection; the constructor
    ''' stores it only outside design mode, so designer instances have nothing here.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As ReportPupil_SelectByTuitionApplicantViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase that every column property reads and writes through; assigning
    ''' a different model changes what all getters return, and this setter raises no notifications
    ''' itself.
    ''' </summary>
    Public Shadows Property ItemModel As ReportPupil_SelectByTuitionApplicantModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(Value As ReportPupil_SelectByTuitionApplicantModel)
            Me.ItemModelBase = Value
        End Set
    End Property

#End Region
    
#Region "FirstName"
    ''' <summary>
    ''' The attribute declares a 30-character MaxLength with an empty table name; the setter below
    ''' does not check that length itself.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        Get
            ' In the designer a fixed placeholder string comes back, so bound controls show text
            ' even though no model exists.
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' With no model the getter returns Nothing, which the visibility check treats as
            ' empty.
            If ItemModel IsNot Nothing Then Return ItemModel.FirstName
            Return Nothing
        End Get
        Set(Value As String)
            ' Nothing is ignored rather than stored, so this column cannot be set to Nothing here;
            ' an empty string still passes and is written.
            If Value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            ' Captured before the write so PropertyModified can receive the previous value.
            Dim OldValue As String = ItemModel.FirstName
            ' The Boolean result of ChangePropertyValue gates only the notification; the
            ' dirty-marking steps below run either way.
            If ChangePropertyValue(ItemModel.FirstName, Value, "FirstName") Then
                RaisePropertyChanged("FirstName")
            End If
            ' These flags are set even when the value did not change, so assigning the same text
            ' again still marks the model, this item and possibly the collection as modified.
            ItemModel.MarkAsModified()
            ' Only attached items flag the collection; an unattached item may still hold a
            ' ParentCollection, but its Modified flag is left untouched.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            ' Reports the column name and old value after the model already holds the new one, so
            ' handlers see both states.
            PropertyModified("FirstName", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Label lookup in two steps: UserGetLabelDsc may fill retVal and return True; otherwise the
    ''' language lookup supplies text by key with "First Name" as the fallback.
    ''' </summary>
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("FirstName", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility is computed on every read from the user-code override and the current ViewMode;
    ''' nothing is cached.
    ''' </summary>
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            ' Default hides the field, True forces it visible, UseDefaultBehaviour defers to the
            ' view mode, and any other result hides it.
            Select Case Me.UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultBehaviour
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SelectList
                            ' In SelectList mode, empty text hides the column, and VB's = treats
                            ' Nothing as equal to "", so a missing model hides it too; for example
                            ' "Ann" shows it and "" hides it. Outside SelectList it is always
                            ' shown.
                            Return If(FirstName = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip wins; a blank or Nothing result falls back to the fixed English
    ''' prompt.
    ''' </summary>
    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("FirstName")
            If retVal = "" Then retVal = "Enter FirstName"
            Return retVal
        End Get
    End Property
#End Region

#Region "LastName"
    ''' <summary>
    ''' Same write-through pattern as FirstName, with the same 30-character limit and empty table
    ''' name.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.LastName
            Return Nothing
        End Get
        Set(Value As String)
            ' As with FirstName, Nothing is dropped, so clearing needs an empty string.
            If Value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue As String = ItemModel.LastName
            If ChangePropertyValue(ItemModel.LastName, Value, "LastName") Then
                RaisePropertyChanged("LastName")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("LastName", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Falls back to "Last Name" when no user label is supplied.
    ''' </summary>
    Public ReadOnly Property LastName_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("LastName", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultBehaviour
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SelectList
                            ' Empty or missing last names hide the column only in SelectList mode.
                            Return If(LastName = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("LastName")
            If retVal = "" Then retVal = "Enter LastName"
            Return retVal
        End Get
    End Property
#End Region

#Region "ReportAuthorisedBy"
    ''' <summary>
    ''' Nullable column, unlike the other Guid columns; the attribute names tblReportPupil as its
    ''' table.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportAuthorisedBy")>
    Public Property ReportAuthorisedBy As Guid?
        Get
            ' Design mode returns a parsed constant instead of reading a model.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' Passes the model's value through when present, and otherwise returns an empty
                ' nullable, so callers test HasValue rather than compare to a Guid.
                If ItemModel.ReportAuthorisedBy.HasValue Then Return ItemModel.ReportAuthorisedBy Else Return Nothing
            End If
            Return Nothing
        End Get
        Set(Value As Guid?)
            ' There is no Nothing guard here, unlike the string setters, so assigning Nothing is
            ' written to the model and clears the authoriser.
            If ItemModel Is Nothing Then Return
            Dim OldValue As Guid? = ItemModel.ReportAuthorisedBy
            If ChangePropertyValue(ItemModel.ReportAuthorisedBy, Value, "ReportAuthorisedBy") Then
                RaisePropertyChanged("ReportAuthorisedBy")
                ' Also notifies ReportAuthorisedBy_Visible, because in SelectList mode that flag
                ' depends on whether a value is present.
                RaisePropertyChanged("ReportAuthorisedBy_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ReportAuthorisedBy", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ReportAuthorisedBy_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ReportAuthorisedBy", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("ReportAuthorisedBy", "Report Authorised By")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion to ReportAuthorisedBy.
    ''' </summary>
    Public Property ReportAuthorisedBy_IsChecked As Boolean
        Get
            ' Reads as checked exactly when an authoriser Guid is present, so it follows any
            ' change made through ReportAuthorisedBy.
            Return ReportAuthorisedBy.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue As Boolean = ReportAuthorisedBy.HasValue
            If value = False Then
                ReportAuthorisedBy = Nothing
            Else
                ReportAuthorisedBy = Nothing
            End If
            RaisePropertyChanged("ReportAuthorisedBy_IsChecked")
            RaisePropertyChanged("ReportAuthorisedBy_Visible")
            PropertyModified("ReportAuthorisedBy_IsChecked", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Same override rules as the other columns; only the SelectList test differs.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportAuthorisedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultBehaviour
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SelectList
                            ' SelectList shows the column only when an authoriser is set, for
                            ' example hidden while the model holds no value.
                            Return If(ReportAuthorisedBy.HasValue = False, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The fallback prompt names the column; a user tooltip replaces it when non-blank.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_ToolTip As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("ReportAuthorisedBy")
            If retVal = "" Then retVal = "Enter ReportAuthorisedBy"
            Return retVal
        End Get
    End Property
#End Region

#Region "ReportManagerAnnotation"
    ''' <summary>
    ''' Long free-text column with a 4000-character MaxLength declared on the attribute; the setter
    ''' does not enforce that limit.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportManagerAnnotation", MaxLength:=4000)>
    Public Property ReportManagerAnnotation As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ReportManagerAnnotation Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ReportManagerAnnotation
            Return Nothing
        End Get
        Set(Value As String)
            ' Nothing is ignored, so an annotation cannot be nulled through this property.
            If Value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue As String = ItemModel.ReportManagerAnnotation
            If ChangePropertyValue(ItemModel.ReportManagerAnnotation, Value, "ReportManagerAnnotation") Then
                RaisePropertyChanged("ReportManagerAnnotation")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ReportManagerAnnotation", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The language fallback text is "Report Manager Annotation".
    ''' </summary>
    Public ReadOnly Property ReportManagerAnnotation_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ReportManagerAnnotation", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("ReportManagerAnnotation", "Report Manager Annotation")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ReportManagerAnnotation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportManagerAnnotation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultBehaviour
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SelectList
                            ' Hidden in SelectList when blank or missing, shown in every other
                            ' view mode.
                            Return If(ReportManagerAnnotation = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to a fixed prompt when UserDefinedToolTip returns blank or Nothing.
    ''' </summary>
    Public ReadOnly Property ReportManagerAnnotation_ToolTip As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("ReportManagerAnnotation")
            If retVal = "" Then retVal = "Enter ReportManagerAnnotation"
            Return retVal
        End Get
    End Property
#End Region

#Region "ReportManagerComment"
    ''' <summary>
    ''' Another 4000-character text column following the same string write-through pattern.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportManagerComment", MaxLength:=4000)>
    Public Property ReportManagerComment As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ReportManagerComment Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ReportManagerComment
            Return Nothing
        End Get
        Set(Value As String)
            ' Dropping Nothing keeps the stored comment unchanged when a binding pushes Nothing.
            If Value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue As String = ItemModel.ReportManagerComment
            If ChangePropertyValue(ItemModel.ReportManagerComment, Value, "ReportManagerComment") Then
                RaisePropertyChanged("ReportManagerComment")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ReportManagerComment", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The language key matches the property name, with "Report Manager Comment" as the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property ReportManagerComment_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ReportManagerComment", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("ReportManagerComment", "Report Manager Comment")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ReportManagerComment_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportManagerComment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultBehaviour
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SelectList
                            ' The same empty-text rule as the other string columns applies in
                            ' SelectList.
                            Return If(ReportManagerComment = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReportManagerComment_ToolTip As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("ReportManagerComment")
            If retVal = "" Then retVal = "Enter ReportManagerComment"
            Return retVal
        End Get
    End Property
#End Region

#Region "ReportPeriod"
    ''' <summary>
    ''' Non-nullable Guid column, so the setter below needs no Nothing guard and always writes the
    ''' given value.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportPeriod")>
    Public Property ReportPeriod As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Without a model the getter falls through to Return Nothing, which for a value type
            ' yields Guid's default rather than a null.
            If ItemModel IsNot Nothing Then Return ItemModel.ReportPeriod
            Return Nothing
        End Get
        Set(Value As Guid)
            If ItemModel Is Nothing Then Return
            Dim OldValue As Guid = ItemModel.ReportPeriod
            ' Only ReportPeriod is notified; its visibility does not depend on the value, so no
            ' _Visible notification is needed.
            If ChangePropertyValue(ItemModel.ReportPeriod, Value, "ReportPeriod") Then
                RaisePropertyChanged("ReportPeriod")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ReportPeriod", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' The language fallback text is "Report Period".
    ''' </summary>
    Public ReadOnly Property ReportPeriod_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ReportPeriod", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("ReportPeriod", "Report Period")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ReportPeriod_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultBehaviour
                    ' Both branches return True, so under default behaviour this column is always
                    ' shown; only the user-code override can hide it.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SelectList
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
    ''' The fallback prompt is used when no user tooltip text exists.
    ''' </summary>
    Public ReadOnly Property ReportPeriod_ToolTip As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("ReportPeriod")
            If retVal = "" Then retVal = "Enter ReportPeriod"
            Return retVal
        End Get
    End Property
#End Region

#Region "ReportPupil"
    ''' <summary>
    ''' Guid column on tblReportPupil, handled like ReportPeriod.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportPupil")>
    Public Property ReportPupil As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.ReportPupil
            Return Nothing
        End Get
        Set(Value As Guid)
            ' Without a model the assignment is silently dropped, and no flags or PropertyModified
            ' call occur.
            If ItemModel Is Nothing Then Return
            Dim OldValue As Guid = ItemModel.ReportPupil
            If ChangePropertyValue(ItemModel.ReportPupil, Value, "ReportPupil") Then
                RaisePropertyChanged("ReportPupil")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ReportPupil", OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Label falls back to "Report Pupil".
    ''' </summary>
    Public ReadOnly Property ReportPupil_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ReportPupil", retVal) = False Then
                retVal = XperiosLanguage.GetLanguageString("ReportPupil", "Report Pupil")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ReportPupil_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportPupil")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultBehaviour
                    ' Always visible under default behaviour, whatever the view mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SelectList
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
    ''' The fixed fallback prompt repeats the property name.
    ''' </summary>
    Public ReadOnly Property ReportPupil_ToolTip As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("ReportPupil")
            If retVal = "" Then retVal = "Enter ReportPupil"
            Return retVal
        End Get
    End Property
#End Region

#Region "ReportStatus"
    ''' <summary>
    ''' Single-character text column (MaxLength 1 on the attribute), though the setter writes
    ''' whatever non-Nothing string it receives.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportStatus", MaxLength:=1)>
    Public Property ReportStatus As String
        Get
            ' The design placeholder is longer than the declared MaxLength; it is only ever
            ' returned in the designer.
            If Bootstrapper.IsDesignMode Then Return "(ReportStatus Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ReportStatus
            Return Nothing
        End Get
        Set(Value As String)
            ' Nothing is ignored, so an existing status stays in place.
            If Value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue As String = ItemModel.ReportStatus
            If ChangePropertyValue(ItemModel.ReportStatus, Value, "ReportStatus") Then
                RaisePropertyChanged("ReportStatus")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ReportStatus", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ReportStatus_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ReportStatus", retVal) = False Then
                ' Label falls back to "Report Status".
                retVal = XperiosLanguage.GetLanguageString("ReportStatus", "Report Status")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ReportStatus_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultBehaviour
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SelectList
                            ' In SelectList mode a blank status hides the column; for example "A"
                            ' shows it and "" hides it.
                            Return If(ReportStatus = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The user tooltip overrides the fixed prompt when non-blank.
    ''' </summary>
    Public ReadOnly Property ReportStatus_ToolTip As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("ReportStatus")
            If retVal = "" Then retVal = "Enter ReportStatus"
            Return retVal
        End Get
    End Property
#End Region

#Region "ReportTeacherComment"
    ''' <summary>
    ''' 4000-character free-text column, stored in the same way as the manager comment.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportTeacherComment", MaxLength:=4000)>
    Public Property ReportTeacherComment As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ReportTeacherComment Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ReportTeacherComment
            Return Nothing
        End Get
        Set(Value As String)
            ' Nothing is dropped before any model access, so the old comment survives.
            If Value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim OldValue As String = ItemModel.ReportTeacherComment
            If ChangePropertyValue(ItemModel.ReportTeacherComment, Value, "ReportTeacherComment") Then
                RaisePropertyChanged("ReportTeacherComment")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ReportTeacherComment", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ReportTeacherComment_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ReportTeacherComment", retVal) = False Then
                ' Label falls back to "Report Teacher Comment".
                retVal = XperiosLanguage.GetLanguageString("ReportTeacherComment", "Report Teacher Comment")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ReportTeacherComment_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportTeacherComment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultBehaviour
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SelectList
                            ' A blank or missing teacher comment hides the column only in
                            ' SelectList mode.
                            Return If(ReportTeacherComment = "", False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The fallback prompt applies when no user tooltip exists.
    ''' </summary>
    Public ReadOnly Property ReportTeacherComment_ToolTip As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("ReportTeacherComment")
            If retVal = "" Then retVal = "Enter ReportTeacherComment"
            Return retVal
        End Get
    End Property
#End Region

#Region "ReportTeacherID"
    ''' <summary>
    ''' Non-nullable Guid column; assignment is written directly, with no guard for empty input.
    ''' </summary>
    <VSEditor("tblReportPupil", "ReportTeacherID")>
    Public Property ReportTeacherID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.ReportTeacherID
            Return Nothing
        End Get
        Set(Value As Guid)
            ' This guard is the only early exit, so any Guid reaching a present model is passed to
            ' ChangePropertyValue.
            If ItemModel Is Nothing Then Return
            Dim OldValue As Guid = ItemModel.ReportTeacherID
            If ChangePropertyValue(ItemModel.ReportTeacherID, Value, "ReportTeacherID") Then
                RaisePropertyChanged("ReportTeacherID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ReportTeacherID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ReportTeacherID_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("ReportTeacherID", retVal) = False Then
                ' Label falls back to "Report Teacher ID".
                retVal = XperiosLanguage.GetLanguageString("ReportTeacherID", "Report Teacher ID")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ReportTeacherID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ReportTeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultBehaviour
                    ' Always shown under default behaviour in both view-mode branches.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SelectList
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ReportTeacherID_ToolTip As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("ReportTeacherID")
            If retVal = "" Then retVal = "Enter ReportTeacherID"
            Return retVal
        End Get
    End Property
#End Region

#Region "SourceID"
    ''' <summary>
    ''' Guid column handled like the other non-nullable identifiers.
    ''' </summary>
    <VSEditor("tblReportPupil", "SourceID")>
    Public Property SourceID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.SourceID
            Return Nothing
        End Get
        Set(Value As Guid)
            ' Without a model nothing is recorded, not even PropertyModified.
            If ItemModel Is Nothing Then Return
            Dim OldValue As Guid = ItemModel.SourceID
            If ChangePropertyValue(ItemModel.SourceID, Value, "SourceID") Then
                RaisePropertyChanged("SourceID")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("SourceID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property SourceID_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("SourceID", retVal) = False Then
                ' Label falls back to "Source ID".
                retVal = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property SourceID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultBehaviour
                    ' Both branches return True, so only the user-code override decides whether
                    ' SourceID is hidden.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SelectList
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceID_ToolTip As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("SourceID")
            If retVal = "" Then retVal = "Enter SourceID"
            Return retVal
        End Get
    End Property
#End Region

#Region "SourceType"
    ''' <summary>
    ''' Integer column; the design-mode placeholder is 1 and the no-model value is 0.
    ''' </summary>
    <VSEditor("tblReportPupil", "SourceType")>
    Public Property SourceType As Integer
        Get
            ' Returning a non-zero placeholder keeps the column visible in SelectList previews,
            ' since zero hides it.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.SourceType
            Return 0
        End Get
        Set(Value As Integer)
            ' Integers cannot be Nothing, so only a missing model stops the write.
            If ItemModel Is Nothing Then Return
            Dim OldValue As Integer = ItemModel.SourceType
            If ChangePropertyValue(ItemModel.SourceType, Value, "SourceType") Then
                RaisePropertyChanged("SourceType")
            End If
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("SourceType", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property SourceType_Label As String
        Get
            Dim retVal As String = ""
            If UserGetLabelDsc("SourceType", retVal) = False Then
                ' Label falls back to "Source Type".
                retVal = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property SourceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultBehaviour
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.SelectList
                            ' Zero hides the column in SelectList, which also covers the no-model
                            ' case that returns 0; for example 2 shows it and 0 hides it.
                            Return If(SourceType = 0, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The fallback prompt is used when no user tooltip is defined.
    ''' </summary>
    Public ReadOnly Property SourceType_ToolTip As String
        Get
            Dim retVal As String = Me.UserDefinedToolTip("SourceType")
            If retVal = "" Then retVal = "Enter SourceType"
            Return retVal
        End Get
    End Property
#End Region

#Region "Parent Properties"
    ''' <summary>
    ''' Passes through the collection's updateable parent, returning Nothing rather than throwing
    ''' when no collection is stored, as in design mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same pass-through as above for the container parent, with the same Nothing result when there
    ''' is no collection.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property
#End Region

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Order matters here: the collection and Attached flag are stored before InitialiseViewModel
    ''' and DefineMenuToolBar run, so those steps can already reach ParentCollection.
    ''' </summary>
    Sub New(ByVal ParentCollection As ReportPupil_SelectByTuitionApplicantViewModelCollection, ByVal Attach As Boolean)
        MyBase.New()

        ' In design mode the collection is not stored and Attach is ignored, so designer instances
        ' never join a VmList.
        If Not Bootstrapper.IsDesignMode Then
            ParentListCollection = ParentCollection
            Attached = Attach
            ' Each construction with Attach True adds this instance to VmList once; building two
            ' view models adds two entries, even over the same model.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' Set before InitialiseViewModel so the description is already in place when
        ' initialisation runs.
        Me.ItemTypeDsc = "ReportPupil_SelectByTuitionApplicants"
        Me.InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Shared designer factory that returns a view model over a blank model.
    ''' </summary>
    Public Shared ReadOnly Property ReportPupil_SelectByTuitionApplicantViewModel_DesignMode As ReportPupil_SelectByTuitionApplicantViewModel
        Get
            ' Passes a fresh collection with Attach True; outside design mode this adds the
            ' instance to that new collection's VmList.
            Dim returnValue As New ReportPupil_SelectByTuitionApplicantViewModel(New ReportPupil_SelectByTuitionApplicantViewModelCollection, True)
            Dim aModel As New ReportPupil_SelectByTuitionApplicantModel
            ' The model is assigned after construction, so InitialiseViewModel and
            ' DefineMenuToolBar ran while no model was present.
            returnValue.ItemModelBase = aModel
            Return returnValue

        End Get
    End Property

#End Region


End Class
