' Presents one teacher contract-year record to a screen as flat, read-only properties: each field
' gets a value, a caption and a visibility flag. GetItem awaits a lookup through
' TeacherContractYearProxy and stores the returned model in the LKTeacherContractYearModel
' property, which is the only state this class holds. Every value getter reads through that
' property on each access, and falls back to fixed placeholders in design mode or while the
' property is Nothing. Captions come from UserGetLabelDsc, with the language table as fallback.
' Visibility maps UserCodeCheckVisibility results to Booleans, and only the three hours fields
' also look at their current value. The getters show the new record only after GetItem has
' finished, and GetItem itself calls no change-notification method.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Threading.Tasks

''' <summary>
''' Read-only screen model over one LKTeacherContractYearModel. Every value property returns a
''' placeholder in design mode or when no model is loaded. Every field also has a caption from
''' user settings or the language table, and a visibility taken from user settings.
''' </summary>
Public Class LKTeacherContractYearViewModel
    Inherits LKBaseViewModel
    Implements ILKTeacherContractYearViewModel

    ''' <summary>
    ''' The only mutable state. GetItem sets it, and every value, and the hours-based visibility
    ''' checks, read straight through it on each access. Assigning it here raises no change
    ''' notification of its own.
    ''' </summary>
    Public Property LKTeacherContractYearModel() As LKTeacherContractYearModel Implements ILKTeacherContractYearViewModel.LKTeacherContractYearModel

    ''' <summary>
    ''' Overrides the base ID. It follows the loaded model, so it changes whenever
    ''' LKTeacherContractYearModel is replaced.
    ''' </summary>
    Public Overrides ReadOnly Property ID() As System.Guid
        Get
            ' Design mode is tested first, so the designer never touches the model even when
            ' one is set. A missing model gives the same fixed Guid rather than a
            ' NullReferenceException.
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                ' This is a parsed constant, not a record's ID. It is returned whenever there
                ' is no loaded model to read.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This branch is reached only outside design mode and only with a model set. The
                ' Guid comes straight from that model, so two view models holding the same model
                ' instance report the same ID.
                Return LKTeacherContractYearModel.ID
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the contract-year field. A caption set in user settings wins over the
    ''' language table.
    ''' </summary>
    Public ReadOnly Property TeacherContractYear_Label() As String
        Get
            ' Only the Boolean returned by UserGetLabelDsc decides whether the language lookup
            ' runs. If it returns True, whatever it placed in Label is shown, even an empty
            ' string.
            Dim Label As String = ""
            ' Nothing here stores the result, so both lookups run again on every read. A caption
            ' changed in user settings or in the language table is picked up the next time this
            ' getter runs.
            If Not UserGetLabelDsc("TeacherContractYear", Label) Then
                ' The same key names the user caption, the language string and the visibility
                ' setting. Renaming it in one call but not the others splits the caption from
                ' its settings. The second argument is the text used when the language table
                ' has no entry.
                Label = Language.GetLanguageString("TeacherContractYear", "Teacher Contract Year")
            End If
            ' This getter never reads LKTeacherContractYearModel, so loading a record through
            ' GetItem does not change the caption.
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Maps the user visibility setting to a Boolean for binding. Hidden and any unlisted
    ''' result give False.
    ''' </summary>
    Public ReadOnly Property TeacherContractYear_Visible() As Boolean
        Get
            ' The key string is the only input and the loaded model is never consulted. Loading a
            ' different record therefore does not by itself change this flag.
            Select Case UserCodeCheckVisibility("TeacherContractYear")
                ' Visibility and value are computed separately. Hidden changes only this flag, and
                ' no value getter in this class checks it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Here VisibleDefault always shows the field, whatever its value. The three
                ' hours fields behave differently.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                ' Any visibility result other than the three listed hides the field, so a new
                ' enum member stays hidden until a case is added here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Comes entirely from GetDisplayName in the base. AbbrvDsc also depends on it.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' The result is not cached in this class, so DisplayName is worked out again on every
            ' read, and AbbrvDsc repeats that work when it falls back.
            Dim Name As String = GetDisplayName()
            Return Name
        End Get
    End Property

    ''' <summary>
    ''' A stored abbreviation is preferred, and one is derived from DisplayName only when none
    ''' is stored.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc() As String
        Get
            ' GetAbbrv is always tried first. If it returns, for example, "TCY", that text is
            ' returned as is. Only an empty or Nothing result leads to the getAbbreviation call
            ' below.
            Dim Text As String = GetAbbrv()
            ' In Visual Basic, = on strings treats Nothing as equal to "". A null result from
            ' GetAbbrv therefore also falls back to the derived abbreviation.
            If Text = "" Then
                ' The abbreviation is built from DisplayName, so a change to GetDisplayName
                ' also changes AbbrvDsc whenever GetAbbrv supplies nothing.
                Text = CoreFunctions.getAbbreviation(Me.DisplayName)
            End If
            ' Neither branch reads LKTeacherContractYearModel directly. Any dependence on the
            ' loaded record comes only through the base helpers called above.
            Return Text
        End Get
    End Property
    ''' <summary>
    ''' Guid of the contract this year belongs to. It returns the same fixed placeholder as ID
    ''' when nothing is loaded.
    ''' </summary>
    Public ReadOnly Property TeacherContract() As System.Guid Implements ILKTeacherContractYearViewModel.TeacherContract
        Get
            ' Same guard as ID: design mode first, then a missing model.
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                ' The placeholder text is parsed again on each call rather than held in a field.
                ' The result is the same Guid that ID and AcademicYear return when nothing is
                ' loaded.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' After a successful GetItem this is the loaded record's contract Guid. It is read
                ' fresh on every access, so replacing the model changes it at once.
                Return LKTeacherContractYearModel.TeacherContract
            End If
        End Get
    End Property
    ''' <summary>
    ''' Two-step caption rule keyed on "TeacherContract". The same key drives
    ''' TeacherContract_Visible, so one user setting entry governs both the caption and the
    ''' visibility of this field.
    ''' </summary>
    Public ReadOnly Property TeacherContract_Label() As String
        Get
            Dim Label As String = ""
            ' When UserGetLabelDsc returns True, the language table is not queried at all.
            If Not UserGetLabelDsc("TeacherContract", Label) Then
                Label = Language.GetLanguageString("TeacherContract", "Teacher Contract")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visibility depends on the setting alone. Whatever Guid the TeacherContract value getter
    ''' returns, the field stays shown under Visible or VisibleDefault.
    ''' </summary>
    Public ReadOnly Property TeacherContract_Visible() As Boolean
        Get
            ' The string must match the one used in TeacherContract_Label. A mismatch would let a
            ' caption and a visibility setting apply to different keys.
            Select Case UserCodeCheckVisibility("TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Guid of the academic year. It returns the same fixed placeholder as ID when nothing is
    ''' loaded.
    ''' </summary>
    Public ReadOnly Property AcademicYear() As System.Guid Implements ILKTeacherContractYearViewModel.AcademicYear
        Get
            ' Same guard as ID: design mode first, then a missing model.
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                ' Returned in design mode and whenever no model is stored, for instance before the
                ' first successful GetItem. This property alone cannot tell those two states
                ' apart.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Read through on each access. A later GetItem that succeeds with a different
                ' record changes this value the next time it is read.
                Return LKTeacherContractYearModel.AcademicYear
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption keyed on "AcademicYear", with "Academic Year" handed to the language lookup as its
    ''' fallback text. It does not depend on whether a record is loaded.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Dim Label As String = ""
            ' The same key is looked up in user settings first. A user caption, even an empty one,
            ' stops the language lookup.
            If Not UserGetLabelDsc("AcademicYear", Label) Then
                Label = Language.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Like the other non-hours fields, AcademicYear shows under VisibleDefault whatever year Guid
    ''' is loaded.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            ' The result depends only on the "AcademicYear" setting. Neither the academic-year
            ' Guid nor the model's presence affects it.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Byte limits the count to 0 through 255. The model's value is returned unchanged.
    ''' </summary>
    Public ReadOnly Property ContractedWeeks() As System.Byte Implements ILKTeacherContractYearViewModel.ContractedWeeks
        Get
            ' Unlike the hours fields, a loaded ContractedWeeks of 0 never hides anything in this
            ' class, so this placeholder matters only for what is displayed.
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                ' The placeholder is 1 rather than 0. Fields whose visibility depends on a
                ' nonzero value therefore stay visible in the designer and before loading.
                Return 1
            Else
                ' Read on every access. Replacing the model, through GetItem or by setting
                ' LKTeacherContractYearModel directly, changes what this returns on the next read.
                Return LKTeacherContractYearModel.ContractedWeeks
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for ContractedWeeks. It uses the same key as its visibility check.
    ''' </summary>
    Public ReadOnly Property ContractedWeeks_Label() As String
        Get
            ' Both lookups use the key "ContractedWeeks". The text "Contracted Weeks" is used only
            ' when user settings give nothing and the language table falls back.
            Dim Label As String = ""
            If Not UserGetLabelDsc("ContractedWeeks", Label) Then
                Label = Language.GetLanguageString("ContractedWeeks", "Contracted Weeks")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' ContractedWeeks shows under VisibleDefault even when it is zero, unlike the three hours
    ''' fields below.
    ''' </summary>
    Public ReadOnly Property ContractedWeeks_Visible() As Boolean
        Get
            ' Example: a VisibleDefault setting with a loaded count of 0 returns True, while a
            ' Hidden setting returns False even with a count of 40.
            Select Case UserCodeCheckVisibility("ContractedWeeks")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Int32, unlike ContractedWeeks and the week fields, so totals above 255 fit here.
    ''' </summary>
    Public ReadOnly Property UnprogrammedHours() As System.Int32 Implements ILKTeacherContractYearViewModel.UnprogrammedHours
        Get
            ' Design mode is tested first, so in the designer this returns 1 even when a model
            ' with real hours has been assigned.
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                ' A fallback of 1 keeps UnprogrammedHours_Visible true under VisibleDefault
                ' until a loaded value of 0 replaces it.
                Return 1
            Else
                ' The model value is passed through without checks. A negative value counts as
                ' nonzero in UnprogrammedHours_Visible, so under VisibleDefault it leaves the
                ' field shown.
                Return LKTeacherContractYearModel.UnprogrammedHours
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for UnprogrammedHours. It uses the same key as its visibility check.
    ''' </summary>
    Public ReadOnly Property UnprogrammedHours_Label() As String
        Get
            ' The caption uses the key "UnprogrammedHours". It is the same whatever the hours
            ' value is, so a field hidden for zero hours still has a caption ready.
            Dim Label As String = ""
            If Not UserGetLabelDsc("UnprogrammedHours", Label) Then
                Label = Language.GetLanguageString("UnprogrammedHours", "Unprogrammed Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' The value-dependent visibility reads UnprogrammedHours on each access, so it changes
    ''' when the model is loaded or replaced.
    ''' </summary>
    Public ReadOnly Property UnprogrammedHours_Visible() As Boolean
        Get
            ' UnprogrammedHours is read only in the VisibleDefault branch, so the Hidden and
            ' Visible settings never touch the model.
            Select Case UserCodeCheckVisibility("UnprogrammedHours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                ' Visible forces the field on even when the hours are zero. Only
                ' VisibleDefault looks at the value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    ' VisibleDefault hides this field only when the value is zero. The value
                    ' comes from UnprogrammedHours, whose fallback is 1, so in design mode or
                    ' before GetItem has loaded a model the field shows. The same record with
                    ' 0 loaded hides it. For example: not loaded gives 1 and visible; loaded
                    ' with 0 gives hidden; loaded with 12 gives visible.
                    If UnprogrammedHours = 0 Then
                        Return False
                    Else
                        Return True
                    End If

                ' As for every other field, a setting outside the three listed hides this one,
                ' whatever its value.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Int32 like UnprogrammedHours, so a yearly figure such as 900 fits, which it could not in the
    ''' Byte week fields.
    ''' </summary>
    Public ReadOnly Property ContactHours() As System.Int32 Implements ILKTeacherContractYearViewModel.ContactHours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                ' Fallback of 1, so ContactHours_Visible shows the field under VisibleDefault
                ' until a model is loaded.
                Return 1
            Else
                ' Returned unchanged from the model on each access. For example, a loaded 0 here
                ' makes ContactHours_Visible return False under VisibleDefault.
                Return LKTeacherContractYearModel.ContactHours
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for ContactHours. It uses the same key as its visibility check.
    ''' </summary>
    Public ReadOnly Property ContactHours_Label() As String
        Get
            ' Keyed on "ContactHours", with "Contact Hours" as the language fallback text. This
            ' caption does not change when the value drops to zero.
            Dim Label As String = ""
            If Not UserGetLabelDsc("ContactHours", Label) Then
                Label = Language.GetLanguageString("ContactHours", "Contact Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Value-dependent visibility, read from ContactHours on each access.
    ''' </summary>
    Public ReadOnly Property ContactHours_Visible() As Boolean
        Get
            ' The setting is fetched on every read. With VisibleDefault, the ContactHours getter
            ' is also called, so both the setting and the model are consulted each time.
            Select Case UserCodeCheckVisibility("ContactHours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    ' Same rule as UnprogrammedHours: a loaded value of 0 hides the field
                    ' under VisibleDefault, while the fallback of 1 used before loading keeps
                    ' it shown.
                    If ContactHours = 0 Then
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
    ''' Int32 as well. It is the third and last field whose VisibleDefault visibility turns on its
    ''' own value.
    ''' </summary>
    Public ReadOnly Property OtherDirectedHours() As System.Int32 Implements ILKTeacherContractYearViewModel.OtherDirectedHours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                ' Fallback of 1, so OtherDirectedHours_Visible shows the field under
                ' VisibleDefault until a model is loaded.
                Return 1
            Else
                ' A loaded 0 makes OtherDirectedHours_Visible hide the field under VisibleDefault.
                ' A loaded 3 keeps it shown.
                Return LKTeacherContractYearModel.OtherDirectedHours
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for OtherDirectedHours. It uses the same key as its visibility check.
    ''' </summary>
    Public ReadOnly Property OtherDirectedHours_Label() As String
        Get
            ' Keyed on "OtherDirectedHours" for both lookups, with "Other Directed Hours" as the
            ' language fallback text.
            Dim Label As String = ""
            If Not UserGetLabelDsc("OtherDirectedHours", Label) Then
                Label = Language.GetLanguageString("OtherDirectedHours", "Other Directed Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Value-dependent visibility, read from OtherDirectedHours on each access.
    ''' </summary>
    Public ReadOnly Property OtherDirectedHours_Visible() As Boolean
        Get
            ' Hidden and Visible settings decide the result without reading OtherDirectedHours.
            ' Only VisibleDefault calls the value getter.
            Select Case UserCodeCheckVisibility("OtherDirectedHours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    ' Same rule again: a loaded 0 hides the field under VisibleDefault, and
                    ' the unloaded fallback of 1 shows it. Only these three hours fields
                    ' depend on their value; the week fields do not.
                    If OtherDirectedHours = 0 Then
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
    ''' First of 53 week values with the same shape. Each is a Byte from 0 to 255, returns 1 in
    ''' design mode or when nothing is loaded, and otherwise returns the model's matching field
    ''' unchanged.
    ''' </summary>
    Public ReadOnly Property Week1Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week1Hours
        Get
            ' Before GetItem, every week column therefore shows 1 rather than 0. A record whose
            ' week values are all 0 looks different from an unloaded screen.
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                ' Placeholder of 1, as for every week field.
                Return 1
            Else
                ' Read on each access. Nothing in this class adds the week values together or
                ' checks them against ContractedWeeks.
                Return LKTeacherContractYearModel.Week1Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' Week captions use the keys Week1Hours through Week53Hours. The number in the key must
    ''' match the property, or a caption set for one week appears on another.
    ''' </summary>
    Public ReadOnly Property Week1Hours_Label() As String
        Get
            Dim Label As String = ""
            ' The key "Week1Hours" is used here, in the language lookup, and in
            ' Week1Hours_Visible. All three must change together if the key is renamed.
            If Not UserGetLabelDsc("Week1Hours", Label) Then
                ' The second argument is used only when the language table has no entry. A user
                ' caption from the line above skips this call entirely.
                Label = Language.GetLanguageString("Week1Hours", "Week 1Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Week fields show under VisibleDefault even with zero hours. Only Hidden or an unlisted
    ''' setting removes them.
    ''' </summary>
    Public ReadOnly Property Week1Hours_Visible() As Boolean
        Get
            ' Only the setting for "Week1Hours" is read. The week's value plays no part, so a
            ' loaded 0 and the placeholder 1 give the same result.
            Select Case UserCodeCheckVisibility("Week1Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Unlike the three hours fields, a week with 0 hours still shows under
                ' VisibleDefault.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Example: with no model, Week2Hours returns 1. After GetItem loads a record holding 5 for
    ''' this week, it returns 5.
    ''' </summary>
    Public ReadOnly Property Week2Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week2Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week2Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' Week captions do not depend on the model, so they are the same in design mode, before
    ''' GetItem and after it.
    ''' </summary>
    Public ReadOnly Property Week2Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week2Hours", Label) Then
                Label = Language.GetLanguageString("Week2Hours", "Week 2Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Hidden removes the field while Week2Hours still returns its stored value. The value getter
    ''' does not check this flag.
    ''' </summary>
    Public ReadOnly Property Week2Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week2Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The constant 1 fits in a Byte, so the placeholder converts without any range problem.
    ''' </summary>
    Public ReadOnly Property Week3Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week3Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week3Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label and visibility properties for weeks have no Implements clause. The interface requires
    ''' only the value properties.
    ''' </summary>
    Public ReadOnly Property Week3Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week3Hours", Label) Then
                Label = Language.GetLanguageString("Week3Hours", "Week 3Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Example: a VisibleDefault setting with 0 hours loaded for week 3 returns True.
    ''' </summary>
    Public ReadOnly Property Week3Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week3Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Design mode is tested before the model, so the designer shows 1 for week 4 even when a model
    ''' has been assigned.
    ''' </summary>
    Public ReadOnly Property Week4Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week4Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week4Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' This caption is recomputed on every read. No week caption is stored in this class.
    ''' </summary>
    Public ReadOnly Property Week4Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week4Hours", Label) Then
                Label = Language.GetLanguageString("Week4Hours", "Week 4Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Only Hidden and unlisted settings return False for week 4. Both Visible and VisibleDefault
    ''' return True.
    ''' </summary>
    Public ReadOnly Property Week4Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week4Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Once a model is stored, this returns the model's week 5 value on each read. Before that, it
    ''' returns 1.
    ''' </summary>
    Public ReadOnly Property Week5Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week5Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week5Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' If UserGetLabelDsc returns True with an empty string, that empty caption is shown for week 5
    ''' rather than the language text.
    ''' </summary>
    Public ReadOnly Property Week5Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week5Hours", Label) Then
                Label = Language.GetLanguageString("Week5Hours", "Week 5Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' The key "Week5Hours" must match the label's key, or a user setting would hide one week and
    ''' relabel another.
    ''' </summary>
    Public ReadOnly Property Week5Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week5Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Within 0 to 255 the value comes straight from the model. No scaling or rounding happens
    ''' here.
    ''' </summary>
    Public ReadOnly Property Week6Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week6Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week6Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' "Week6Hours" is passed twice in this getter, once as the user key and once as the language
    ''' key.
    ''' </summary>
    Public ReadOnly Property Week6Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week6Hours", Label) Then
                Label = Language.GetLanguageString("Week6Hours", "Week 6Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Week 6 does not read Week6Hours here. A loaded 0 does not hide it, unlike ContactHours under
    ''' the same setting.
    ''' </summary>
    Public ReadOnly Property Week6Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week6Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A failed GetItem leaves the earlier model in place, so this keeps returning the previous
    ''' record's week 7 value.
    ''' </summary>
    Public ReadOnly Property Week7Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week7Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week7Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The language fallback text applies only when no user caption exists for "Week7Hours".
    ''' </summary>
    Public ReadOnly Property Week7Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week7Hours", Label) Then
                Label = Language.GetLanguageString("Week7Hours", "Week 7Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' A new member of the visibility enum would reach Case Else here and hide week 7 until a case
    ''' is added.
    ''' </summary>
    Public ReadOnly Property Week7Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week7Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' OrElse stops at the first true test, so the model is not read in the designer for week 8.
    ''' </summary>
    Public ReadOnly Property Week8Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week8Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week8Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The week 8 caption is available before any record loads, because the model is never read
    ''' here.
    ''' </summary>
    Public ReadOnly Property Week8Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week8Hours", Label) Then
                Label = Language.GetLanguageString("Week8Hours", "Week 8Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Example: Hidden returns False for week 8 even when the loaded record holds 40 hours for that
    ''' week.
    ''' </summary>
    Public ReadOnly Property Week8Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week8Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Example: with a loaded week 9 value of 0 this returns 0. The placeholder 1 appears only
    ''' while nothing is loaded.
    ''' </summary>
    Public ReadOnly Property Week9Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week9Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week9Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The user caption for "Week9Hours" takes priority. The language entry of the same key is read
    ''' only when UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property Week9Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week9Hours", Label) Then
                Label = Language.GetLanguageString("Week9Hours", "Week 9Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' The setting is looked up again on every read of this property. No visibility result is kept
    ''' in the class.
    ''' </summary>
    Public ReadOnly Property Week9Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week9Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Week 10 returns a Byte, so a bound control receives a value between 0 and 255.
    ''' </summary>
    Public ReadOnly Property Week10Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week10Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week10Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' Renaming "Week10Hours" in only one of its two calls here would split the user caption from
    ''' the language caption.
    ''' </summary>
    Public ReadOnly Property Week10Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week10Hours", Label) Then
                Label = Language.GetLanguageString("Week10Hours", "Week 10Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' The model is not consulted, so loading a record leaves week 10's visibility as it was.
    ''' </summary>
    Public ReadOnly Property Week10Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week10Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Read through on every access. Setting LKTeacherContractYearModel directly also changes this,
    ''' without going through GetItem.
    ''' </summary>
    Public ReadOnly Property Week11Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week11Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week11Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The week 11 caption comes from user settings or the language table and is the same for every
    ''' loaded record.
    ''' </summary>
    Public ReadOnly Property Week11Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week11Hours", Label) Then
                Label = Language.GetLanguageString("Week11Hours", "Week 11Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visible and VisibleDefault both give True for week 11. Only the hours fields treat
    ''' VisibleDefault differently.
    ''' </summary>
    Public ReadOnly Property Week11Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week11Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Example: a loaded value of 255 is returned as 255, the largest a Byte holds.
    ''' </summary>
    Public ReadOnly Property Week12Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week12Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week12Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The key here must match Week12Hours_Visible, so one user setting entry covers both the week
    ''' 12 caption and its visibility.
    ''' </summary>
    Public ReadOnly Property Week12Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week12Hours", Label) Then
                Label = Language.GetLanguageString("Week12Hours", "Week 12Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Hidden for week 12 affects only this flag. Week12Hours keeps returning the model's value.
    ''' </summary>
    Public ReadOnly Property Week12Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week12Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Until GetItem stores a model, week 13 reads 1, the same placeholder as every other week.
    ''' </summary>
    Public ReadOnly Property Week13Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week13Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week13Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' UserGetLabelDsc decides alone whether the language table is read for "Week13Hours".
    ''' </summary>
    Public ReadOnly Property Week13Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week13Hours", Label) Then
                Label = Language.GetLanguageString("Week13Hours", "Week 13Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' An unlisted visibility result hides week 13. It is not treated as Visible.
    ''' </summary>
    Public ReadOnly Property Week13Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week13Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nothing in this class relates week 14 to ContractedWeeks or to any other week value.
    ''' </summary>
    Public ReadOnly Property Week14Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week14Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week14Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The week 14 caption is recomputed on each read, so caption changes from the language table
    ''' show on the next read.
    ''' </summary>
    Public ReadOnly Property Week14Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week14Hours", Label) Then
                Label = Language.GetLanguageString("Week14Hours", "Week 14Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Only the "Week14Hours" setting is read. Loading or clearing the model does not change this
    ''' flag.
    ''' </summary>
    Public ReadOnly Property Week14Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week14Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Example: no model gives 1, and a model holding 7 for week 15 gives 7.
    ''' </summary>
    Public ReadOnly Property Week15Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week15Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week15Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' A user caption for week 15 replaces the language text entirely. The two are never combined.
    ''' </summary>
    Public ReadOnly Property Week15Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week15Hours", Label) Then
                Label = Language.GetLanguageString("Week15Hours", "Week 15Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Week 15 stays visible under VisibleDefault whatever its hours are, including 0.
    ''' </summary>
    Public ReadOnly Property Week15Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week15Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' If the lookup reply carries no model, this falls back to 1 for week 16 instead of throwing.
    ''' </summary>
    Public ReadOnly Property Week16Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week16Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week16Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' "Week16Hours" serves as the key for the user caption, the language string and the visibility
    ''' setting.
    ''' </summary>
    Public ReadOnly Property Week16Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week16Hours", Label) Then
                Label = Language.GetLanguageString("Week16Hours", "Week 16Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Example: Visible returns True and Hidden returns False for week 16, and the hours play no
    ''' part in either.
    ''' </summary>
    Public ReadOnly Property Week16Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week16Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The design-mode test comes first, so a designer preview shows 1 here even when a model is
    ''' set.
    ''' </summary>
    Public ReadOnly Property Week17Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week17Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week17Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The caption for week 17 does not read the model, so it can be shown before any record
    ''' arrives.
    ''' </summary>
    Public ReadOnly Property Week17Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week17Hours", Label) Then
                Label = Language.GetLanguageString("Week17Hours", "Week 17Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Any setting other than the three listed values hides week 17.
    ''' </summary>
    Public ReadOnly Property Week17Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week17Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Read fresh on every access. Week 18 has no cached copy in this class.
    ''' </summary>
    Public ReadOnly Property Week18Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week18Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week18Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' If user settings supply no caption for "Week18Hours", the language table is asked for the
    ''' same key.
    ''' </summary>
    Public ReadOnly Property Week18Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week18Hours", Label) Then
                Label = Language.GetLanguageString("Week18Hours", "Week 18Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' The value of week 18 is never read here, so a loaded 0 still shows the field under
    ''' VisibleDefault.
    ''' </summary>
    Public ReadOnly Property Week18Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week18Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Example: after a successful GetItem with 12 for week 19, this returns 12. A later failed
    ''' GetItem leaves it at 12.
    ''' </summary>
    Public ReadOnly Property Week19Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week19Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week19Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The week 19 caption keeps its user override across record loads, since it depends only on
    ''' settings and the language table.
    ''' </summary>
    Public ReadOnly Property Week19Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week19Hours", Label) Then
                Label = Language.GetLanguageString("Week19Hours", "Week 19Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Week 19 is hidden only by a Hidden setting or an unlisted result.
    ''' </summary>
    Public ReadOnly Property Week19Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week19Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Byte return type keeps week 20 in 0 to 255. The placeholder is 1.
    ''' </summary>
    Public ReadOnly Property Week20Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week20Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week20Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both lookups for week 20 use "Week20Hours". The number in the key must stay 20.
    ''' </summary>
    Public ReadOnly Property Week20Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week20Hours", Label) Then
                Label = Language.GetLanguageString("Week20Hours", "Week 20Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Setting-only visibility: week 20 ignores its own value, unlike the three hours fields.
    ''' </summary>
    Public ReadOnly Property Week20Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week20Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The model is read only when it is set and the designer is not running. Otherwise the
    ''' constant 1 is returned.
    ''' </summary>
    Public ReadOnly Property Week21Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week21Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week21Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' Empty captions from user settings are shown as is for week 21. Only a False return reaches
    ''' the language table.
    ''' </summary>
    Public ReadOnly Property Week21Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week21Hours", Label) Then
                Label = Language.GetLanguageString("Week21Hours", "Week 21Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Example: VisibleDefault with 0 hours for week 21 returns True.
    ''' </summary>
    Public ReadOnly Property Week21Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week21Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Week 22 passes the model's value through unchanged on every read.
    ''' </summary>
    Public ReadOnly Property Week22Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week22Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week22Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The caption for week 22 is not cached here, so each read repeats the user and language
    ''' lookups.
    ''' </summary>
    Public ReadOnly Property Week22Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week22Hours", Label) Then
                Label = Language.GetLanguageString("Week22Hours", "Week 22Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Week 22 visibility never depends on the loaded record.
    ''' </summary>
    Public ReadOnly Property Week22Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week22Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Example: the unloaded placeholder is 1. A loaded record holding 0 for week 23 returns 0.
    ''' </summary>
    Public ReadOnly Property Week23Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week23Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week23Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The key "Week23Hours" ties this caption to Week23Hours_Visible.
    ''' </summary>
    Public ReadOnly Property Week23Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week23Hours", Label) Then
                Label = Language.GetLanguageString("Week23Hours", "Week 23Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' An unlisted setting result hides week 23, the same as Hidden.
    ''' </summary>
    Public ReadOnly Property Week23Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week23Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' In design mode, week 24 always reads 1, whatever model has been assigned.
    ''' </summary>
    Public ReadOnly Property Week24Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week24Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week24Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' Only when UserGetLabelDsc returns False is the week 24 language lookup made.
    ''' </summary>
    Public ReadOnly Property Week24Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week24Hours", Label) Then
                Label = Language.GetLanguageString("Week24Hours", "Week 24Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Week 24 remains shown under VisibleDefault with any hours value from 0 to 255.
    ''' </summary>
    Public ReadOnly Property Week24Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week24Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Read through each time. Replacing the model changes week 25 on the next read.
    ''' </summary>
    Public ReadOnly Property Week25Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week25Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week25Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The week 25 caption is independent of the model and of the visibility result.
    ''' </summary>
    Public ReadOnly Property Week25Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week25Hours", Label) Then
                Label = Language.GetLanguageString("Week25Hours", "Week 25Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Hidden for week 25 leaves Week25Hours returning its value. Only this flag changes.
    ''' </summary>
    Public ReadOnly Property Week25Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week25Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Example: a loaded value of 30 for week 26 is returned as 30. No model gives 1.
    ''' </summary>
    Public ReadOnly Property Week26Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week26Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week26Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' "Week26Hours" is the key for both lookups. The fallback text is used only on a
    ''' language-table miss.
    ''' </summary>
    Public ReadOnly Property Week26Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week26Hours", Label) Then
                Label = Language.GetLanguageString("Week26Hours", "Week 26Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' The model is never read here, so week 26 visibility is fixed by the setting alone.
    ''' </summary>
    Public ReadOnly Property Week26Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week26Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Week 27 follows the same read-through rule as every week: 1 before loading, the model's
    ''' value after.
    ''' </summary>
    Public ReadOnly Property Week27Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week27Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week27Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' A user caption for week 27 stops the language lookup, even if that caption is empty.
    ''' </summary>
    Public ReadOnly Property Week27Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week27Hours", Label) Then
                Label = Language.GetLanguageString("Week27Hours", "Week 27Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visible and VisibleDefault both show week 27. The setting is the only input.
    ''' </summary>
    Public ReadOnly Property Week27Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week27Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Example: after a GetItem whose reply holds a Nothing model, this drops back to 1 for week
    ''' 28.
    ''' </summary>
    Public ReadOnly Property Week28Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week28Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week28Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The caption key for week 28 must match its visibility key, or settings would apply to
    ''' different fields.
    ''' </summary>
    Public ReadOnly Property Week28Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week28Hours", Label) Then
                Label = Language.GetLanguageString("Week28Hours", "Week 28Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' An unknown visibility result hides week 28 by way of Case Else.
    ''' </summary>
    Public ReadOnly Property Week28Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week28Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The design-mode check comes first, so week 29 reads 1 in the designer even with a model
    ''' assigned.
    ''' </summary>
    Public ReadOnly Property Week29Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week29Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week29Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The week 29 caption is computed again on each read, with no stored copy.
    ''' </summary>
    Public ReadOnly Property Week29Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week29Hours", Label) Then
                Label = Language.GetLanguageString("Week29Hours", "Week 29Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Week 29 visibility does not look at the week's hours, so a loaded 0 still shows under
    ''' VisibleDefault.
    ''' </summary>
    Public ReadOnly Property Week29Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week29Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Example: a model holding 4 for week 30 makes this return 4. Before loading it returns 1.
    ''' </summary>
    Public ReadOnly Property Week30Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week30Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week30Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The language lookup for week 30 runs only if user settings supply nothing for "Week30Hours".
    ''' </summary>
    Public ReadOnly Property Week30Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week30Hours", Label) Then
                Label = Language.GetLanguageString("Week30Hours", "Week 30Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Only a Hidden or unlisted setting removes week 30.
    ''' </summary>
    Public ReadOnly Property Week30Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week30Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Byte type bounds week 31 to 0 to 255. The value is not scaled or checked here.
    ''' </summary>
    Public ReadOnly Property Week31Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week31Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week31Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The week 31 caption depends on settings and the language table only, not on the loaded
    ''' record.
    ''' </summary>
    Public ReadOnly Property Week31Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week31Hours", Label) Then
                Label = Language.GetLanguageString("Week31Hours", "Week 31Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Example: Hidden returns False for week 31 even if the record holds 20 hours for it.
    ''' </summary>
    Public ReadOnly Property Week31Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week31Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Week 32 reads the model on each access, so assigning a new model shows up on the next read.
    ''' </summary>
    Public ReadOnly Property Week32Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week32Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week32Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' Keep "Week32Hours" the same in both calls, so the user and language captions refer to the
    ''' same field.
    ''' </summary>
    Public ReadOnly Property Week32Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week32Hours", Label) Then
                Label = Language.GetLanguageString("Week32Hours", "Week 32Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Week 32 visibility is independent of its value, unlike ContactHours.
    ''' </summary>
    Public ReadOnly Property Week32Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week32Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Example: no model returns 1 for week 33. A loaded 0 returns 0.
    ''' </summary>
    Public ReadOnly Property Week33Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week33Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week33Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' A user caption for week 33 fully replaces the language text.
    ''' </summary>
    Public ReadOnly Property Week33Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week33Hours", Label) Then
                Label = Language.GetLanguageString("Week33Hours", "Week 33Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Any visibility result besides Hidden, Visible and VisibleDefault hides week 33.
    ''' </summary>
    Public ReadOnly Property Week33Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week33Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' In design mode this returns 1 for week 34 whether or not a model exists.
    ''' </summary>
    Public ReadOnly Property Week34Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week34Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week34Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The week 34 caption is the same for every loaded record.
    ''' </summary>
    Public ReadOnly Property Week34Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week34Hours", Label) Then
                Label = Language.GetLanguageString("Week34Hours", "Week 34Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Week 34 shows under VisibleDefault regardless of its hours.
    ''' </summary>
    Public ReadOnly Property Week34Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week34Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The model's week 35 value is returned unchanged on each read once a model is stored.
    ''' </summary>
    Public ReadOnly Property Week35Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week35Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week35Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' When UserGetLabelDsc returns True for "Week35Hours", whatever it set in Label is shown.
    ''' </summary>
    Public ReadOnly Property Week35Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week35Hours", Label) Then
                Label = Language.GetLanguageString("Week35Hours", "Week 35Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' The setting alone decides week 35 visibility. The model is not read.
    ''' </summary>
    Public ReadOnly Property Week35Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week35Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Example: a model holding 9 for week 36 gives 9. No model gives 1.
    ''' </summary>
    Public ReadOnly Property Week36Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week36Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week36Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The week 36 caption is fetched again on every read, so setting changes show on the next
    ''' read.
    ''' </summary>
    Public ReadOnly Property Week36Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week36Hours", Label) Then
                Label = Language.GetLanguageString("Week36Hours", "Week 36Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Hidden for week 36 does not stop Week36Hours from returning the stored value.
    ''' </summary>
    Public ReadOnly Property Week36Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week36Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Week 37 has no validation or transformation here. The Byte from the model is returned as is.
    ''' </summary>
    Public ReadOnly Property Week37Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week37Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week37Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' "Week37Hours" keys both the user and the language lookup. The fallback text applies only to
    ''' the latter.
    ''' </summary>
    Public ReadOnly Property Week37Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week37Hours", Label) Then
                Label = Language.GetLanguageString("Week37Hours", "Week 37Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Example: VisibleDefault with 0 hours for week 37 returns True.
    ''' </summary>
    Public ReadOnly Property Week37Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week37Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Design mode or no model yields 1 for week 38, the shared week placeholder.
    ''' </summary>
    Public ReadOnly Property Week38Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week38Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week38Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The week 38 caption never reads the model, so it is available before GetItem completes.
    ''' </summary>
    Public ReadOnly Property Week38Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week38Hours", Label) Then
                Label = Language.GetLanguageString("Week38Hours", "Week 38Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Unlisted results hide week 38, as they do every field in this class.
    ''' </summary>
    Public ReadOnly Property Week38Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week38Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Read on each access. A failed GetItem leaves week 39 showing the previously loaded value.
    ''' </summary>
    Public ReadOnly Property Week39Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week39Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week39Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The key for week 39 must stay in step with Week39Hours_Visible.
    ''' </summary>
    Public ReadOnly Property Week39Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week39Hours", Label) Then
                Label = Language.GetLanguageString("Week39Hours", "Week 39Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Week 39 visibility ignores its hours entirely.
    ''' </summary>
    Public ReadOnly Property Week39Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week39Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Example: a loaded value of 0 for week 40 returns 0. The placeholder 1 appears only while no
    ''' model is stored.
    ''' </summary>
    Public ReadOnly Property Week40Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week40Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week40Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' A user caption for week 40 skips the language lookup.
    ''' </summary>
    Public ReadOnly Property Week40Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week40Hours", Label) Then
                Label = Language.GetLanguageString("Week40Hours", "Week 40Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Visible and VisibleDefault give the same result for week 40.
    ''' </summary>
    Public ReadOnly Property Week40Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week40Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Week 41 is read straight from the model each time. Nothing is cached.
    ''' </summary>
    Public ReadOnly Property Week41Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week41Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week41Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both lookups for week 41 use the key "Week41Hours".
    ''' </summary>
    Public ReadOnly Property Week41Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week41Hours", Label) Then
                Label = Language.GetLanguageString("Week41Hours", "Week 41Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Hidden is the only listed setting that hides week 41.
    ''' </summary>
    Public ReadOnly Property Week41Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week41Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' In the designer, week 42 shows 1 because design mode is tested before the model.
    ''' </summary>
    Public ReadOnly Property Week42Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week42Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week42Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The week 42 caption does not depend on which record is loaded.
    ''' </summary>
    Public ReadOnly Property Week42Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week42Hours", Label) Then
                Label = Language.GetLanguageString("Week42Hours", "Week 42Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Week 42 stays visible under VisibleDefault even with 0 hours loaded.
    ''' </summary>
    Public ReadOnly Property Week42Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week42Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Example: a model with 15 for week 43 returns 15. A Nothing model returns 1.
    ''' </summary>
    Public ReadOnly Property Week43Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week43Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week43Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The language table is asked for "Week43Hours" only after UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property Week43Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week43Hours", Label) Then
                Label = Language.GetLanguageString("Week43Hours", "Week 43Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' The loaded record never affects week 43 visibility.
    ''' </summary>
    Public ReadOnly Property Week43Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week43Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Byte return keeps week 44 within 0 to 255.
    ''' </summary>
    Public ReadOnly Property Week44Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week44Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week44Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The week 44 caption is recomputed each time it is read.
    ''' </summary>
    Public ReadOnly Property Week44Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week44Hours", Label) Then
                Label = Language.GetLanguageString("Week44Hours", "Week 44Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Example: Hidden for week 44 returns False with any hours value.
    ''' </summary>
    Public ReadOnly Property Week44Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week44Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Week 45 returns 1 until a model is stored, then the model's value.
    ''' </summary>
    Public ReadOnly Property Week45Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week45Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week45Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The key for week 45 is shared with its visibility check, so one settings entry governs both.
    ''' </summary>
    Public ReadOnly Property Week45Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week45Hours", Label) Then
                Label = Language.GetLanguageString("Week45Hours", "Week 45Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' An unlisted result hides week 45.
    ''' </summary>
    Public ReadOnly Property Week45Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week45Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Read through every time. Assigning LKTeacherContractYearModel directly also updates week 46.
    ''' </summary>
    Public ReadOnly Property Week46Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week46Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week46Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' An empty user caption for week 46 is shown as empty, since only a False return triggers the
    ''' language lookup.
    ''' </summary>
    Public ReadOnly Property Week46Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week46Hours", Label) Then
                Label = Language.GetLanguageString("Week46Hours", "Week 46Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Week 46 visibility depends only on the "Week46Hours" setting.
    ''' </summary>
    Public ReadOnly Property Week46Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week46Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Example: no model gives 1 for week 47. A loaded 8 gives 8.
    ''' </summary>
    Public ReadOnly Property Week47Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week47Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week47Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The week 47 caption is unaffected by GetItem.
    ''' </summary>
    Public ReadOnly Property Week47Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week47Hours", Label) Then
                Label = Language.GetLanguageString("Week47Hours", "Week 47Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Week 47 is shown under VisibleDefault at any value, including 0.
    ''' </summary>
    Public ReadOnly Property Week47Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week47Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Design mode forces 1 for week 48 even with a model set.
    ''' </summary>
    Public ReadOnly Property Week48Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week48Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week48Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both calls for week 48 must use the same key, so the user caption and the language caption
    ''' stay paired.
    ''' </summary>
    Public ReadOnly Property Week48Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week48Hours", Label) Then
                Label = Language.GetLanguageString("Week48Hours", "Week 48Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Hidden or an unlisted setting removes week 48. Nothing else does.
    ''' </summary>
    Public ReadOnly Property Week48Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week48Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The model's week 49 value is returned on each read, unchanged.
    ''' </summary>
    Public ReadOnly Property Week49Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week49Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week49Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The week 49 caption is fetched again on every read.
    ''' </summary>
    Public ReadOnly Property Week49Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week49Hours", Label) Then
                Label = Language.GetLanguageString("Week49Hours", "Week 49Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Example: VisibleDefault with 0 hours for week 49 returns True.
    ''' </summary>
    Public ReadOnly Property Week49Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week49Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Week 50 returns 1 before any record is loaded, matching every other week.
    ''' </summary>
    Public ReadOnly Property Week50Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week50Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week50Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The language text for week 50 is used only when user settings give no caption.
    ''' </summary>
    Public ReadOnly Property Week50Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week50Hours", Label) Then
                Label = Language.GetLanguageString("Week50Hours", "Week 50Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' The week 50 value plays no part in this result.
    ''' </summary>
    Public ReadOnly Property Week50Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week50Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Example: a model holding 2 for week 51 returns 2. Without a model the result is 1.
    ''' </summary>
    Public ReadOnly Property Week51Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week51Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week51Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The key "Week51Hours" links this caption to Week51Hours_Visible.
    ''' </summary>
    Public ReadOnly Property Week51Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week51Hours", Label) Then
                Label = Language.GetLanguageString("Week51Hours", "Week 51Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' An unlisted result hides week 51.
    ''' </summary>
    Public ReadOnly Property Week51Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week51Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Read through on each access. Week 52 changes as soon as the stored model is replaced.
    ''' </summary>
    Public ReadOnly Property Week52Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week52Hours
        Get
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                Return LKTeacherContractYearModel.Week52Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' The week 52 caption is the same for every record, because the model is not read.
    ''' </summary>
    Public ReadOnly Property Week52Hours_Label() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week52Hours", Label) Then
                Label = Language.GetLanguageString("Week52Hours", "Week 52Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Hidden for week 52 leaves Week52Hours still returning its value.
    ''' </summary>
    Public ReadOnly Property Week52Hours_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Week52Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Last of the 53 week values. It follows the same placeholder and Byte range rules as
    ''' Week1Hours.
    ''' </summary>
    Public ReadOnly Property Week53Hours() As System.Byte Implements ILKTeacherContractYearViewModel.Week53Hours
        Get
            ' In design mode or with no model this returns 1, like every other week.
            If Bootstrapper.isDesignMode OrElse LKTeacherContractYearModel Is Nothing Then
                Return 1
            Else
                ' After a successful GetItem this is the loaded record's week 53 value, read fresh
                ' each time.
                Return LKTeacherContractYearModel.Week53Hours
            End If
        End Get
    End Property
    ''' <summary>
    ''' Key Week53Hours is shared with Week53Hours_Visible.
    ''' </summary>
    Public ReadOnly Property Week53Hours_Label() As String
        Get
            ' A user caption for "Week53Hours" wins. The language table is consulted only when
            ' UserGetLabelDsc returns False.
            Dim Label As String = ""
            If Not UserGetLabelDsc("Week53Hours", Label) Then
                Label = Language.GetLanguageString("Week53Hours", "Week 53Hours")
            End If
            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Same rules as every week field: VisibleDefault shows it regardless of its hours.
    ''' </summary>
    Public ReadOnly Property Week53Hours_Visible() As Boolean
        Get
            ' Only the setting is read. Loading a record leaves week 53 visibility unchanged.
            Select Case UserCodeCheckVisibility("Week53Hours")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Loads one record by ID into LKTeacherContractYearModel. Callers must await the task
    ''' before reading any value, label or visibility property that should reflect the new
    ''' record. An exception from the proxy call surfaces through the task and leaves the model
    ''' unchanged.
    ''' </summary>
    Public Overloads Async Function GetItem(ByVal ID As Guid) As Threading.Tasks.Task(Of ServerReplyContext)
        ' A new proxy is created on every call, so nothing is kept between lookups in this
        ' class.
        Dim Proxy As New TeacherContractYearProxy
        ' The ID and the constant False are passed to the proxy, and every call from this class
        ' passes False. The await suspends GetItem until the lookup completes, and the reply's
        ' Success flag then decides whether the model is replaced.
        Dim Reply As ServerLKModelReplyContext(Of LKTeacherContractYearModel) = Await Proxy.TeacherContractYearLookupItemAsync(ID, False)
        ' On failure the reply is handed back as-is and LKTeacherContractYearModel keeps
        ' whatever it held before, so the screen goes on showing the previous record, or the
        ' placeholders if none was loaded.
        If Not Reply.Success Then Return Reply.ToServerReplyContext
        ' The model is replaced only after the awaited lookup has finished. If the reply
        ' carries no model, every value getter drops back to its design-mode placeholder
        ' instead of throwing.
        Me.LKTeacherContractYearModel = Reply.Model
        ' On success the caller gets a freshly constructed context, not the reply, so nothing
        ' else the lookup returned is passed on.
        Return New ServerReplyContext
    End Function

End Class
