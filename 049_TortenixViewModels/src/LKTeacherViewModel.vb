' Presents one teacher lookup record to a bound view as read-only properties, each of which falls
' back to a fixed placeholder in design mode or before a record is loaded. GetItem is the loading
' path. It asks a TeacherProxy for the record and, only on a successful reply, stores it in
' LKTeacherModel, which is the one piece of state every value property reads. For each field, the
' _Label property asks UserGetLabelDsc first and the language table second. The _Visible property
' maps the result of UserCodeCheckVisibility to a Boolean, testing the value property in the
' Dynamic case, and the _Formatted properties turn dates and the contract code into text unless
' UserGetFormattedValue supplies it. DisplayName and AbbrvDsc build a name and initials from the
' model through GetDisplayName and GetAbbrv, which read the model directly instead of going
' through the value properties.
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Zendevio.Models

''' <summary>
''' View model for one teacher lookup record. Each field of LKTeacherModel has a value property, a
''' _Label property and a _Visible property. Dates and ContractBasis also have a _Formatted
''' property. Value properties read the model, except in design mode or while LKTeacherModel is
''' Nothing, when they return placeholders.
''' </summary>
Public Class LKTeacherViewModel
	Inherits LKBaseViewModel
	Implements ILKTeacherViewModel

	''' <summary>
	''' Leaves LKTeacherModel as Nothing. Every value property returns its placeholder until GetItem
	''' succeeds or a caller sets the model.
	''' </summary>
	Public Sub New()

	End Sub

    ''' <summary>
    ''' Set by GetItem on success, or directly by a caller. It may be Nothing, and every value
    ''' property checks for that before reading it.
    ''' </summary>
    Public Property LKTeacherModel As LKTeacherModel Implements ILKTeacherViewModel.LKTeacherModel

    ''' <summary>
    ''' Overrides the base ID. In design mode or with no model it returns a fixed parsed Guid
    ''' instead of reading the model.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested before the model, so a designer that has set LKTeacherModel
            ' still gets the fixed Guid, not the record's key. The Guid is parsed again on every
            ' read and is never stored. Every value property below uses this same two-part test,
            ' with design mode taking the placeholder branch whether or not a model is present.
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Because this property overrides the base ID, base-class code that reads ID gets
                ' this value. Once a record is loaded, that is the loaded record's own key, and it
                ' changes as soon as GetItem stores a different model.
                Return LKTeacherModel.ID
            End If

        End Get
    End Property
    ''' <summary>
    ''' The TeacherID key has a label and a visibility property but no value property in this class.
    ''' Its Dynamic case below therefore has no value to test and simply shows.
    ''' </summary>
    Public ReadOnly Property TeacherID_Label As String
        Get
            ' When UserGetLabelDsc returns True, the label is whatever vLabel holds after the
            ' call. An override that returns True without giving any text produces an empty label,
            ' not the fallback text.
            Dim vLabel As String = ""
            ' A label from UserGetLabelDsc wins when it returns True. Otherwise the language table
            ' is asked for the field key, with the English text as the default. Every _Label
            ' property below keeps this order.
            If Not UserGetLabelDsc("TeacherID", vLabel) Then
                ' The same key string is passed to UserGetLabelDsc above and to
                ' UserCodeCheckVisibility below. Renaming it in one place but not the others would
                ' split this field's label override, its translation lookup and its visibility
                ' rule across different keys.
                vLabel = Language.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return vLabel
        End Get
    End Property
    ''' <summary>
    ''' Nothing is cached here. UserCodeCheckVisibility is asked again on every read, so a changed
    ''' rule takes effect the next time a binding reads this property.
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            ' False hides, True shows and any unlisted result hides. Dynamic shows here with no
            ' value test. The other _Visible properties keep this mapping and differ only in the
            ' Dynamic case.
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The placeholder appears in the view whenever no record is loaded. A blank surname field
    ''' therefore means a loaded record whose LastName is empty or Nothing, not a missing record.
    ''' </summary>
    Public ReadOnly Property LastName As String Implements ILKTeacherViewModel.LastName
        Get
            ' The placeholder in brackets is returned with no model even outside design mode. A
            ' view that binds before GetItem completes therefore shows placeholder text, not an
            ' empty field.
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(LastName Value)"
            Else
                ' The model's string is returned unchanged, with no trimming and no default value,
                ' so a Nothing surname reaches the view as Nothing. Every string field below
                ' passes its value through in the same way.
                Return LKTeacherModel.LastName
            End If

        End Get
    End Property
    ''' <summary>
    ''' Only the fallback text has the space between the words. Both lookups use the key written
    ''' without a space, so an override or translation must be registered under "LastName".
    ''' </summary>
    Public ReadOnly Property LastName_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("LastName", vLabel) Then
                vLabel = Language.GetLanguageString("LastName", "Last Name")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            ' For this field Dynamic depends on the value. That differs from TeacherID and from
            ' the Boolean fields, where Dynamic always shows.
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    ' VB's = treats Nothing as equal to "". So Dynamic hides the field when the
                    ' value is Nothing and when it is empty. With no model the value is the
                    ' placeholder text, so the field shows.
                    If LastName = "" Then
                        ' A surname made of one space is not equal to "" under =, so text of
                        ' spaces only still shows. Only Nothing and "" reach this Return False.
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Being Date?, the value can carry Nothing to the view when the record has no start date.
    ''' Every date field below has this same shape: the placeholder date with no model, and the
    ''' model's value otherwise.
    ''' </summary>
    Public ReadOnly Property DateStarted As Date? Implements ILKTeacherViewModel.DateStarted
        Get
            ' A designer that has loaded a real record still takes this branch, so in design mode
            ' every date field shows the same placeholder date, not the record's dates.
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                ' The string literal is converted to Date implicitly using the current culture's
                ' date parsing. Design mode and an unloaded record both get a non-null date, so
                ' Dynamic visibility shows the field and _Formatted prints it.
                Return "01-Jan-2000"
            Else
                ' A Nothing date in the model is passed on as Nothing. The _Formatted property
                ' turns that into "", and Dynamic visibility hides it.
                If LKTeacherModel.DateStarted IsNot Nothing Then
                    ' This branch and the Else branch both pass on the model's Date? unchanged: a
                    ' set date here, Nothing there.
                    Return LKTeacherModel.DateStarted
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property DateStarted_Formatted As String
        Get
            ' FormattedText starts empty, and that empty string is the result when no override
            ' applies and DateStarted is Nothing.
            Dim FormattedText As String = ""
            ' When UserGetFormattedValue returns True, FormattedText is returned as it stands
            ' after the call and the built-in format is skipped, even if that text is empty.
            If Not UserGetFormattedValue("DateStarted", FormattedText) Then
                ' This reads the view-model property rather than the model. The design-mode and
                ' no-record branches of DateStarted therefore decide what gets formatted here.
                If DateStarted IsNot Nothing Then
                    ' Formats with CurrentUICulture, not CurrentCulture, so the month abbreviation
                    ' follows the interface language. The pattern gives a two-digit day, the
                    ' abbreviated month and a two-digit year, joined by hyphens. String.Format
                    ' receives the boxed Date, not the Nullable wrapper, so the pattern applies to
                    ' it.
                    FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateStarted)
                End If
            End If
            Return FormattedText
        End Get
    End Property
    Public ReadOnly Property DateStarted_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("DateStarted", vLabel) Then
                vLabel = Language.GetLanguageString("DateStarted", "Date Started")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property DateStarted_Visible As Boolean
        Get
            ' Each date field's visibility rule uses its own key. A rule can hide DateStarted
            ' while DateFinished stays visible.
            Select Case UserCodeCheckVisibility("DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    ' Dynamic hides only a missing date. Any real date, however early, shows.
                    If DateStarted Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same handling as DateStarted. The two dates are independent: nothing here checks that the
    ''' finish date falls after the start date, or that a finish date comes with a start date at
    ''' all.
    ''' </summary>
    Public ReadOnly Property DateFinished As Date? Implements ILKTeacherViewModel.DateFinished
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                If LKTeacherModel.DateFinished IsNot Nothing Then
                    Return LKTeacherModel.DateFinished
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property DateFinished_Formatted As String
        Get
            Dim FormattedText As String = ""
            ' The override key is "DateFinished". An override given for DateStarted leaves this
            ' text on the built-in format.
            If Not UserGetFormattedValue("DateFinished", FormattedText) Then
                If DateFinished IsNot Nothing Then
                    ' With an English UI culture, day 5 of March prints as "05-Mar-" followed by
                    ' the last two digits of the year. Dates exactly a hundred years apart
                    ' therefore print the same text.
                    FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateFinished)
                End If
            End If
            Return FormattedText
        End Get
    End Property
    Public ReadOnly Property DateFinished_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("DateFinished", vLabel) Then
                vLabel = Language.GetLanguageString("DateFinished", "Date Finished")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property DateFinished_Visible As Boolean
        Get
            ' The Dynamic test below reads DateFinished and not the model, so it agrees with what
            ' the view shows. The placeholder date used in design mode counts as a date that is
            ' present.
            Select Case UserCodeCheckVisibility("DateFinished")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If DateFinished Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each string field's placeholder is its own name in brackets followed by the word Value.
    ''' Design-time text therefore shows which field a control is bound to.
    ''' </summary>
    Public ReadOnly Property PayReference As String Implements ILKTeacherViewModel.PayReference
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(PayReference Value)"
            Else
                Return LKTeacherModel.PayReference
            End If

        End Get
    End Property
    Public ReadOnly Property PayReference_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("PayReference", vLabel) Then
                vLabel = Language.GetLanguageString("PayReference", "Pay Reference")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property PayReference_Visible As Boolean
        Get
            ' The visibility key is the same string as the label key, so one field name governs
            ' both the label text and whether the field appears.
            Select Case UserCodeCheckVisibility("PayReference")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    ' Under Dynamic, a designer sees this field because the placeholder text is
                    ' non-empty. A loaded record with an empty reference hides it, so a design
                    ' surface can show fields that a live record would hide.
                    If PayReference = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ContractBasis is a plain Integer, not a nullable one, so it has no missing state. An
    ''' unloaded record and a loaded record with code 0 look the same through this property.
    ''' </summary>
    Public ReadOnly Property ContractBasis As Integer Implements ILKTeacherViewModel.ContractBasis
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                ' Returns 0 with no model, which ContractBasis_Formatted shows as "Claims" and
                ' Dynamic visibility hides.
                Return 0
            Else
                ' The model's Integer passes through with no range check. A code such as 5 formats
                ' as "", yet Dynamic still shows the field, because only 0 counts as absent.
                Return LKTeacherModel.ContractBasis
            End If
        End Get
    End Property
    Public ReadOnly Property ContractBasis_Formatted As String
        Get
            Dim FormattedText As String = ""
            ' An override for the "ContractBasis" key replaces the whole mapping below, including
            ' the text for code 0.
            If Not UserGetFormattedValue("ContractBasis", FormattedText) Then
                ' Codes 0, 1 and 2 map to fixed English texts that do not go through Language. Any
                ' other code gives "".
                Select Case ContractBasis
                    Case 0
                        FormattedText = "Claims"
                    Case 1
                        FormattedText = "Contract"
                    Case 2
                        FormattedText = "Sub Contract"
                    Case Else
                        FormattedText = ""
                End Select
            End If
            Return FormattedText
        End Get
    End Property
    Public ReadOnly Property ContractBasis_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("ContractBasis", vLabel) Then
                vLabel = Language.GetLanguageString("ContractBasis", "Contract Basis")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ContractBasis_Visible As Boolean
        Get
            ' Visibility tests the numeric code, not the formatted text. An override in
            ' UserGetFormattedValue therefore has no effect on whether Dynamic shows the field.
            Select Case UserCodeCheckVisibility("ContractBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    ' Dynamic hides code 0 even though it formats as "Claims". A record on that
                    ' basis shows only when visibility is True.
                    If ContractBasis = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property QualifiedTeacher As Boolean Implements ILKTeacherViewModel.QualifiedTeacher
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                ' Boolean fields return False with no model. Their Dynamic visibility always
                ' shows, because a Boolean has no empty state.
                Return False
            Else
                ' The model's value is returned with no Nothing test, unlike the Date? and Guid?
                ' fields. An unloaded record and a loaded False both read as False.
                Return LKTeacherModel.QualifiedTeacher
            End If
        End Get
    End Property
    Public ReadOnly Property QualifiedTeacher_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("QualifiedTeacher", vLabel) Then
                vLabel = Language.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property QualifiedTeacher_Visible As Boolean
        Get
            ' Because Dynamic always shows this field, only an explicit False or an unlisted
            ' result from UserCodeCheckVisibility hides this flag.
            Select Case UserCodeCheckVisibility("QualifiedTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DfEENo As String Implements ILKTeacherViewModel.DfEENo
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(DfEENo Value)"
            Else
                ' The value is passed through as stored. Dynamic visibility below hides it only
                ' when it is Nothing or "".
                Return LKTeacherModel.DfEENo
            End If

        End Get
    End Property
    Public ReadOnly Property DfEENo_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("DfEENo", vLabel) Then
                ' Only the fallback text contains a space. Both lookups use the key exactly as
                ' written, with no space.
                vLabel = Language.GetLanguageString("DfEENo", "Df EENo")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property DfEENo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DfEENo")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If DfEENo = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TravelBase As String Implements ILKTeacherViewModel.TravelBase
        Get
            ' TravelBase is plain text here. No lookup turns it into anything else, and no
            ' _Formatted property exists for it.
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(TravelBase Value)"
            Else
                Return LKTeacherModel.TravelBase
            End If

        End Get
    End Property
    Public ReadOnly Property TravelBase_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("TravelBase", vLabel) Then
                vLabel = Language.GetLanguageString("TravelBase", "Travel Base")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property TravelBase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TravelBase")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If TravelBase = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' StdPayCode and the BackPayCode, SickPayCode and ExpensesCode properties that follow are
    ''' handled identically. Each has its own key for label and visibility, so a rule on one code
    ''' leaves the others unchanged.
    ''' </summary>
    Public ReadOnly Property StdPayCode As String Implements ILKTeacherViewModel.StdPayCode
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(StdPayCode Value)"
            Else
                Return LKTeacherModel.StdPayCode
            End If

        End Get
    End Property
    Public ReadOnly Property StdPayCode_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("StdPayCode", vLabel) Then
                vLabel = Language.GetLanguageString("StdPayCode", "Std Pay Code")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property StdPayCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StdPayCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If StdPayCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property BackPayCode As String Implements ILKTeacherViewModel.BackPayCode
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(BackPayCode Value)"
            Else
                Return LKTeacherModel.BackPayCode
            End If

        End Get
    End Property
    Public ReadOnly Property BackPayCode_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("BackPayCode", vLabel) Then
                vLabel = Language.GetLanguageString("BackPayCode", "Back Pay Code")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property BackPayCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BackPayCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If BackPayCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SickPayCode As String Implements ILKTeacherViewModel.SickPayCode
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(SickPayCode Value)"
            Else
                Return LKTeacherModel.SickPayCode
            End If

        End Get
    End Property
    Public ReadOnly Property SickPayCode_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("SickPayCode", vLabel) Then
                vLabel = Language.GetLanguageString("SickPayCode", "Sick Pay Code")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property SickPayCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SickPayCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If SickPayCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ExpensesCode As String Implements ILKTeacherViewModel.ExpensesCode
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(ExpensesCode Value)"
            Else
                Return LKTeacherModel.ExpensesCode
            End If

        End Get
    End Property
    Public ReadOnly Property ExpensesCode_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("ExpensesCode", vLabel) Then
                vLabel = Language.GetLanguageString("ExpensesCode", "Expenses Code")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ExpensesCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExpensesCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If ExpensesCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Guid fields expose only the key. This class looks up no name for it and has no _Formatted
    ''' property for it, so the view receives the raw Guid.
    ''' </summary>
    Public ReadOnly Property Area As Guid? Implements ILKTeacherViewModel.Area
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                ' With no model this returns a parsed Guid, not Nothing. Dynamic visibility
                ' therefore shows the field in design mode and before a record is loaded.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKTeacherModel.Area IsNot Nothing Then
                    Return LKTeacherModel.Area
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property Area_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("Area", vLabel) Then
                vLabel = Language.GetLanguageString("Area", "Area")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    ' Only Nothing hides the field; any Guid value counts as present.
                    If Area Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Faculty follows Area exactly: the fixed parsed Guid with no record, the model's Guid?
    ''' otherwise, and a Dynamic rule that hides only Nothing.
    ''' </summary>
    Public ReadOnly Property Faculty As Guid? Implements ILKTeacherViewModel.Faculty
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKTeacherModel.Faculty IsNot Nothing Then
                    Return LKTeacherModel.Faculty
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property Faculty_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("Faculty", vLabel) Then
                vLabel = Language.GetLanguageString("Faculty", "Faculty")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property Faculty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If Faculty Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Only the Guid key is held here. No contract details come with it, and in this class it has
    ''' no link to the ContractBasis code.
    ''' </summary>
    Public ReadOnly Property TeacherContract As Guid? Implements ILKTeacherViewModel.TeacherContract
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKTeacherModel.TeacherContract IsNot Nothing Then
                    Return LKTeacherModel.TeacherContract
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property TeacherContract_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("TeacherContract", vLabel) Then
                vLabel = Language.GetLanguageString("TeacherContract", "Teacher Contract")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property TeacherContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If TeacherContract Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Stored as a Guid key, not a name. This class does not turn it into another record's
    ''' DisplayName.
    ''' </summary>
    Public ReadOnly Property LineManager As Guid? Implements ILKTeacherViewModel.LineManager
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKTeacherModel.LineManager IsNot Nothing Then
                    Return LKTeacherModel.LineManager
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property LineManager_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("LineManager", vLabel) Then
                vLabel = Language.GetLanguageString("LineManager", "Line Manager")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property LineManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If LineManager Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisionModerator As Boolean Implements ILKTeacherViewModel.VisionModerator
        Get
            ' The flag is read only in the Else branch, so design mode shows False even when the
            ' loaded record holds True.
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return False
            Else
                Return LKTeacherModel.VisionModerator
            End If
        End Get
    End Property
    Public ReadOnly Property VisionModerator_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("VisionModerator", vLabel) Then
                vLabel = Language.GetLanguageString("VisionModerator", "Vision Moderator")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property VisionModerator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionModerator")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisionAdministrator As Boolean Implements ILKTeacherViewModel.VisionAdministrator
        Get
            ' VisionAdministrator is independent of VisionModerator. Both can be True at once, and
            ' no rule here links them.
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return False
            Else
                Return LKTeacherModel.VisionAdministrator
            End If
        End Get
    End Property
    Public ReadOnly Property VisionAdministrator_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("VisionAdministrator", vLabel) Then
                vLabel = Language.GetLanguageString("VisionAdministrator", "Vision Administrator")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property VisionAdministrator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionAdministrator")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Like the other dates, the placeholder is the same fixed date string. In design mode every
    ''' date field's _Formatted text is therefore identical.
    ''' </summary>
    Public ReadOnly Property DBSCheck As Date? Implements ILKTeacherViewModel.DBSCheck
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                If LKTeacherModel.DBSCheck IsNot Nothing Then
                    Return LKTeacherModel.DBSCheck
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property DBSCheck_Formatted As String
        Get
            Dim FormattedText As String = ""
            ' The override key is "DBSCheck", so overrides for DBSCheckSubmit or DBSCheckRef do
            ' not touch this text.
            If Not UserGetFormattedValue("DBSCheck", FormattedText) Then
                ' Each date's _Formatted property writes out the same pattern and culture
                ' separately. Changing the format in one leaves the others as they are.
                If DBSCheck IsNot Nothing Then
                    FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DBSCheck)
                End If
            End If
            Return FormattedText
        End Get
    End Property
    Public ReadOnly Property DBSCheck_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("DBSCheck", vLabel) Then
                ' Here the fallback text equals the key. With no override and no translation
                ' entry, the label reads exactly as the key does.
                vLabel = Language.GetLanguageString("DBSCheck", "DBSCheck")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property DBSCheck_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DBSCheck")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If DBSCheck Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The submit date is independent of DBSCheck. Either can be Nothing while the other is set,
    ''' and under Dynamic each hides on its own.
    ''' </summary>
    Public ReadOnly Property DBSCheckSubmit As Date? Implements ILKTeacherViewModel.DBSCheckSubmit
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                If LKTeacherModel.DBSCheckSubmit IsNot Nothing Then
                    Return LKTeacherModel.DBSCheckSubmit
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property DBSCheckSubmit_Formatted As String
        Get
            Dim FormattedText As String = ""
            If Not UserGetFormattedValue("DBSCheckSubmit", FormattedText) Then
                If DBSCheckSubmit IsNot Nothing Then
                    FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DBSCheckSubmit)
                End If
            End If
            Return FormattedText
        End Get
    End Property
    Public ReadOnly Property DBSCheckSubmit_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("DBSCheckSubmit", vLabel) Then
                vLabel = Language.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property DBSCheckSubmit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DBSCheckSubmit")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If DBSCheckSubmit Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The reference is a separate string with no link to the DBSCheck dates. Either can be empty
    ''' while the other is set.
    ''' </summary>
    Public ReadOnly Property DBSCheckRef As String Implements ILKTeacherViewModel.DBSCheckRef
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(DBSCheckRef Value)"
            Else
                Return LKTeacherModel.DBSCheckRef
            End If

        End Get
    End Property
    Public ReadOnly Property DBSCheckRef_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("DBSCheckRef", vLabel) Then
                vLabel = Language.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property DBSCheckRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DBSCheckRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If DBSCheckRef = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The sent and returned dates are separate fields with no cross-check. A returned date can
    ''' show while the sent date is Nothing.
    ''' </summary>
    Public ReadOnly Property DBSFormSentToContactDate As Date? Implements ILKTeacherViewModel.DBSFormSentToContactDate
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                If LKTeacherModel.DBSFormSentToContactDate IsNot Nothing Then
                    Return LKTeacherModel.DBSFormSentToContactDate
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property DBSFormSentToContactDate_Formatted As String
        Get
            Dim FormattedText As String = ""
            If Not UserGetFormattedValue("DBSFormSentToContactDate", FormattedText) Then
                If DBSFormSentToContactDate IsNot Nothing Then
                    FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DBSFormSentToContactDate)
                End If
            End If
            Return FormattedText
        End Get
    End Property
    Public ReadOnly Property DBSFormSentToContactDate_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("DBSFormSentToContactDate", vLabel) Then
                vLabel = Language.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property DBSFormSentToContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DBSFormSentToContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If DBSFormSentToContactDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DBSFormReturnedFromContactDate As Date? Implements ILKTeacherViewModel.DBSFormReturnedFromContactDate
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                If LKTeacherModel.DBSFormReturnedFromContactDate IsNot Nothing Then
                    Return LKTeacherModel.DBSFormReturnedFromContactDate
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim FormattedText As String = ""
            If Not UserGetFormattedValue("DBSFormReturnedFromContactDate", FormattedText) Then
                If DBSFormReturnedFromContactDate IsNot Nothing Then
                    FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DBSFormReturnedFromContactDate)
                End If
            End If
            Return FormattedText
        End Get
    End Property
    Public ReadOnly Property DBSFormReturnedFromContactDate_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("DBSFormReturnedFromContactDate", vLabel) Then
                vLabel = Language.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DBSFormReturnedFromContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If DBSFormReturnedFromContactDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Notes come back exactly as the model holds them. Nothing here shortens them or handles line
    ''' breaks, so multi-line text reaches the view unchanged.
    ''' </summary>
    Public ReadOnly Property DBSCheckNotes As String Implements ILKTeacherViewModel.DBSCheckNotes
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(DBSCheckNotes Value)"
            Else
                Return LKTeacherModel.DBSCheckNotes
            End If

        End Get
    End Property
    Public ReadOnly Property DBSCheckNotes_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("DBSCheckNotes", vLabel) Then
                vLabel = Language.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property DBSCheckNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DBSCheckNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    ' Notes made only of spaces or line breaks are not equal to "", so they still
                    ' show under Dynamic.
                    If DBSCheckNotes = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This date is only formatted and shown. Nothing in this class compares it with today, so the
    ''' class gives it no expired or current state.
    ''' </summary>
    Public ReadOnly Property BOPAExpires As Date? Implements ILKTeacherViewModel.BOPAExpires
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                If LKTeacherModel.BOPAExpires IsNot Nothing Then
                    Return LKTeacherModel.BOPAExpires
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property BOPAExpires_Formatted As String
        Get
            Dim FormattedText As String = ""
            If Not UserGetFormattedValue("BOPAExpires", FormattedText) Then
                If BOPAExpires IsNot Nothing Then
                    FormattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", BOPAExpires)
                End If
            End If
            Return FormattedText
        End Get
    End Property
    Public ReadOnly Property BOPAExpires_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("BOPAExpires", vLabel) Then
                ' As with DBSCheck, the fallback text equals the key.
                vLabel = Language.GetLanguageString("BOPAExpires", "BOPAExpires")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property BOPAExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BOPAExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If BOPAExpires Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is a Guid key like Area. Under Dynamic it is hidden only when a loaded record has no
    ''' value for it.
    ''' </summary>
    Public ReadOnly Property BOPALocalAuthority As Guid? Implements ILKTeacherViewModel.BOPALocalAuthority
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKTeacherModel.BOPALocalAuthority IsNot Nothing Then
                    Return LKTeacherModel.BOPALocalAuthority
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property BOPALocalAuthority_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("BOPALocalAuthority", vLabel) Then
                vLabel = Language.GetLanguageString("BOPALocalAuthority", "BOPALocal Authority")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property BOPALocalAuthority_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BOPALocalAuthority")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If BOPALocalAuthority Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returned as the model holds it, with no reformatting. The _Visible property is the only
    ''' switch between showing and hiding this value.
    ''' </summary>
    Public ReadOnly Property NINumber As String Implements ILKTeacherViewModel.NINumber
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(NINumber Value)"
            Else
                Return LKTeacherModel.NINumber
            End If

        End Get
    End Property
    Public ReadOnly Property NINumber_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("NINumber", vLabel) Then
                vLabel = Language.GetLanguageString("NINumber", "NINumber")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property NINumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NINumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If NINumber = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property JobRole As Guid? Implements ILKTeacherViewModel.JobRole
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKTeacherModel.JobRole IsNot Nothing Then
                    Return LKTeacherModel.JobRole
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property JobRole_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("JobRole", vLabel) Then
                vLabel = Language.GetLanguageString("JobRole", "Job Role")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property JobRole_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If JobRole Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Title is kept apart from DisplayName, which joins only the last and first names. A title
    ''' therefore never appears in the display name or the initials.
    ''' </summary>
    Public ReadOnly Property Title As String Implements ILKTeacherViewModel.Title
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(Title Value)"
            Else
                Return LKTeacherModel.Title
            End If

        End Get
    End Property
    Public ReadOnly Property Title_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("Title", vLabel) Then
                vLabel = Language.GetLanguageString("Title", "Title")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If Title = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' GetAbbrv and GetDisplayName read the model's FirstName directly. This property's placeholder
    ''' therefore never reaches the initials or the display name.
    ''' </summary>
    Public ReadOnly Property FirstName As String Implements ILKTeacherViewModel.FirstName
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(FirstName Value)"
            Else
                Return LKTeacherModel.FirstName
            End If

        End Get
    End Property
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("FirstName", vLabel) Then
                vLabel = Language.GetLanguageString("FirstName", "First Name")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    ' A Nothing first name hides only this field under Dynamic. DisplayName still
                    ' shows the last name followed by a space, for example "Y ".
                    If FirstName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The address is not checked for form here. Any text the model holds is returned.
    ''' </summary>
    Public ReadOnly Property Email As String Implements ILKTeacherViewModel.Email
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(Email Value)"
            Else
                Return LKTeacherModel.Email
            End If

        End Get
    End Property
    Public ReadOnly Property Email_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("Email", vLabel) Then
                vLabel = Language.GetLanguageString("Email", "Email")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If Email = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' WorkEmail and Email are unrelated fields. Neither falls back to the other when empty, and
    ''' each has its own visibility key.
    ''' </summary>
    Public ReadOnly Property WorkEmail As String Implements ILKTeacherViewModel.WorkEmail
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(WorkEmail Value)"
            Else
                Return LKTeacherModel.WorkEmail
            End If

        End Get
    End Property
    Public ReadOnly Property WorkEmail_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("WorkEmail", vLabel) Then
                vLabel = Language.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If WorkEmail = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The text is returned as stored, with no number formatting or grouping applied.
    ''' </summary>
    Public ReadOnly Property Mobile1 As String Implements ILKTeacherViewModel.Mobile1
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(Mobile1 Value)"
            Else
                Return LKTeacherModel.Mobile1
            End If

        End Get
    End Property
    Public ReadOnly Property Mobile1_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("Mobile1", vLabel) Then
                vLabel = Language.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If Mobile1 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' AddressLine1 through PostCode are five separate fields. Nothing here joins them into one
    ''' address, and under Dynamic each hides on its own, so a partial address shows only its filled
    ''' parts.
    ''' </summary>
    Public ReadOnly Property AddressLine1 As String Implements ILKTeacherViewModel.AddressLine1
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(AddressLine1 Value)"
            Else
                Return LKTeacherModel.AddressLine1
            End If

        End Get
    End Property
    Public ReadOnly Property AddressLine1_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("AddressLine1", vLabel) Then
                vLabel = Language.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If AddressLine1 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property AddressLine2 As String Implements ILKTeacherViewModel.AddressLine2
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(AddressLine2 Value)"
            Else
                Return LKTeacherModel.AddressLine2
            End If

        End Get
    End Property
    Public ReadOnly Property AddressLine2_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("AddressLine2", vLabel) Then
                vLabel = Language.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If AddressLine2 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Town As String Implements ILKTeacherViewModel.Town
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(Town Value)"
            Else
                Return LKTeacherModel.Town
            End If

        End Get
    End Property
    Public ReadOnly Property Town_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("Town", vLabel) Then
                vLabel = Language.GetLanguageString("Town", "Town")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If Town = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property County As String Implements ILKTeacherViewModel.County
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(County Value)"
            Else
                Return LKTeacherModel.County
            End If

        End Get
    End Property
    Public ReadOnly Property County_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("County", vLabel) Then
                vLabel = Language.GetLanguageString("County", "County")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("County")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If County = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The code is returned as stored. No change of case or spacing is made.
    ''' </summary>
    Public ReadOnly Property PostCode As String Implements ILKTeacherViewModel.PostCode
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return "(PostCode Value)"
            Else
                Return LKTeacherModel.PostCode
            End If

        End Get
    End Property
    Public ReadOnly Property PostCode_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("PostCode", vLabel) Then
                vLabel = Language.GetLanguageString("PostCode", "Post Code")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If PostCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Another Guid? key. Like the other Guid fields, it shows under Dynamic in design mode and
    ''' before a record is loaded, because the placeholder is not Nothing.
    ''' </summary>
    Public ReadOnly Property ZendevioContactID As Guid? Implements ILKTeacherViewModel.ZendevioContactID
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKTeacherModel.ZendevioContactID IsNot Nothing Then
                    Return LKTeacherModel.ZendevioContactID
                Else
                    Return Nothing
                End If
            End If

        End Get
    End Property
    Public ReadOnly Property ZendevioContactID_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("ZendevioContactID", vLabel) Then
                vLabel = Language.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    If ZendevioContactID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The flag is exposed for display only. Nothing in this class acts on its value.
    ''' </summary>
    Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKTeacherViewModel.BlockAllCommunication
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return False
            Else
                Return LKTeacherModel.BlockAllCommunication
            End If
        End Get
    End Property
    Public ReadOnly Property BlockAllCommunication_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("BlockAllCommunication", vLabel) Then
                vLabel = Language.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property BlockAllCommunication_Visible As Boolean
        Get
            ' Dynamic always shows this flag, so a False value is still displayed unless the
            ' visibility rule returns False.
            Select Case UserCodeCheckVisibility("BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisionLicenceAllocated As Boolean Implements ILKTeacherViewModel.VisionLicenceAllocated
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return False
            Else
                Return LKTeacherModel.VisionLicenceAllocated
            End If
        End Get
    End Property
    Public ReadOnly Property VisionLicenceAllocated_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("VisionLicenceAllocated", vLabel) Then
                vLabel = Language.GetLanguageString("VisionLicenceAllocated", "Vision Licence Allocated")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property VisionLicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VisionLicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VisionLicenceAllocated and AppraiseLicenceAllocated are independent flags with separate
    ''' visibility keys. Setting one implies nothing about the other.
    ''' </summary>
    Public ReadOnly Property AppraiseLicenceAllocated As Boolean Implements ILKTeacherViewModel.AppraiseLicenceAllocated
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return False
            Else
                Return LKTeacherModel.AppraiseLicenceAllocated
            End If
        End Get
    End Property
    Public ReadOnly Property AppraiseLicenceAllocated_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("AppraiseLicenceAllocated", vLabel) Then
                vLabel = Language.GetLanguageString("AppraiseLicenceAllocated", "Appraise Licence Allocated")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property AppraiseLicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AppraiseLicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Overrides the base Archive so the base class sees this record's flag. Returns False with no
    ''' model.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Design mode reports False even for an archived model. A designer never sees the
            ' record as archived, and base code reading Archive in design mode gets the same
            ' False.
            If Bootstrapper.isDesignMode OrElse LKTeacherModel Is Nothing Then
                Return False
            Else
                Return LKTeacherModel.Archive
            End If

        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim vLabel As String = ""
            If Not UserGetLabelDsc("Archive", vLabel) Then
                vLabel = Language.GetLanguageString("Archive", "Archive")
            End If
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' Dynamic shows Archive in every case, as it does for the other Boolean fields.
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses GetAbbrv when it gives a non-empty result. Only an empty result falls back to
    ''' abbreviating DisplayName.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc() As String
        Get
            ' GetAbbrv is asked first. With a model holding FirstName "x" and LastName "y" it
            ' gives "XY", and DisplayName is never read. With no model it gives "*".
            Dim vAbbrv As String = GetAbbrv()
            If vAbbrv = "" Then
                ' DisplayName is passed as it stands, so whatever text it carries, placeholder
                ' included, is what gets abbreviated.
                vAbbrv = GetAbbreviation(DisplayName)
            End If
            Return vAbbrv
        End Get
    End Property
    ''' <summary>
    ''' Prefers GetDisplayName. LastName is used only when that returns an empty string.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' GetDisplayName checks only for a missing model. A designer with a loaded model
            ' therefore sees the real name here while the value properties still show their
            ' placeholders.
            Dim vDisplayName As String = GetDisplayName()
            ' GetDisplayName returns "" only when no model is loaded. In that case LastName also
            ' has no model, so this fallback gives its placeholder "(LastName Value)".
            If vDisplayName = "" Then
                vDisplayName = LastName
            End If
            Return vDisplayName
        End Get
    End Property
    ''' <summary>
    ''' Unlike the value properties, this ignores design mode and checks only for a missing model.
    ''' </summary>
    Public Overrides Function GetDisplayName() As String
        If LKTeacherModel Is Nothing Then
            Return ""
        Else
            ' & turns a Nothing part into "", so LastName "Y" and FirstName "X" give "Y X". Two
            ' empty names give a single space, never an empty string.
            Return LKTeacherModel.LastName & " " & LKTeacherModel.FirstName
        End If
    End Function
    ''' <summary>
    ''' Builds the upper-case initials from the model's first and last names.
    ''' </summary>
    Public Overrides Function GetAbbrv() As String
        ' Returns "*" when LKTeacherModel is Nothing. It reads the model directly, so design
        ' mode and the placeholders of the value properties play no part here. VB's <> treats
        ' Nothing as equal to "", so First is never called on a Nothing name.
        If LKTeacherModel Is Nothing Then
            Return "*"
        End If
        ' A first name of one space counts as non-empty. With LastName "y" the result is " Y",
        ' because the space stays a space when upper-cased.
        If LKTeacherModel.FirstName <> "" AndAlso LKTeacherModel.LastName <> "" Then
            ' Takes the first letter of each name, upper-cased with the current culture: FirstName
            ' "x" and LastName "y" give "XY".
            Return LKTeacherModel.FirstName.First.ToString.ToUpper & LKTeacherModel.LastName.First.ToString.ToUpper

        ElseIf LKTeacherModel.LastName <> "" Then
            ' With only a last name there is one letter: "y" gives "Y".
            Return LKTeacherModel.LastName.First.ToString.ToUpper

        Else
            ' With no last name the result is "*", even if a first name is present. So this method
            ' never returns an empty string.
            Return "*"

        End If
    End Function
    ''' <summary>
    ''' Loads one teacher by identifier into LKTeacherModel. Inside this function ID means the
    ''' parameter, which hides the ID property.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        ' A new proxy is created on each call, so no proxy state carries from one load to the
        ' next.
        Dim vProxy As New TeacherProxy

        ' The reply is awaited and checked before anything is stored. A caller that reads the
        ' properties without awaiting GetItem sees the previous record or the placeholders.
        Dim vReply As ServerLKModelReplyContext(Of LKTeacherModel) = Await vProxy.TeacherLookupItemAsync(ID, False)
        ' On a failed reply the error goes back to the caller, and LKTeacherModel keeps whatever
        ' record it held before.
        If Not vReply.Success Then
            ' ToServerReplyContext turns the typed reply into the untyped result, so the failure
            ' path and the success path return the same type.
            Return vReply.ToServerReplyContext
        End If

        ' The model is replaced only after a successful reply. Every value property reads the new
        ' record the next time it is read.
        LKTeacherModel = vReply.Model

        ' The caller receives a new ServerReplyContext, not the server reply itself.
        Return New ServerReplyContext

    End Function

End Class
