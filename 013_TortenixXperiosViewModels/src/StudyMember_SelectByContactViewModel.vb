Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

'------------------------------------------------------------------------------
' View Model: StudyMember_SelectByContactViewModel 
'------------------------------------------------------------------------------

Public Class StudyMember_SelectByContactViewModel
    Inherits ListItemBaseViewModel

    'New TheItems TypeSafe 
    Public Shadows ReadOnly Property ParentCollection As StudyMember_SelectByContactViewModelCollection
        Get
            ' CType to a class yields Nothing when ParentListCollection is Nothing and throws
            ' InvalidCastException when it holds some other collection type, so callers that may
            ' run before the constructor links the item, such as in design mode, need a null
            ' check.
            Return CType(ParentListCollection, StudyMember_SelectByContactViewModelCollection)
        End Get
    End Property

    'Cast the model 
    Public Property ItemModel As StudyMember_SelectByContactModel
        Get
            ' Every value getter and setter below goes through this cast, so a base model of any
            ' other type would make them throw rather than silently read wrong fields.
            Return CType(ItemModelBase, StudyMember_SelectByContactModel)
        End Get
        Set(value As StudyMember_SelectByContactModel)
            ' Assigning the model here raises no property-changed notifications from this class,
            ' so a view bound before the swap keeps showing old values unless something else
            ' refreshes it.
            ItemModelBase = value
        End Set
    End Property

