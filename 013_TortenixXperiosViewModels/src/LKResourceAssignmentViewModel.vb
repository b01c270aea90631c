' Presents one resource-assignment record to bound views as read-only values, most of them paired
' with a _Label and a _Visible property, and the dates also with a _Formatted string. The record
' is kept in the inherited LKBaseModel slot. It arrives either through the
' LKResourceAssignmentModel setter or through EnsureItemLoadedAsync, which fetches it with
' ResourceAssignmentProxy only when no record is held yet. Every value getter returns fixed
' literals while Bootstrapper.IsDesignMode is set or no record is loaded, and otherwise reads the
' matching model member. Labels, formatting and visibility first ask the inherited User* hooks and
' then fall back to XperiosLanguage text, a culture-aware date pattern, or a test that the value
' is present.
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' View model for a single assignment record. It holds no fields of its own: all state sits in the
''' base class's LKBaseModel, so swapping the model changes every derived property at once.
''' </summary>
Public Class LKResourceAssignmentViewModel
    Inherits LKBaseViewModel
    Implements ILKResourceAssignmentViewModel
    ''' <summary>
    ''' Typed access to the record; both accessors go through the base slot, so this property and
    ''' LKBaseModel always refer to the same object.
    ''' </summary>
    Public Property LKResourceAssignmentModel As LKResourceAssignmentModel Implements ILKResourceAssignmentViewModel.LKResourceAssignmentModel
        Get
            ' Returns whatever the base slot holds, which is Nothing until a record is assigned or
            ' loaded; every getter below tests for that case.
            Return Me.LKBaseModel
        End Get
        Set(ByVal value As LKResourceAssignmentModel)
            ' Store first, then notify, so that handlers reacting to the notification read the new
            ' record rather than the old one.
            Me.LKBaseModel = value
            ' Only this one property name is raised here, even though the new record changes the
            ' result of every value, label-dependent and visibility property below.
            Me.RaisePropertyChanged("LKResourceAssignmentModel")
        End Set
    End Property

    ''' <summary>
    ''' Identity of the loaded record. With no record, or in design mode, it returns a Guid parsed
    ''' from a fixed literal instead of touching the missing model.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' This design-mode-or-no-model guard recurs in every value getter; it is what lets the
            ' _Visible and _Formatted properties call the getters without a loaded record.
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.LKResourceAssignmentModel.ID
        End Get
    End Property

#Region "Properties ResourceAssignment_"
    ''' <summary>
    ''' Caption for the record as a whole. Like every _Label property here, it asks the base hook
    ''' UserGetLabelDsc first and uses the language lookup only when the hook declines.
    ''' </summary>
    Public ReadOnly Property ResourceAssignment_Label As String
        Get
            Dim Label As String = ""
            ' When the hook returns True, whatever it left in Label is returned unchanged. On
            ' False the key and a readable default text go to XperiosLanguage.GetLanguageString.
            If Me.UserGetLabelDsc("ResourceAssignment", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ResourceAssignment", "Resource Assignment")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Maps the base hook's verdict to a Boolean. Hide gives False, Show gives True, Notspecified
    ''' gives True here, and any other enum value gives False.
    ''' </summary>
    Public ReadOnly Property ResourceAssignment_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceAssignment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' There is no single value to test for the record itself, so an unspecified
                ' verdict simply shows it; field-level _Visible properties below add a presence
                ' test instead.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any verdict outside the three named cases hides the element rather than showing
                ' it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties DateAssigned"
    ''' <summary>
    ''' Assigned date as a non-nullable Date. The design-mode and no-model branch returns a string
    ''' literal, which VB converts to Date on return.
    ''' </summary>
    Public ReadOnly Property DateAssigned As Date Implements ILKResourceAssignmentViewModel.DateAssigned
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return "01-Jan-2000"
            End If
            Return Me.LKResourceAssignmentModel.DateAssigned
        End Get
    End Property
    ''' <summary>
    ''' Display text for DateAssigned: a user-supplied format if the hook gives one, otherwise the
    ''' date in a fixed pattern.
    ''' </summary>
    Public ReadOnly Property DateAssigned_Formatted As String
        Get
            Dim Formatted As String = ""
            ' The hook UserGetFormattedValue is consulted first; only a False result makes this
            ' property build the text itself.
            If Me.UserGetFormattedValue("DateAssigned", Formatted) = False Then
                ' The pattern gives a two-digit day, the abbreviated month name and a two-digit
                ' year, separated by hyphens. Month names come from the current UI culture, so
                ' they change with the user's language.
                Formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateAssigned)
            End If
            Return Formatted
        End Get
    End Property
    ''' <summary>
    ''' Same hook-then-language fallback as the other labels, keyed by the field name
    ''' "DateAssigned".
    ''' </summary>
    Public ReadOnly Property DateAssigned_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("DateAssigned", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("DateAssigned", "Date Assigned")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the assigned date. Under Notspecified it is shown only when a real date is
    ''' set.
    ''' </summary>
    Public ReadOnly Property DateAssigned_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DateAssigned")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In VB, comparing a Date with Nothing tests against the type's default value
                    ' (midnight, 1 Jan 0001), so only a date left at that default hides the field.
                    If Me.DateAssigned = Nothing Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties DateProvided"
    ''' <summary>
    ''' Nullable provided date. A missing model value yields Nothing so that the _Formatted and
    ''' _Visible properties can test HasValue.
    ''' </summary>
    Public ReadOnly Property DateProvided As Date? Implements ILKResourceAssignmentViewModel.DateProvided
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                ' In design mode the string literal is converted to a date, so design-time views
                ' see a value and the field counts as present.
                Return "01-Jan-2000"
            End If
            ' Passes on the model's empty value as Nothing rather than a default date, keeping
            ' "not provided" distinct from any real date.
            If Me.LKResourceAssignmentModel Is Nothing OrElse Me.LKResourceAssignmentModel.DateProvided.HasValue = False Then
                Return Nothing
            End If
            Return Me.LKResourceAssignmentModel.DateProvided
        End Get
    End Property
    ''' <summary>
    ''' Display text for DateProvided, or an empty string when there is no date and the hook
    ''' supplies nothing.
    ''' </summary>
    Public ReadOnly Property DateProvided_Formatted As String
        Get
            Dim Formatted As String = ""
            If Me.UserGetFormattedValue("DateProvided", Formatted) = False Then
                ' Without this HasValue test the formatting would run on an empty value. With it,
                ' Formatted stays at its initial empty string.
                If Me.DateProvided.HasValue = True Then
                    Formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateProvided)
                End If
            End If
            Return Formatted
        End Get
    End Property
    ''' <summary>
    ''' Label for the provided date, keyed "DateProvided", hook first and language text second.
    ''' </summary>
    Public ReadOnly Property DateProvided_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("DateProvided", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("DateProvided", "Date Provided")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the provided date, using the same verdict mapping as above.
    ''' </summary>
    Public ReadOnly Property DateProvided_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DateProvided")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified an absent date hides the field. A present one shows it,
                    ' and that includes the converted literal in design mode.
                    If Me.DateProvided.HasValue = False Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties DateReturnDue"
    ''' <summary>
    ''' Nullable return-due date, built the same way as DateProvided: design-mode literal, Nothing
    ''' when the model has no value, otherwise the model's date.
    ''' </summary>
    Public ReadOnly Property DateReturnDue As Date? Implements ILKResourceAssignmentViewModel.DateReturnDue
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return "01-Jan-2000"
            End If
            ' The model's HasValue decides between returning Nothing and the stored date.
            If Me.LKResourceAssignmentModel Is Nothing OrElse Me.LKResourceAssignmentModel.DateReturnDue.HasValue = False Then
                Return Nothing
            End If
            Return Me.LKResourceAssignmentModel.DateReturnDue
        End Get
    End Property
    ''' <summary>
    ''' Text for the return-due date. It is empty when there is no due date and the hook leaves the
    ''' text to this property.
    ''' </summary>
    Public ReadOnly Property DateReturnDue_Formatted As String
        Get
            Dim Formatted As String = ""
            If Me.UserGetFormattedValue("DateReturnDue", Formatted) = False Then
                If Me.DateReturnDue.HasValue = True Then
                    ' Same day-month-year pattern and UI culture as the other date fields, so all
                    ' dates on a view read alike.
                    Formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateReturnDue)
                End If
            End If
            Return Formatted
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "DateReturnDue" with its readable fallback text.
    ''' </summary>
    Public ReadOnly Property DateReturnDue_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("DateReturnDue", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("DateReturnDue", "Date Return Due")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the due date. Hide and Show win outright, and under Notspecified the field
    ''' appears only when a due date exists.
    ''' </summary>
    Public ReadOnly Property DateReturnDue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DateReturnDue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.DateReturnDue.HasValue = False Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties DateReturned"
    ''' <summary>
    ''' Nullable returned date. Nothing means the model holds no return date, and design mode again
    ''' yields the converted literal.
    ''' </summary>
    Public ReadOnly Property DateReturned As Date? Implements ILKResourceAssignmentViewModel.DateReturned
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return "01-Jan-2000"
            End If
            ' Empty model values come back as Nothing, which makes DateReturned_Formatted return
            ' an empty string and DateReturned_Visible return False under Notspecified.
            If Me.LKResourceAssignmentModel Is Nothing OrElse Me.LKResourceAssignmentModel.DateReturned.HasValue = False Then
                Return Nothing
            End If
            Return Me.LKResourceAssignmentModel.DateReturned
        End Get
    End Property
    ''' <summary>
    ''' Formatted returned date. The hook takes precedence, then the fixed pattern is applied, but
    ''' only when a value exists.
    ''' </summary>
    Public ReadOnly Property DateReturned_Formatted As String
        Get
            Dim Formatted As String = ""
            If Me.UserGetFormattedValue("DateReturned", Formatted) = False Then
                If Me.DateReturned.HasValue = True Then
                    Formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateReturned)
                End If
            End If
            Return Formatted
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "DateReturned".
    ''' </summary>
    Public ReadOnly Property DateReturned_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("DateReturned", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("DateReturned", "Date Returned")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the returned date. When the verdict is Notspecified, a missing return date
    ''' hides the field.
    ''' </summary>
    Public ReadOnly Property DateReturned_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DateReturned")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.DateReturned.HasValue = False Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties PupilID"
    ''' <summary>
    ''' Nullable pupil reference. In design mode or with no record it returns a Guid parsed from a
    ''' literal, so HasValue is True there.
    ''' </summary>
    Public ReadOnly Property PupilID As Guid? Implements ILKResourceAssignmentViewModel.PupilID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' An empty model value is passed on as Nothing, which PupilID_Visible relies on.
            If Me.LKResourceAssignmentModel Is Nothing OrElse Me.LKResourceAssignmentModel.PupilID.HasValue = False Then
                Return Nothing
            End If
            Return Me.LKResourceAssignmentModel.PupilID
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "PupilID", hook first, language lookup second.
    ''' </summary>
    Public ReadOnly Property PupilID_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the pupil reference: Hide and Show decide outright, and an unspecified
    ''' verdict shows it only when a pupil is linked.
    ''' </summary>
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.PupilID.HasValue = False Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties HireID"
    ''' <summary>
    ''' Nullable hire reference, following the same pattern as PupilID: a literal Guid in design
    ''' mode or with no record, Nothing when the model has none, otherwise the model's value.
    ''' </summary>
    Public ReadOnly Property HireID As Guid? Implements ILKResourceAssignmentViewModel.HireID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If Me.LKResourceAssignmentModel Is Nothing OrElse Me.LKResourceAssignmentModel.HireID.HasValue = False Then
                Return Nothing
            End If
            Return Me.LKResourceAssignmentModel.HireID
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "HireID".
    ''' </summary>
    Public ReadOnly Property HireID_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("HireID", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the hire reference. Under Notspecified it is shown only when HireID has a
    ''' value.
    ''' </summary>
    Public ReadOnly Property HireID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.HireID.HasValue = False Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties ResourceID"
    ''' <summary>
    ''' Non-nullable resource reference read directly from the model. The fallback is a Guid parsed
    ''' from a literal.
    ''' </summary>
    Public ReadOnly Property ResourceID As Guid Implements ILKResourceAssignmentViewModel.ResourceID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.LKResourceAssignmentModel.ResourceID
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "ResourceID".
    ''' </summary>
    Public ReadOnly Property ResourceID_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("ResourceID", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ResourceID", "Resource ID")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the resource reference.
    ''' </summary>
    Public ReadOnly Property ResourceID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Because ResourceID is not nullable, there is no presence test, and an
                ' unspecified verdict always shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties FirstName"
    ''' <summary>
    ''' First name from the model, or a fixed text literal in design mode or with no record.
    ''' </summary>
    Public ReadOnly Property FirstName As String Implements ILKResourceAssignmentViewModel.FirstName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return "(FirstName Value)"
            End If
            Return Me.LKResourceAssignmentModel.FirstName
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "FirstName".
    ''' </summary>
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("FirstName", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the first name.
    ''' </summary>
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB's = on strings treats Nothing and "" as equal, so a missing name and an
                    ' empty name both hide the field under Notspecified.
                    If Me.FirstName = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties LastName"
    ''' <summary>
    ''' Last name from the model, with its own design-mode literal.
    ''' </summary>
    Public ReadOnly Property LastName As String Implements ILKResourceAssignmentViewModel.LastName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return "(LastName Value)"
            End If
            Return Me.LKResourceAssignmentModel.LastName
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "LastName".
    ''' </summary>
    Public ReadOnly Property LastName_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("LastName", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the last name. Under Notspecified it is hidden when the name is Nothing or
    ''' empty, following the same string rule as FirstName.
    ''' </summary>
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.LastName = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties BlockAllCommunication"
    ''' <summary>
    ''' Flag read from the model member's Value. In design mode or with no record it is False.
    ''' </summary>
    Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKResourceAssignmentViewModel.BlockAllCommunication
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return False
            End If
            Return Me.LKResourceAssignmentModel.BlockAllCommunication.Value
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "BlockAllCommunication".
    ''' </summary>
    Public ReadOnly Property BlockAllCommunication_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("BlockAllCommunication", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the flag. A Boolean is always present, so Notspecified always shows it, even
    ''' when the flag is False.
    ''' </summary>
    Public ReadOnly Property BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties Individual"
    ''' <summary>
    ''' Flag read from the model's Individual member through Value, False in design mode or with no
    ''' record.
    ''' </summary>
    Public ReadOnly Property Individual As Boolean Implements ILKResourceAssignmentViewModel.Individual
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return False
            End If
            Return Me.LKResourceAssignmentModel.Individual.Value
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "Individual". The fallback text is the same word as the key.
    ''' </summary>
    Public ReadOnly Property Individual_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("Individual", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the Individual flag. As with the other Booleans, an unspecified verdict shows
    ''' it whatever its value.
    ''' </summary>
    Public ReadOnly Property Individual_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties DebtorFirstName"
    ''' <summary>
    ''' Debtor's first name from the model's Debtor-prefixed member. It shares its design-mode text
    ''' literal with FirstName, so both fields look the same at design time.
    ''' </summary>
    Public ReadOnly Property DebtorFirstName As String Implements ILKResourceAssignmentViewModel.DebtorFirstName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return "(FirstName Value)"
            End If
            Return Me.LKResourceAssignmentModel.DebtorFirstName
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "DebtorFirstName".
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("DebtorFirstName", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the debtor's first name. Under Notspecified a Nothing or empty string hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.DebtorFirstName = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties DebtorLastName"
    ''' <summary>
    ''' Debtor's last name from the model. Its design-mode text literal is the same as LastName's.
    ''' </summary>
    Public ReadOnly Property DebtorLastName As String Implements ILKResourceAssignmentViewModel.DebtorLastName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return "(LastName Value)"
            End If
            Return Me.LKResourceAssignmentModel.DebtorLastName
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "DebtorLastName".
    ''' </summary>
    Public ReadOnly Property DebtorLastName_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("DebtorLastName", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the debtor's last name, using the same empty-string rule as the other text
    ''' fields.
    ''' </summary>
    Public ReadOnly Property DebtorLastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.DebtorLastName = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties DebtorContactName"
    ''' <summary>
    ''' Debtor contact name from the model, with a fixed literal in design mode or with no record.
    ''' </summary>
    Public ReadOnly Property DebtorContactName As String Implements ILKResourceAssignmentViewModel.DebtorContactName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return "(ContactName Value)"
            End If
            Return Me.LKResourceAssignmentModel.DebtorContactName
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "DebtorContactName".
    ''' </summary>
    Public ReadOnly Property DebtorContactName_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("DebtorContactName", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the contact name. An unspecified verdict shows it only when the name is
    ''' non-empty.
    ''' </summary>
    Public ReadOnly Property DebtorContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.DebtorContactName = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties DebtorBlockAllCommunication"
    ''' <summary>
    ''' Debtor flag read through the model member's Value, False in design mode or with no record.
    ''' </summary>
    Public ReadOnly Property DebtorBlockAllCommunication As Boolean Implements ILKResourceAssignmentViewModel.DebtorBlockAllCommunication
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return False
            End If
            Return Me.LKResourceAssignmentModel.DebtorBlockAllCommunication.Value
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "DebtorBlockAllCommunication".
    ''' </summary>
    Public ReadOnly Property DebtorBlockAllCommunication_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("DebtorBlockAllCommunication", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("DebtorBlockAllCommunication", "Debtor Block All Communication")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the debtor flag. Like the other Boolean fields, Notspecified always shows it.
    ''' </summary>
    Public ReadOnly Property DebtorBlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DebtorBlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties ResourceDsc"
    ''' <summary>
    ''' Resource description text from the model.
    ''' </summary>
    Public ReadOnly Property ResourceDsc As String Implements ILKResourceAssignmentViewModel.ResourceDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return "(ResourceDsc Value)"
            End If
            Return Me.LKResourceAssignmentModel.ResourceDsc
        End Get
    End Property
    ''' <summary>
    ''' Label for the description. The language key is "ResourceDsc", while the fallback text is the
    ''' shorter word "Resource".
    ''' </summary>
    Public ReadOnly Property ResourceDsc_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("ResourceDsc", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the description. Under Notspecified it is hidden when the text is Nothing or
    ''' empty.
    ''' </summary>
    Public ReadOnly Property ResourceDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ResourceDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties RefID"
    ''' <summary>
    ''' Reference text from the model, with a fixed literal in design mode or with no record.
    ''' </summary>
    Public ReadOnly Property RefID As String Implements ILKResourceAssignmentViewModel.RefID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return "(RefID Value)"
            End If
            Return Me.LKResourceAssignmentModel.RefID
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "RefID".
    ''' </summary>
    Public ReadOnly Property RefID_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("RefID", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("RefID", "Ref ID")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the reference text, which is shown under Notspecified only when it is
    ''' non-empty.
    ''' </summary>
    Public ReadOnly Property RefID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RefID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.RefID = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties ResourceGroupDsc"
    ''' <summary>
    ''' Resource group description from the model.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc As String Implements ILKResourceAssignmentViewModel.ResourceGroupDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return "(ResourceGroupDsc Value)"
            End If
            Return Me.LKResourceAssignmentModel.ResourceGroupDsc
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "ResourceGroupDsc". The fallback text drops the Dsc suffix.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("ResourceGroupDsc", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the group description. An unspecified verdict depends on the text being
    ''' non-empty.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ResourceGroupDsc = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties ResourceCategoryType"
    ''' <summary>
    ''' Category type text from the model.
    ''' </summary>
    Public ReadOnly Property ResourceCategoryType As String Implements ILKResourceAssignmentViewModel.ResourceCategoryType
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return "(ResourceCategoryType Value)"
            End If
            Return Me.LKResourceAssignmentModel.ResourceCategoryType
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "ResourceCategoryType".
    ''' </summary>
    Public ReadOnly Property ResourceCategoryType_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("ResourceCategoryType", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the category type, using the same empty-string rule as the other text fields.
    ''' </summary>
    Public ReadOnly Property ResourceCategoryType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ResourceCategoryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ResourceCategoryType = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties TeacherFirstName"
    ''' <summary>
    ''' Teacher's first name from the model, with a fixed literal in design mode or with no record.
    ''' </summary>
    Public ReadOnly Property TeacherFirstName As String Implements ILKResourceAssignmentViewModel.TeacherFirstName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return "(TeacherFirstName Value)"
            End If
            Return Me.LKResourceAssignmentModel.TeacherFirstName
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "TeacherFirstName".
    ''' </summary>
    Public ReadOnly Property TeacherFirstName_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("TeacherFirstName", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the teacher's first name. Under Notspecified a Nothing or empty value hides
    ''' it.
    ''' </summary>
    Public ReadOnly Property TeacherFirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.TeacherFirstName = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties TeacherLastName"
    ''' <summary>
    ''' Teacher's last name from the model.
    ''' </summary>
    Public ReadOnly Property TeacherLastName As String Implements ILKResourceAssignmentViewModel.TeacherLastName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return "(TeacherLastName Value)"
            End If
            Return Me.LKResourceAssignmentModel.TeacherLastName
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "TeacherLastName".
    ''' </summary>
    Public ReadOnly Property TeacherLastName_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("TeacherLastName", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the teacher's last name, following the same rules as the first name.
    ''' </summary>
    Public ReadOnly Property TeacherLastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.TeacherLastName = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties SchoolName"
    ''' <summary>
    ''' School name from the model, with a fixed literal in design mode or with no record.
    ''' </summary>
    Public ReadOnly Property SchoolName As String Implements ILKResourceAssignmentViewModel.SchoolName
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return "(SchoolName Value)"
            End If
            Return Me.LKResourceAssignmentModel.SchoolName
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "SchoolName".
    ''' </summary>
    Public ReadOnly Property SchoolName_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("SchoolName", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the school name. It is shown under Notspecified only when the name is
    ''' non-empty.
    ''' </summary>
    Public ReadOnly Property SchoolName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.SchoolName = "" Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties IsTeacher"
    ''' <summary>
    ''' Integer marker read from the model. Design mode or no record returns 1, so design-time views
    ''' treat the marker as set.
    ''' </summary>
    Public ReadOnly Property IsTeacher As Integer Implements ILKResourceAssignmentViewModel.IsTeacher
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return 1
            End If
            Return Me.LKResourceAssignmentModel.IsTeacher
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "IsTeacher".
    ''' </summary>
    Public ReadOnly Property IsTeacher_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("IsTeacher", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("IsTeacher", "Is Teacher")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the marker: Hide and Show decide outright, and Notspecified depends on the
    ''' number.
    ''' </summary>
    Public ReadOnly Property IsTeacher_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IsTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only zero hides the field. For example, a model value of 0 under
                    ' Notspecified gives False, while 1, or any other non-zero value including
                    ' negatives, gives True.
                    If Me.IsTeacher = 0 Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties IsSchool"
    ''' <summary>
    ''' Integer marker from the model's IsSchool member, or 1 in design mode or with no record.
    ''' </summary>
    Public ReadOnly Property IsSchool As Integer Implements ILKResourceAssignmentViewModel.IsSchool
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return 1
            End If
            Return Me.LKResourceAssignmentModel.IsSchool
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "IsSchool".
    ''' </summary>
    Public ReadOnly Property IsSchool_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("IsSchool", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("IsSchool", "Is School")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for IsSchool, using the same zero-hides rule as IsTeacher.
    ''' </summary>
    Public ReadOnly Property IsSchool_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IsSchool")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With an unspecified verdict, a value of 0 hides the field and anything else
                    ' shows it.
                    If Me.IsSchool = 0 Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "Properties IsHire"
    ''' <summary>
    ''' Integer marker from the model's IsHire member, or 1 in design mode or with no record.
    ''' </summary>
    Public ReadOnly Property IsHire As Integer Implements ILKResourceAssignmentViewModel.IsHire
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKResourceAssignmentModel Is Nothing Then
                Return 1
            End If
            Return Me.LKResourceAssignmentModel.IsHire
        End Get
    End Property
    ''' <summary>
    ''' Label keyed "IsHire".
    ''' </summary>
    Public ReadOnly Property IsHire_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("IsHire", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("IsHire", "Is Hire")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility for IsHire, following the pattern of the other integer markers.
    ''' </summary>
    Public ReadOnly Property IsHire_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IsHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero hides the field under Notspecified, and any non-zero value shows it.
                    If Me.IsHire = 0 Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Overrides the base display name by returning the inherited GetDisplayName result, with
    ''' nothing added here.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return Me.GetDisplayName
        End Get
    End Property

    ''' <summary>
    ''' Loads the record for ID only when none is held yet. If a record is already present, ID is
    ''' not looked at and no server call is made.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As System.Threading.Tasks.Task(Of ServerReplyContext)
        ' Any non-Nothing model, whatever its own ID, short-circuits the fetch.
        If Me.LKResourceAssignmentModel Is Nothing Then
            ' The proxy's lookup is awaited, so the caller resumes only after the server replies.
            Dim Reply = Await New ResourceAssignmentProxy().ResourceAssignmentLookupItemAsync(ID)
            ' On failure the reply is converted and returned, and the model is left as it was, so
            ' every getter keeps returning its no-record values.
            If Reply.Success = False Then
                Return Reply.ToServerReplyContext
            End If
            ' Assigning through the property, rather than the base slot, raises the change
            ' notification for the newly loaded record.
            Me.LKResourceAssignmentModel = Reply.Model
        End If
        ' Both the already-loaded path and the successful-fetch path end here with a freshly
        ' constructed ServerReplyContext.
        Return New ServerReplyContext
    End Function

End Class