#Region "ApplicationRef"

    ''' <summary>
    ''' Model Property: ApplicationRef as String
    ''' Maps To DB Column: tblStudyMember.ApplicationRef 
    ''' ApplicationRef
    ''' </summary>
    <VSEditor("tblStudyMember", "ApplicationRef", MaxLength:=20)>
    Public Property ApplicationRef() As String
        Get
            ' Design mode short-circuits before the model is touched, so a designer surface shows
            ' a readable placeholder even though no model was ever loaded.
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationRef Value)"
            End If
            ' With no model attached the getter returns Nothing, and the _Visible check below then
            ' treats that the same as an empty string.
            If ItemModel IsNot Nothing Then
                Return ItemModel.ApplicationRef
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped before anything is marked, so a string column can be
            ' blanked only by assigning "" and can never be set back to Nothing through this
            ' property.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                ' The previous value is captured before ChangePropertyValue runs because
                ' PropertyModified at the end needs the value as it was before the change.
                Dim oldValue = ItemModel.ApplicationRef
                ' ChangePropertyValue receives the model property, the new value and the column
                ' name; only its True result raises the change notification, while the marking
                ' steps below run either way.
                If ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then
                    RaisePropertyChanged("ApplicationRef")
                End If
                ' MarkAsModified, the collection flag, Modified and PropertyModified all run on
                ' every non-null assignment, including one that repeats the current value, so
                ' binding writes can leave the item and model flagged dirty.
                ItemModel.MarkAsModified()

                ' A detached item still holds a ParentListCollection reference but is not in its
                ' VmList, and this guard keeps it from flagging a collection it does not belong
                ' to.
                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                ' The True argument is passed on every setter in this class; PropertyModified
                ' receives the column name and the captured pre-change value so hook code can
                ' compare old against new.
                PropertyModified("ApplicationRef", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ApplicationRef_Label() As String
        Get
            ' The hook must fill retString itself; a True result returns whatever it left there,
            ' while a False result falls through to the language table.
            Dim retString = ""
            If UserGetLabelDsc("ApplicationRef", retString) Then
                Return retString
            End If
            ' The language lookup is keyed by the property name and given the spaced default text
            ' to use when the key has no entry.
            Return XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_Visible() As Boolean
        Get
            ' The hook's rule decides visibility: AlwaysHide and AlwaysShow are fixed,
            ' HideIfNullOrDefault depends on view mode and value, and any other value returned
            ' hides the field.
            Select Case UserCodeCheckVisibility("ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfNullOrDefault
                    ' Only ViewData mode can hide for lack of a value; every other view mode keeps
                    ' the field shown so the user can still fill it in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewData Then
                        ' VB string equality treats Nothing as equal to "", so both a blank
                        ' reference and a missing model hide the field here; for example
                        ' HideIfNullOrDefault in ViewData mode with ApplicationRef = "" returns
                        ' False.
                        If ApplicationRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_ToolTip As String
        Get
            ' Both Nothing and "" from the tooltip hook count as no template under VB string
            ' comparison and yield the built-in prompt.
            Dim templateToolTip = UserDefinedToolTip("ApplicationRef")
            If templateToolTip = "" Then Return "Enter ApplicationRef"
            Return templateToolTip
        End Get
    End Property
#End Region 'ApplicationRef 

#Region "Debtor"

    ''' <summary>
    ''' Model Property: Debtor as System?Of System.Guid
    ''' Maps To DB Column: tblStudyMember.Debtor 
    ''' Debtor
    ''' </summary>
    <VSEditor("tblStudyMember", "Debtor")>
    Public Property Debtor() As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a parsed fixed Guid instead of an empty Nullable, so the
            ' designer sees a value present.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' A model holding no value yields an empty Nullable, which Debtor_Visible and
                ' Debtor_IsChecked read through HasValue.
                If ItemModel.Debtor.HasValue Then
                    Return ItemModel.Debtor
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            ' Unlike the string setters there is no Nothing guard, so assigning Nothing is how the
            ' nullable column is cleared, and it is marked like any other change.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Debtor
                If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") Then
                    RaisePropertyChanged("Debtor")
                    ' Debtor_Visible is raised alongside Debtor because its HideIfNullOrDefault
                    ' branch depends on whether Debtor has a value.
                    RaisePropertyChanged("Debtor_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("Debtor", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Debtor_Label() As String
        Get
            Dim retString = ""
            If UserGetLabelDsc("Debtor", retString) Then
                Return retString
            End If
            Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End Get
    End Property

    Public Property Debtor_IsChecked As Boolean
        Get
            ' Reads through the Debtor property, so design mode reports True and a missing model
            ' reports False.
            Return Debtor.HasValue
        End Get
        Set(value As Boolean)
            ' The old HasValue is taken before Debtor is reassigned, since that assignment changes
            ' what HasValue reports.
            Dim oldValue = Debtor.HasValue
            If Not value Then
                ' Assigning through the Debtor property, not the model, makes the full setter run:
                ' its notifications, the model and collection flags, and its own PropertyModified
                ' call for "Debtor".
                Debtor = Nothing
            Else
                Debtor = Nothing
            End If
            ' These notifications fire on every assignment, whether or not the checked state
            ' moved, and PropertyModified records the change under the Debtor_IsChecked name with
            ' the earlier HasValue as old value.
            RaisePropertyChanged("Debtor_IsChecked")
            RaisePropertyChanged("Debtor_Visible")
            PropertyModified("Debtor_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Debtor_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfNullOrDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewData Then
                        ' A nullable column counts as null or default only when it has no value;
                        ' for example a Debtor with no value in ViewData mode under
                        ' HideIfNullOrDefault returns False.
                        If Not Debtor.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim templateToolTip = UserDefinedToolTip("Debtor")
            ' The default prompt is only used when the hook returns no template for the "Debtor"
            ' key.
            If templateToolTip = "" Then Return "Enter Debtor"
            Return templateToolTip
        End Get
    End Property

#End Region 'Debtor 

#Region "DebtorContactName"

    ''' <summary>
    ''' Model Property: ContactName as String
    ''' Maps To DB Column: tblContact.DebtorContactName 
    ''' Full Name With Title As DebtorContactName
    ''' </summary>
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public Property DebtorContactName() As String
        Get
            ' Follows the same design-mode and missing-model rules as ApplicationRef, with the
            ' placeholder text showing the source column name rather than the property name.
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.DebtorContactName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored for the same reason as in the ApplicationRef setter: only "" can
            ' blank this name.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.DebtorContactName
                ' Only this property's own notification is raised; no other property in this class
                ' derives its value from DebtorContactName.
                If ChangePropertyValue(ItemModel.DebtorContactName, value, "DebtorContactName") Then
                    RaisePropertyChanged("DebtorContactName")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("DebtorContactName", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label and visibility hooks are asked with the property name "DebtorContactName", while the
    ''' tooltip below is asked under a different key.
    ''' </summary>
    Public ReadOnly Property DebtorContactName_Label() As String
        Get
            Dim retString = ""
            If UserGetLabelDsc("DebtorContactName", retString) Then
                Return retString
            End If
            Return XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
        End Get
    End Property

    Public ReadOnly Property DebtorContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfNullOrDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewData Then
                        ' Nothing and "" both hide in ViewData mode under HideIfNullOrDefault, by
                        ' the same VB string comparison used for ApplicationRef.
                        If DebtorContactName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DebtorContactName_ToolTip As String
        Get
            ' The tooltip hook is keyed by "ContactName", not "DebtorContactName", so a template
            ' registered under "ContactName" is what applies here.
            Dim templateToolTip = UserDefinedToolTip("ContactName")
            If templateToolTip = "" Then Return "Enter ContactName"
            Return templateToolTip
        End Get
    End Property

#End Region 'DebtorContactName 

#Region "DebtorFirstName"

    ''' <summary>
    ''' Model Property: FirstName as String
    ''' Maps To DB Column: tblContact.DebtorFirstName 
    ''' The contacts first name.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public Property DebtorFirstName() As String
        Get
            ' Shares its "(FirstName Value)" design placeholder with PupilFirstName, so the two
            ' look alike on a designer surface.
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.DebtorFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped before any flags are set, leaving the model and its
            ' modified state untouched.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.DebtorFirstName
                ' Notification goes out only when ChangePropertyValue reports a change; the dirty
                ' marking that follows does not depend on it.
                If ChangePropertyValue(ItemModel.DebtorFirstName, value, "DebtorFirstName") Then
                    RaisePropertyChanged("DebtorFirstName")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("DebtorFirstName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DebtorFirstName_Label() As String
        Get
            Dim retString = ""
            ' A label supplied by the hook for "DebtorFirstName" wins over the language table
            ' entry of the same key.
            If UserGetLabelDsc("DebtorFirstName", retString) Then
                Return retString
            End If
            Return XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfNullOrDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewData Then
                        ' A name that is Nothing, "" or missing a model hides in ViewData mode
                        ' under HideIfNullOrDefault; other modes keep it shown.
                        If DebtorFirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName_ToolTip As String
        Get
            ' The "FirstName" key is also used by PupilFirstName_ToolTip, so one template or the
            ' shared default prompt serves both fields.
            Dim templateToolTip = UserDefinedToolTip("FirstName")
            If templateToolTip = "" Then Return "Enter FirstName"
            Return templateToolTip
        End Get
    End Property

#End Region 'DebtorFirstName 

#Region "DebtorIndividual"

    ''' <summary>
    ''' Model Property: Individual as Boolean
    ''' Maps To DB Column: tblContact.DebtorIndividual 
    ''' Scope Individual
    ''' </summary>
    <VSEditor("tblContact", "DebtorIndividual")>
    Public Property DebtorIndividual() As Boolean
        Get
            ' Design mode shows False for this flag, the same value a missing model yields.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.DebtorIndividual
            Else
                ' Nothing returned from a Boolean property converts to False, so a missing model
                ' reads as not an individual.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            ' A Boolean cannot be Nothing, so there is no guard and every assignment with a model
            ' present reaches the marking steps.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.DebtorIndividual
                If ChangePropertyValue(ItemModel.DebtorIndividual, value, "DebtorIndividual") Then
                    RaisePropertyChanged("DebtorIndividual")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("DebtorIndividual", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DebtorIndividual_Label() As String
        Get
            Dim retString = ""
            ' The hook can relabel this flag; otherwise the "DebtorIndividual" language key
            ' supplies the text.
            If UserGetLabelDsc("DebtorIndividual", retString) Then
                Return retString
            End If
            Return XperiosLanguage.GetLanguageString("DebtorIndividual", "Debtor Individual")
        End Get
    End Property

    Public ReadOnly Property DebtorIndividual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorIndividual")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfNullOrDefault
                    ' A Boolean has no null state, so HideIfNullOrDefault never hides this field
                    ' and both view-mode branches return True; only AlwaysHide or an unlisted rule
                    ' hide it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewData Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DebtorIndividual_ToolTip As String
        Get
            ' Asked under the key "Individual", so a template registered for that key applies
            ' here.
            Dim templateToolTip = UserDefinedToolTip("Individual")
            If templateToolTip = "" Then Return "Enter Individual"
            Return templateToolTip
        End Get
    End Property

#End Region 'DebtorIndividual 

#Region "DebtorLastName"

    ''' <summary>
    ''' Model Property: LastName as String
    ''' Maps To DB Column: tblContact.DebtorLastName 
    ''' The contacts last name.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public Property DebtorLastName() As String
        Get
            ' Design placeholder text "(LastName Value)" is shared with PupilLastName.
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.DebtorLastName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with the other string columns, Nothing is rejected first and "" is the way to
            ' blank it.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.DebtorLastName
                ' Only "DebtorLastName" is notified, since no companion property reads this value
                ' directly apart from its _Visible getter.
                If ChangePropertyValue(ItemModel.DebtorLastName, value, "DebtorLastName") Then
                    RaisePropertyChanged("DebtorLastName")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("DebtorLastName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DebtorLastName_Label() As String
        Get
            Dim retString = ""
            ' The hook result overrides the language string for "DebtorLastName".
            If UserGetLabelDsc("DebtorLastName", retString) Then
                Return retString
            End If
            Return XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
        End Get
    End Property

    Public ReadOnly Property DebtorLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfNullOrDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewData Then
                        ' Nothing, "" and a missing model all hide the field in ViewData mode when
                        ' the rule is HideIfNullOrDefault.
                        If DebtorLastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DebtorLastName_ToolTip As String
        Get
            ' The "LastName" key is also used by PupilLastName_ToolTip, so both fields show the
            ' same tooltip.
            Dim templateToolTip = UserDefinedToolTip("LastName")
            If templateToolTip = "" Then Return "Enter LastName"
            Return templateToolTip
        End Get
    End Property

#End Region 'DebtorLastName 

#Region "DebtorTitle"

    ''' <summary>
    ''' Model Property: Title as String
    ''' Maps To DB Column: tblContact.DebtorTitle 
    ''' </summary>
    <VSEditor("tblContact", "DebtorTitle", MaxLength:=10)>
    Public Property DebtorTitle() As String
        Get
            ' The design placeholder reflects the source column name "Title".
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.DebtorTitle
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing title is ignored; the VSEditor attribute above declares a MaxLength of 10,
            ' which this setter does not check.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.DebtorTitle
                ' ChangePropertyValue's result alone controls the "DebtorTitle" notification.
                If ChangePropertyValue(ItemModel.DebtorTitle, value, "DebtorTitle") Then
                    RaisePropertyChanged("DebtorTitle")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("DebtorTitle", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DebtorTitle_Label() As String
        Get
            Dim retString = ""
            ' A label from the hook takes priority; otherwise "DebtorTitle" is looked up with
            ' "Debtor Title" as its default.
            If UserGetLabelDsc("DebtorTitle", retString) Then
                Return retString
            End If
            Return XperiosLanguage.GetLanguageString("DebtorTitle", "Debtor Title")
        End Get
    End Property

    Public ReadOnly Property DebtorTitle_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfNullOrDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewData Then
                        ' An empty title hides the field only in ViewData mode and only under
                        ' HideIfNullOrDefault.
                        If DebtorTitle = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DebtorTitle_ToolTip As String
        Get
            ' Asked under the key "Title" rather than the property name.
            Dim templateToolTip = UserDefinedToolTip("Title")
            If templateToolTip = "" Then Return "Enter Title"
            Return templateToolTip
        End Get
    End Property

#End Region 'DebtorTitle 

#Region "EndDate"

    Public ReadOnly Property EndDate_Formatted As String
        Get
            ' The formatting hook can supply the whole display string; when it returns False its
            ' output is discarded and the built-in format is used.
            Dim retString = ""
            If UserGetFormattedValue("EndDate", retString) Then
                Return retString
            End If
            ' The built-in format is two-digit day, culture-specific abbreviated month name and
            ' two-digit year joined by hyphens, using the UI culture so month abbreviations follow
            ' the user's language; a missing model formats DateTime.MinValue rather than a blank.
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
        End Get
    End Property

    ''' <summary>
    ''' Model Property: EndDate as DateTime
    ''' Maps To DB Column: tblStudy.EndDate 
    ''' EndDate
    ''' </summary>
    <VSEditor("tblStudy", "EndDate")>
    Public Property EndDate() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the text with the current culture's rules to give the designer a
                ' fixed sample date.
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.EndDate
            Else
                Return DateTime.MinValue
            End If
        End Get
        Set(value As DateTime)
            ' DateTime is a value type, so there is no Nothing guard and every assignment with a
            ' model present is marked.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.EndDate
                If ChangePropertyValue(ItemModel.EndDate, value, "EndDate") Then
                    RaisePropertyChanged("EndDate")
                    ' EndDate_Formatted is raised with EndDate because it renders this value, so
                    ' bound display text refreshes together with the raw date.
                    RaisePropertyChanged("EndDate_Formatted")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("EndDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EndDate_Label() As String
        Get
            Dim retString = ""
            ' The hook can rename the label; otherwise the "EndDate" language key supplies "End
            ' Date" by default.
            If UserGetLabelDsc("EndDate", retString) Then
                Return retString
            End If
            Return XperiosLanguage.GetLanguageString("EndDate", "End Date")
        End Get
    End Property

    Public ReadOnly Property EndDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfNullOrDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewData Then
                        ' DateTime.MinValue is the only value counted as empty, so any real date,
                        ' however early, keeps the field visible in ViewData mode.
                        If EndDate = DateTime.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EndDate_ToolTip As String
        Get
            ' The tooltip key matches the property name here, unlike the name fields above.
            Dim templateToolTip = UserDefinedToolTip("EndDate")
            If templateToolTip = "" Then Return "Enter EndDate"
            Return templateToolTip
        End Get
    End Property

#End Region 'EndDate 

#Region "PupilFirstName"

    ''' <summary>
    ''' Model Property: FirstName as String
    ''' Maps To DB Column: tblContact.PupilFirstName 
    ''' The contacts first name.
    ''' </summary>
    <VSEditor("tblContact", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName() As String
        Get
            ' Same design-mode placeholder as DebtorFirstName, since both come from a FirstName
            ' column.
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.PupilFirstName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing name is rejected before marking; "" is accepted and clears it.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.PupilFirstName
                ' Only the PupilFirstName notification fires when ChangePropertyValue reports a
                ' change.
                If ChangePropertyValue(ItemModel.PupilFirstName, value, "PupilFirstName") Then
                    RaisePropertyChanged("PupilFirstName")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("PupilFirstName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label() As String
        Get
            Dim retString = ""
            ' The hook can supply a label for "PupilFirstName"; otherwise the language table entry
            ' "Pupil First Name" is the default.
            If UserGetLabelDsc("PupilFirstName", retString) Then
                Return retString
            End If
            Return XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfNullOrDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewData Then
                        ' Hides in ViewData mode under HideIfNullOrDefault when the name is
                        ' Nothing or "", including when no model is loaded.
                        If PupilFirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            ' Shares the "FirstName" tooltip key with DebtorFirstName_ToolTip.
            Dim templateToolTip = UserDefinedToolTip("FirstName")
            If templateToolTip = "" Then Return "Enter FirstName"
            Return templateToolTip
        End Get
    End Property

#End Region 'PupilFirstName 

#Region "PupilID"

    ''' <summary>
    ''' Model Property: Pupil as System?Of System.Guid
    ''' Maps To DB Column: tblStudyMember.Pupil 
    ''' Pupil
    ''' </summary>
    <VSEditor("tblStudyMember", "PupilID")>
    Public Property PupilID() As System.Nullable(Of System.Guid)
        Get
            ' The design-mode value is a parsed Guid rather than an empty Nullable, so
            ' PupilID_IsChecked reports True in the designer.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' An unset model value comes back as an empty Nullable, which the _IsChecked and
                ' _Visible companions test with HasValue.
                If ItemModel.PupilID.HasValue Then
                    Return ItemModel.PupilID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Nullable(Of System.Guid))
            ' No Nothing guard, so assigning Nothing clears the pupil link and still goes through
            ' the marking steps.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.PupilID
                If ChangePropertyValue(ItemModel.PupilID, value, "PupilID") Then
                    RaisePropertyChanged("PupilID")
                    ' PupilID_Visible depends on HasValue, so it is notified whenever PupilID
                    ' changes.
                    RaisePropertyChanged("PupilID_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("PupilID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilID_Label() As String
        Get
            Dim retString = ""
            ' A hook label for "PupilID" wins over the language string "Pupil ID".
            If UserGetLabelDsc("PupilID", retString) Then
                Return retString
            End If
            Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
        End Get
    End Property

    Public Property PupilID_IsChecked As Boolean
        Get
            ' Mirrors whether PupilID has a value, read through the property so design mode and a
            ' missing model follow its rules.
            Return PupilID.HasValue
        End Get
        Set(value As Boolean)
            ' The prior HasValue is captured before PupilID is reassigned, because the assignment
            ' changes it.
            Dim oldValue = PupilID.HasValue
            If Not value Then
                ' Going through the PupilID property runs its full setter, so the model,
                ' collection and item are marked and a separate PropertyModified fires for
                ' "PupilID".
                PupilID = Nothing
            Else
                PupilID = Nothing
            End If
            ' Both notifications and the PropertyModified call run on every assignment, with the
            ' earlier HasValue passed as old value under the PupilID_IsChecked name.
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            PropertyModified("PupilID_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PupilID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfNullOrDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewData Then
                        ' A PupilID without a value hides in ViewData mode under
                        ' HideIfNullOrDefault; any value, including the design-mode Guid, shows
                        ' it.
                        If Not PupilID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilID_ToolTip As String
        Get
            ' The tooltip key matches the property name "PupilID".
            Dim templateToolTip = UserDefinedToolTip("PupilID")
            If templateToolTip = "" Then Return "Enter PupilID"
            Return templateToolTip
        End Get
    End Property

#End Region 'PupilID 

#Region "PupilLastName"

    ''' <summary>
    ''' Model Property: LastName as String
    ''' Maps To DB Column: tblContact.PupilLastName 
    ''' The contacts last name.
    ''' </summary>
    <VSEditor("tblContact", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName() As String
        Get
            ' Shares "(LastName Value)" with DebtorLastName as its design placeholder.
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.PupilLastName
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is rejected before marking, so clearing needs "".
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.PupilLastName
                ' Notification for PupilLastName depends only on ChangePropertyValue's result.
                If ChangePropertyValue(ItemModel.PupilLastName, value, "PupilLastName") Then
                    RaisePropertyChanged("PupilLastName")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("PupilLastName", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label() As String
        Get
            Dim retString = ""
            ' A hook label for "PupilLastName" overrides the "Pupil Last Name" language default.
            If UserGetLabelDsc("PupilLastName", retString) Then
                Return retString
            End If
            Return XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfNullOrDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewData Then
                        ' Hidden in ViewData mode under HideIfNullOrDefault when blank or when no
                        ' model is loaded.
                        If PupilLastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            ' Uses the "LastName" key shared with DebtorLastName_ToolTip.
            Dim templateToolTip = UserDefinedToolTip("LastName")
            If templateToolTip = "" Then Return "Enter LastName"
            Return templateToolTip
        End Get
    End Property

#End Region 'PupilLastName 

#Region "StartDate"

    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim retString = ""
            ' As with EndDate_Formatted, a True hook result supplies the whole display string and
            ' skips the built-in format.
            If UserGetFormattedValue("StartDate", retString) Then
                Return retString
            End If
            ' Same culture-aware day, abbreviated month and two-digit year layout as
            ' EndDate_Formatted; without a model it formats DateTime.MinValue.
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
        End Get
    End Property

    ''' <summary>
    ''' Model Property: StartDate as DateTime
    ''' Maps To DB Column: tblStudy.StartDate 
    ''' StartDate
    ''' </summary>
    <VSEditor("tblStudy", "StartDate")>
    Public Property StartDate() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate converts the sample text using current culture rules to give the designer
                ' a fixed date.
                Return CDate("01-Jan-2000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.StartDate
            Else
                ' DateTime.MinValue marks a missing model and is the value StartDate_Visible
                ' treats as empty.
                Return DateTime.MinValue
            End If
        End Get
        Set(value As DateTime)
            ' As a value type, the date needs no Nothing guard; any assignment with a model
            ' present is marked.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.StartDate
                If ChangePropertyValue(ItemModel.StartDate, value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    ' StartDate_Formatted is raised together with StartDate so formatted display
                    ' bindings refresh when the raw date changes.
                    RaisePropertyChanged("StartDate_Formatted")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("StartDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDate_Label() As String
        Get
            Dim retString = ""
            ' A hook label for "StartDate" wins over the "Start Date" language default.
            If UserGetLabelDsc("StartDate", retString) Then
                Return retString
            End If
            Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
        End Get
    End Property

    Public ReadOnly Property StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfNullOrDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewData Then
                        ' Only DateTime.MinValue counts as unset, hiding the field in ViewData
                        ' mode under HideIfNullOrDefault.
                        If StartDate = DateTime.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StartDate_ToolTip As String
        Get
            ' The tooltip key matches the property name "StartDate".
            Dim templateToolTip = UserDefinedToolTip("StartDate")
            If templateToolTip = "" Then Return "Enter StartDate"
            Return templateToolTip
        End Get
    End Property

#End Region 'StartDate 

#Region "Status"

    ''' <summary>
    ''' Model Property: Status as String
    ''' Maps To DB Column: tblStudyMember.Status 
    ''' </summary>
    <VSEditor("tblStudyMember", "Status", MaxLength:=1)>
    Public Property Status() As String
        Get
            ' Returns a placeholder in design mode even though the column is declared with
            ' MaxLength 1.
            If Bootstrapper.IsDesignMode Then
                Return "(Status Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.Status
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing status is ignored; the one-character MaxLength in the attribute is not
            ' enforced by this setter.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Status
                ' The Status notification fires only when ChangePropertyValue reports a change.
                If ChangePropertyValue(ItemModel.Status, value, "Status") Then
                    RaisePropertyChanged("Status")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("Status", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Status_Label() As String
        Get
            Dim retString = ""
            ' The hook can relabel; otherwise "Status" is looked up with "Status" as its own
            ' default.
            If UserGetLabelDsc("Status", retString) Then
                Return retString
            End If
            Return XperiosLanguage.GetLanguageString("Status", "Status")
        End Get
    End Property

    Public ReadOnly Property Status_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfNullOrDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewData Then
                        ' A blank status hides in ViewData mode under HideIfNullOrDefault.
                        If Status = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_ToolTip As String
        Get
            ' The tooltip key matches the property name "Status".
            Dim templateToolTip = UserDefinedToolTip("Status")
            If templateToolTip = "" Then Return "Enter Status"
            Return templateToolTip
        End Get
    End Property

#End Region 'Status 

#Region "Study"

    ''' <summary>
    ''' Model Property: Study as System.Guid
    ''' Maps To DB Column: tblStudy.Study 
    ''' Study
    ''' </summary>
    <VSEditor("tblStudy", "Study")>
    Public Property Study() As System.Guid
        Get
            ' Design mode returns a fixed parsed Guid so the designer has something to bind to.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.Study
            Else
                ' Nothing returned from a Guid property becomes that type's default value, which
                ' is what callers get when no model is loaded.
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            ' A non-nullable Guid needs no Nothing guard, so every assignment with a model present
            ' is marked.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.Study
                If ChangePropertyValue(ItemModel.Study, value, "Study") Then
                    ' Only the Study notification is raised; Study_Visible does not depend on the
                    ' value.
                    RaisePropertyChanged("Study")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("Study", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Study_Label() As String
        Get
            Dim retString = ""
            ' A hook label for "Study" overrides the "Study" language default.
            If UserGetLabelDsc("Study", retString) Then
                Return retString
            End If
            Return XperiosLanguage.GetLanguageString("Study", "Study")
        End Get
    End Property

    Public ReadOnly Property Study_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Study")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfNullOrDefault
                    ' As a non-nullable key the field is never hidden for lack of a value: both
                    ' branches return True and only AlwaysHide or an unlisted rule hide it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewData Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Study_ToolTip As String
        Get
            ' The tooltip key matches the property name "Study".
            Dim templateToolTip = UserDefinedToolTip("Study")
            If templateToolTip = "" Then Return "Enter Study"
            Return templateToolTip
        End Get
    End Property

#End Region 'Study 

#Region "StudyDsc"

    ''' <summary>
    ''' Model Property: StudyDsc as String
    ''' Maps To DB Column: tblStudy.StudyDsc 
    ''' A short description of the study
    ''' </summary>
    <VSEditor("tblStudy", "StudyDsc", MaxLength:=50)>
    Public Property StudyDsc() As String
        Get
            ' Design mode shows "(StudyDsc Value)" so the description column is recognisable on
            ' the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(StudyDsc Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.StudyDsc
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is dropped before marking; "" clears the description.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.StudyDsc
                ' Only the StudyDsc notification follows a reported change.
                If ChangePropertyValue(ItemModel.StudyDsc, value, "StudyDsc") Then
                    RaisePropertyChanged("StudyDsc")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("StudyDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StudyDsc_Label() As String
        Get
            Dim retString = ""
            If UserGetLabelDsc("StudyDsc", retString) Then
                Return retString
            End If
            ' The language default for this key is "Study", the same text Study_Label falls back
            ' to, so both fields show the same label unless a hook or language entry tells them
            ' apart.
            Return XperiosLanguage.GetLanguageString("StudyDsc", "Study")
        End Get
    End Property

    Public ReadOnly Property StudyDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfNullOrDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewData Then
                        ' A blank description hides in ViewData mode under HideIfNullOrDefault.
                        If StudyDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StudyDsc_ToolTip As String
        Get
            ' The tooltip key matches the property name "StudyDsc".
            Dim templateToolTip = UserDefinedToolTip("StudyDsc")
            If templateToolTip = "" Then Return "Enter StudyDsc"
            Return templateToolTip
        End Get
    End Property

#End Region 'StudyDsc 

#Region "StudyMember"

    ''' <summary>
    ''' Model Property: StudyMember as System.Guid
    ''' Maps To DB Column: tblStudyMember.StudyMember 
    ''' StudyMember
    ''' </summary>
    <VSEditor("tblStudyMember", "StudyMember")>
    Public Property StudyMember() As System.Guid
        Get
            ' Design mode returns the same fixed parsed Guid used by Study and the nullable key
            ' fields.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.StudyMember
            Else
                ' Returning Nothing from a Guid property yields the Guid default when no model is
                ' loaded.
                Return Nothing
            End If
        End Get
        Set(value As System.Guid)
            ' No Nothing guard is needed for a Guid; assignments with a model present always reach
            ' the marking steps.
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.StudyMember
                If ChangePropertyValue(ItemModel.StudyMember, value, "StudyMember") Then
                    ' Only StudyMember is notified, since StudyMember_Visible does not read the
                    ' value.
                    RaisePropertyChanged("StudyMember")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("StudyMember", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StudyMember_Label() As String
        Get
            Dim retString = ""
            ' A hook label for "StudyMember" overrides the "Study Member" language default.
            If UserGetLabelDsc("StudyMember", retString) Then
                Return retString
            End If
            Return XperiosLanguage.GetLanguageString("StudyMember", "Study Member")
        End Get
    End Property

    Public ReadOnly Property StudyMember_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfNullOrDefault
                    ' Both branches return True, so HideIfNullOrDefault never hides this key; only
                    ' AlwaysHide or an unlisted rule do.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewData Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StudyMember_ToolTip As String
        Get
            ' The tooltip key matches the property name "StudyMember".
            Dim templateToolTip = UserDefinedToolTip("StudyMember")
            If templateToolTip = "" Then Return "Enter StudyMember"
            Return templateToolTip
        End Get
    End Property

#End Region 'StudyMember 

#Region "StudyStatus"

    ''' <summary>
    ''' Model Property: StudyStatus as String
    ''' Maps To DB Column: tblStudy.StudyStatus 
    ''' </summary>
    <VSEditor("tblStudy", "StudyStatus", MaxLength:=1)>
    Public Property StudyStatus() As String
        Get
            ' Design mode shows a placeholder even though the attribute declares MaxLength 1.
            If Bootstrapper.IsDesignMode Then
                Return "(StudyStatus Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.StudyStatus
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; the declared one-character MaxLength is not enforced here.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim oldValue = ItemModel.StudyStatus
                ' Only StudyStatus is notified after a reported change.
                If ChangePropertyValue(ItemModel.StudyStatus, value, "StudyStatus") Then
                    RaisePropertyChanged("StudyStatus")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If

                Modified = True
                PropertyModified("StudyStatus", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StudyStatus_Label() As String
        Get
            Dim retString = ""
            ' A hook label for "StudyStatus" overrides the "Study Status" language default.
            If UserGetLabelDsc("StudyStatus", retString) Then
                Return retString
            End If
            Return XperiosLanguage.GetLanguageString("StudyStatus", "Study Status")
        End Get
    End Property

    Public ReadOnly Property StudyStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.HideIfNullOrDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewData Then
                        ' A blank study status hides in ViewData mode under HideIfNullOrDefault.
                        If StudyStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StudyStatus_ToolTip As String
        Get
            ' The tooltip key matches the property name "StudyStatus".
            Dim templateToolTip = UserDefinedToolTip("StudyStatus")
            If templateToolTip = "" Then Return "Enter StudyStatus"
            Return templateToolTip
        End Get
    End Property

#End Region 'StudyStatus 

    'This is here as a convenience to enable you 
    'to get the parent collection's 
    ' ParentUpdateableViewModel as 
    'this item's own property 
    'like the other UpdateableBaseViewModel properties 
    Public ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get
            ' Guards the case where ParentCollection is Nothing, such as an item built in design
            ' mode whose parent was never assigned, instead of letting the member access throw.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    'This is here as a convenience to enable you 
    'to get the parent collection's 
    ' ParentContainerViewModel as 
    'this item's own property
    Public ReadOnly Property ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            ' Same Nothing guard as ParentUpdateableViewModel, forwarding to the collection's
            ' container when one is linked.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Links the item to its collection and runs initialisation; with Attach False the parent
    ''' reference is kept but the item is not put in VmList, and the property setters then leave the
    ''' collection's Modified flag alone.
    ''' </summary>
    Public Sub New(ParentCollection As StudyMember_SelectByContactViewModelCollection, Attach As Boolean)

        ' This is the correct constructor to not add to Parent 

        ' This constructor is only used to add items before the collection 
        ' is added to its parent. Use the AddNewSafe method at all other times. 
        'This is the only constructor except the default used by the Business Rules, Do no change this constructor in a partial class   

        If Not Bootstrapper.IsDesignMode Then
            ' In design mode this block is skipped, so ParentListCollection is not assigned here,
            ' Attached is not set and nothing is added to any list.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                ' The item adds itself to VmList, so callers passing Attach True must not add it
                ' again or it will be listed twice.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If

        ' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar run, so both calls
        ' see the type text and, outside design mode, the parent link already in place.
        Me.ItemTypeDsc = "StudyMember_SelectByContacts"
        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    Public Shared ReadOnly Property StudyMember_SelectByContactViewModel_DesignMode As StudyMember_SelectByContactViewModel
        Get
            ' Outside design mode this runs the full constructor with Attach True, so the new item
            ' is added to the VmList of the fresh collection created here.
            Dim newViewModel = New StudyMember_SelectByContactViewModel(New StudyMember_SelectByContactViewModelCollection, True)
            Dim newModel = New StudyMember_SelectByContactModel()
            ' An empty model is assigned through ItemModelBase after construction, so in design
            ' mode the getters still return their placeholders, and at run time they read the new
            ' model's values.
            newViewModel.ItemModelBase = newModel
            Return newViewModel
        End Get
    End Property
End Class
