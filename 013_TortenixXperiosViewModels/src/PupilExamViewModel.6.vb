' Exposes fields of the pupil and teacher rows linked to an exam as read-only view-model
' properties. Each field comes as a group of getters: a value getter that reads through the
' PupilID_PupilLK or TeacherID_TeacherLK lookup, a _Label that prefers a user-defined caption over
' the language table, a _Visible that combines the UserCodeCheckVisibility rule with ViewMode,
' and, for dates, a _Formatted text. Most _Visible getters call their value getter, so visibility
' in Read mode depends on the lookup being loaded. In design mode the value getters return fixed
' placeholders and never touch the lookups. No state is kept here; every getter recomputes on each
' read.
Option Explicit On
Option Infer On
Option Strict On

Imports System.ComponentModel.DataAnnotations
Imports System.Xml.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading

Partial Public Class PupilExamViewModel
#Region "Child Lookup Columns"

#Region "Parent: tblPupil"


    ''' <summary>
    ''' Caption for the pupil's ConsentGiven3 column. UserGetLabelDsc is asked first under the key
    ''' "PupilID_ConsentGiven3", and only when it returns False is the language table consulted with
    ''' "ConsentGiven3", whose second argument is the default text. Every _Label getter in this
    ''' class keeps this order, so a user-defined caption always takes precedence over the
    ''' translated one.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven3_Label As String
        Get
            ' Starts empty, so if UserGetLabelDsc returns True without filling s, the caption
            ' shown is the empty string rather than the language text.
            Dim s As String = ""
            If (UserGetLabelDsc("PupilID_ConsentGiven3", s) = False) Then
                s = XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Visibility for a boolean column. An explicit Hide or Show from UserCodeCheckVisibility wins
    ''' regardless of mode. With Notspecified, both branches of the inner Select return True, so the
    ''' field shows in Edit and in every other ViewMode. Unlike the text and date columns below, a
    ''' boolean has no empty state to hide on.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns something other than Hide, Show or
            ' Notspecified. The field is then hidden.
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Reads ConsentGiven4 from the pupil row behind PupilID_PupilLK. The VSEditor attribute
    ''' records the source table and column for this property. The type is a plain Boolean, so an
    ''' unloaded pupil and an unticked consent both read as False.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven4")>
    Public ReadOnly Property PupilID_ConsentGiven4 As Boolean
        Get

            ' The design-mode check comes before the lookup, so a designer surface gets a constant
            ' without any data access.
            If Bootstrapper.IsDesignMode Then Return False

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKPupil.vb

            Dim ParentObject = PupilID_PupilLK
            ' No linked pupil gives False rather than Nothing, because the property type is not
            ' nullable.
            If ParentObject Is Nothing Then Return False
            Return ParentObject.ConsentGiven4


        End Get
    End Property

    ''' <summary>
    ''' The key "PupilID_ConsentGiven4" is tried for a user-defined caption, then "ConsentGiven4" in
    ''' the language table, with "Consent Given 4" as the final default.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven4_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("PupilID_ConsentGiven4", s) = False) Then
                s = XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Same decision as the other consent flags. Only an explicit Hide rule, or an unrecognised
    ''' rule result, hides this field. The value itself never affects visibility.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Reads ConsentGiven5 through the pupil lookup. The getter is re-evaluated on every read, so a
    ''' binding sees the pupil's current value each time it asks.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven5")>
    Public ReadOnly Property PupilID_ConsentGiven5 As Boolean
        Get

            If Bootstrapper.IsDesignMode Then Return False

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKPupil.vb

            Dim ParentObject = PupilID_PupilLK
            ' An unloaded pupil lookup reads as False, the same as an unticked flag.
            If ParentObject Is Nothing Then Return False
            Return ParentObject.ConsentGiven5


        End Get
    End Property

    ''' <summary>
    ''' Follows the same override-then-language order as the other _Label getters, under the keys
    ''' "PupilID_ConsentGiven5" and "ConsentGiven5".
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven5_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("PupilID_ConsentGiven5", s) = False) Then
                s = XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' With Notspecified this field is shown in every view mode, because it is a Boolean with no
    ''' blank state.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Last of the consent flags. Same lookup path and False defaults as ConsentGiven4 and
    ''' ConsentGiven5.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven6")>
    Public ReadOnly Property PupilID_ConsentGiven6 As Boolean
        Get

            If Bootstrapper.IsDesignMode Then Return False

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKPupil.vb

            Dim ParentObject = PupilID_PupilLK
            ' A missing pupil gives False.
            If ParentObject Is Nothing Then Return False
            Return ParentObject.ConsentGiven6


        End Get
    End Property

    ''' <summary>
    ''' Caption keys are "PupilID_ConsentGiven6" for the user override and "ConsentGiven6" for the
    ''' language table.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven6_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("PupilID_ConsentGiven6", s) = False) Then
                s = XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Shown unless the user rule says Hide or returns an unhandled value.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' First text column from the pupil row. MaxLength 256 is passed to the VSEditor attribute
    ''' alongside the table and column names.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsName", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsName As String
        Get

            ' The design-time placeholder is a non-empty bracketed text, so the Read-mode empty
            ' check below shows the field in a designer.
            If Bootstrapper.IsDesignMode Then Return "(DoctorsName Value)"

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKPupil.vb

            Dim ParentObject = PupilID_PupilLK
            ' With no linked pupil the result is Nothing, not "". The _Visible getter treats both
            ' the same.
            If ParentObject Is Nothing Then Return Nothing
            Return ParentObject.DoctorsName


        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key "DoctorsName", with default text "Doctors Name".
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsName_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("PupilID_DoctorsName", s) = False) Then
                s = XperiosLanguage.GetLanguageString("DoctorsName", "Doctors Name")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Text-column visibility. Hide and Show rules win outright. With Notspecified, Read mode hides
    ''' the field when it holds no text, while Edit and every other mode always show it, so the user
    ''' can still fill it in. For example, in Read mode a blank name gives False, and in Edit mode
    ''' the same blank name gives True.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' VB string equality treats Nothing as equal to "", so a missing pupil
                            ' lookup and an empty name both hide the field here.
                            If PupilID_DoctorsName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Same pattern as DoctorsName, with MaxLength 256 on the VSEditor attribute.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsSurgery", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsSurgery As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(DoctorsSurgery Value)"

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKPupil.vb

            Dim ParentObject = PupilID_PupilLK
            ' Nothing when the pupil lookup is empty.
            If ParentObject Is Nothing Then Return Nothing
            Return ParentObject.DoctorsSurgery


        End Get
    End Property

    ''' <summary>
    ''' The caption uses the override key "PupilID_DoctorsSurgery", then the language key
    ''' "DoctorsSurgery".
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsSurgery_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("PupilID_DoctorsSurgery", s) = False) Then
                s = XperiosLanguage.GetLanguageString("DoctorsSurgery", "Doctors Surgery")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' In Read mode the field is hidden when the surgery text is Nothing or "". Otherwise it is
    ''' shown unless a user rule says Hide.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsSurgery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsSurgery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' Calls the value getter, which goes through PupilID_PupilLK again on
                            ' every visibility check.
                            If PupilID_DoctorsSurgery = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Longer text column. The VSEditor attribute carries MaxLength 1000 here, against 256 for the
    ''' name and surgery fields.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsAddress", MaxLength:=1000)>
    Public ReadOnly Property PupilID_DoctorsAddress As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(DoctorsAddress Value)"

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKPupil.vb

            Dim ParentObject = PupilID_PupilLK
            ' Returns Nothing for a missing pupil. The Read-mode check below counts that as empty.
            If ParentObject Is Nothing Then Return Nothing
            Return ParentObject.DoctorsAddress


        End Get
    End Property

    ''' <summary>
    ''' The fallback language entry is "DoctorsAddress", with default "Doctors Address".
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsAddress_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("PupilID_DoctorsAddress", s) = False) Then
                s = XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Read mode hides an empty address. All other modes show it when no user rule applies.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If PupilID_DoctorsAddress = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Short text column, with MaxLength 20 on the VSEditor attribute.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsTelNo", MaxLength:=20)>
    Public ReadOnly Property PupilID_DoctorsTelNo As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(DoctorsTelNo Value)"

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKPupil.vb

            Dim ParentObject = PupilID_PupilLK
            ' No linked pupil gives Nothing.
            If ParentObject Is Nothing Then Return Nothing
            Return ParentObject.DoctorsTelNo


        End Get
    End Property

    ''' <summary>
    ''' The caption key is "PupilID_DoctorsTelNo". The language fallback is "DoctorsTelNo", with
    ''' default "Doctors Tel No".
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsTelNo_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("PupilID_DoctorsTelNo", s) = False) Then
                s = XperiosLanguage.GetLanguageString("DoctorsTelNo", "Doctors Tel No")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Read mode when the number is Nothing or "". Otherwise it follows the common
    ''' rule-then-mode logic.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If PupilID_DoctorsTelNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Nullable date from the pupil row. The return type is Date?, so "no date" is expressible,
    ''' unlike the Boolean columns.
    ''' </summary>
    <VSEditor("tblPupil", "AssistedPurchaseDate")>
    Public ReadOnly Property PupilID_AssistedPurchaseDate As Date?
        Get

            ' The design-mode placeholder is built by converting a literal string with CType. The
            ' string is parsed at run time, so the conversion depends on the current culture
            ' accepting that text.
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKPupil.vb

            Dim ParentObject = PupilID_PupilLK
            ' Nothing here becomes a Date? without a value, which the _Formatted and _Visible
            ' getters test for.
            If ParentObject Is Nothing Then Return Nothing
            Return ParentObject.AssistedPurchaseDate


        End Get
    End Property

    ''' <summary>
    ''' Display text for the date. A user formatter registered under "PupilID_AssistedPurchaseDate"
    ''' takes precedence. Otherwise a present date is written with the pattern dd-MMM-yy: a
    ''' two-digit day, the month abbreviation of the current UI culture, and a two-digit year. A
    ''' missing date leaves s as "".
    ''' </summary>
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Formatted As String
        Get
            Dim s As String = ""
            If (UserGetFormattedValue("PupilID_AssistedPurchaseDate", s) = False) Then
                ' The value getter runs twice on this line, once for HasValue and once for the
                ' format argument, and each call reads the pupil lookup. The UI culture, not the
                ' formatting culture, chooses the month name.
                If (PupilID_AssistedPurchaseDate.HasValue) Then s = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_AssistedPurchaseDate)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The caption uses "PupilID_AssistedPurchaseDate" for the override, then the language key
    ''' "AssistedPurchaseDate".
    ''' </summary>
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("PupilID_AssistedPurchaseDate", s) = False) Then
                s = XperiosLanguage.GetLanguageString("AssistedPurchaseDate", "Assisted Purchase Date")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Date-column visibility. In Read mode the field is hidden when the date has no value. Edit
    ''' and all other modes show it so a date can be entered.
    ''' </summary>
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AssistedPurchaseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            ' Is Nothing on a Date? is True exactly when it has no value, which
                            ' covers both an empty column and a missing pupil lookup.
                            If PupilID_AssistedPurchaseDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "Parent: tblTeacher"


    ''' <summary>
    ''' Teacher fields follow the same scheme as the pupil ones, but read through
    ''' TeacherID_TeacherLK.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property TeacherID_DateStarted As Date?
        Get

            ' Same culture-dependent placeholder conversion as the pupil date above.
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKTeacher.vb

            Dim ParentObject = TeacherID_TeacherLK
            ' No linked teacher gives a Date? without a value.
            If ParentObject Is Nothing Then Return Nothing
            Return ParentObject.DateStarted


        End Get
    End Property

    ''' <summary>
    ''' A user formatter under "TeacherID_DateStarted" wins. Otherwise the dd-MMM-yy pattern in the
    ''' current UI culture is used, and an absent date gives "".
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Formatted As String
        Get
            Dim s As String = ""
            If (UserGetFormattedValue("TeacherID_DateStarted", s) = False) Then
                If (TeacherID_DateStarted.HasValue) Then s = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateStarted)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Language fallback key "DateStarted", default "Date Started".
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("TeacherID_DateStarted", s) = False) Then
                s = XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Read mode hides the field when no start date is available. Other modes show it.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If TeacherID_DateStarted Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Same nullable-date handling as DateStarted, for the DateFinished column.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property TeacherID_DateFinished As Date?
        Get

            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKTeacher.vb

            Dim ParentObject = TeacherID_TeacherLK
            ' With no teacher row the result has no value, so the formatted text is "" and Read
            ' mode hides the field.
            If ParentObject Is Nothing Then Return Nothing
            Return ParentObject.DateFinished


        End Get
    End Property

    ''' <summary>
    ''' The formatted text comes from the user formatter first, then from the dd-MMM-yy pattern only
    ''' when a date is present.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Formatted As String
        Get
            Dim s As String = ""
            If (UserGetFormattedValue("TeacherID_DateFinished", s) = False) Then
                If (TeacherID_DateFinished.HasValue) Then s = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateFinished)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Caption keys are "TeacherID_DateFinished" and "DateFinished".
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("TeacherID_DateFinished", s) = False) Then
                s = XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' In Read mode the field appears only once a finish date exists.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DateFinished")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If TeacherID_DateFinished Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Text column with MaxLength 20 on the VSEditor attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property TeacherID_PayReference As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(PayReference Value)"

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKTeacher.vb

            Dim ParentObject = TeacherID_TeacherLK
            ' Nothing when there is no linked teacher. The visibility check treats that as empty.
            If ParentObject Is Nothing Then Return Nothing
            Return ParentObject.PayReference


        End Get
    End Property

    ''' <summary>
    ''' Language fallback key "PayReference", default "Pay Reference".
    ''' </summary>
    Public ReadOnly Property TeacherID_PayReference_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("TeacherID_PayReference", s) = False) Then
                s = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Read mode hides a blank or missing pay reference. Other modes show it.
    ''' </summary>
    Public ReadOnly Property TeacherID_PayReference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PayReference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If TeacherID_PayReference = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Nullable date column read from the teacher row.
    ''' </summary>
    <VSEditor("tblTeacher", "DOB")>
    Public ReadOnly Property TeacherID_DOB As Date?
        Get

            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKTeacher.vb

            Dim ParentObject = TeacherID_TeacherLK
            ' No teacher row gives a Date? with no value.
            If ParentObject Is Nothing Then Return Nothing
            Return ParentObject.DOB


        End Get
    End Property

    ''' <summary>
    ''' The dd-MMM-yy fallback pattern yields a two-digit year, so the century is not shown.
    ''' </summary>
    Public ReadOnly Property TeacherID_DOB_Formatted As String
        Get
            Dim s As String = ""
            If (UserGetFormattedValue("TeacherID_DOB", s) = False) Then
                If (TeacherID_DOB.HasValue) Then s = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DOB)
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The language key and the default text are both "DOB".
    ''' </summary>
    Public ReadOnly Property TeacherID_DOB_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("TeacherID_DOB", s) = False) Then
                s = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Read mode when there is no date. Otherwise the common rules apply.
    ''' </summary>
    Public ReadOnly Property TeacherID_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If TeacherID_DOB Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Boolean teacher column. A missing teacher reads as False, the same as an unqualified
    ''' teacher.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property TeacherID_QualifiedTeacher As Boolean
        Get

            If Bootstrapper.IsDesignMode Then Return False

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKTeacher.vb

            Dim ParentObject = TeacherID_TeacherLK
            ' False, not Nothing, because the property type is a plain Boolean.
            If ParentObject Is Nothing Then Return False
            Return ParentObject.QualifiedTeacher


        End Get
    End Property

    ''' <summary>
    ''' Caption keys are "TeacherID_QualifiedTeacher" and "QualifiedTeacher".
    ''' </summary>
    Public ReadOnly Property TeacherID_QualifiedTeacher_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("TeacherID_QualifiedTeacher", s) = False) Then
                s = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Like the pupil consent flags, this field is shown in every view mode unless a user rule
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property TeacherID_QualifiedTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_QualifiedTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Text column with MaxLength 12 on the VSEditor attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property TeacherID_DfEENo As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(DfEENo Value)"

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKTeacher.vb

            Dim ParentObject = TeacherID_TeacherLK
            ' Nothing when the teacher lookup is empty.
            If ParentObject Is Nothing Then Return Nothing
            Return ParentObject.DfEENo


        End Get
    End Property

    ''' <summary>
    ''' The fallback default text is the literal "Df EENo", used when neither a user caption nor a
    ''' language entry supplies one.
    ''' </summary>
    Public ReadOnly Property TeacherID_DfEENo_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("TeacherID_DfEENo", s) = False) Then
                s = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Read mode hides the field when the text is Nothing or "". Other modes show it.
    ''' </summary>
    Public ReadOnly Property TeacherID_DfEENo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DfEENo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If TeacherID_DfEENo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Text column with MaxLength 30.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property TeacherID_TravelBase As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(TravelBase Value)"

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKTeacher.vb

            Dim ParentObject = TeacherID_TeacherLK
            ' A missing teacher gives Nothing, which the Read-mode check counts as empty.
            If ParentObject Is Nothing Then Return Nothing
            Return ParentObject.TravelBase


        End Get
    End Property

    ''' <summary>
    ''' Language fallback key "TravelBase", default "Travel Base".
    ''' </summary>
    Public ReadOnly Property TeacherID_TravelBase_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("TeacherID_TravelBase", s) = False) Then
                s = XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Read mode when empty. Otherwise it follows the shared rule-then-mode order.
    ''' </summary>
    Public ReadOnly Property TeacherID_TravelBase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_TravelBase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If TeacherID_TravelBase = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid column holding a reference value. The getter returns only the identifier, with
    ''' no display text resolved here.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property TeacherID_Area As Guid?
        Get

            ' The design-mode value comes from Guid.Parse of a fixed literal, so the designer gets
            ' a Guid with a value rather than Nothing.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKTeacher.vb

            Dim ParentObject = TeacherID_TeacherLK
            ' With no teacher row the result is a Guid? without a value.
            If ParentObject Is Nothing Then Return Nothing
            Return ParentObject.Area


        End Get
    End Property

    ''' <summary>
    ''' The language key and the default text are both "Area".
    ''' </summary>
    Public ReadOnly Property TeacherID_Area_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("TeacherID_Area", s) = False) Then
                s = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' In Read mode the field is hidden when no Guid is set. In Edit and other modes it is shown.
    ''' </summary>
    Public ReadOnly Property TeacherID_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If TeacherID_Area Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Another nullable Guid reference, handled exactly like Area.
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property TeacherID_Faculty As Guid?
        Get

            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKTeacher.vb

            Dim ParentObject = TeacherID_TeacherLK
            ' Nothing when the teacher lookup is missing.
            If ParentObject Is Nothing Then Return Nothing
            Return ParentObject.Faculty


        End Get
    End Property

    ''' <summary>
    ''' Caption keys are "TeacherID_Faculty" and "Faculty".
    ''' </summary>
    Public ReadOnly Property TeacherID_Faculty_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("TeacherID_Faculty", s) = False) Then
                s = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Read mode hides a field with no Guid. Other modes show it unless a rule says Hide.
    ''' </summary>
    Public ReadOnly Property TeacherID_Faculty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If TeacherID_Faculty Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid column read from the teacher row, with the same design-mode and missing-row
    ''' handling as Area and Faculty.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property TeacherID_LineManager As Guid?
        Get

            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKTeacher.vb

            Dim ParentObject = TeacherID_TeacherLK
            ' A missing teacher gives a Guid? without a value.
            If ParentObject Is Nothing Then Return Nothing
            Return ParentObject.LineManager


        End Get
    End Property

    ''' <summary>
    ''' Language fallback key "LineManager", default "Line Manager".
    ''' </summary>
    Public ReadOnly Property TeacherID_LineManager_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("TeacherID_LineManager", s) = False) Then
                s = XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The Is Nothing test on a Guid? is True only when no identifier is set, which hides the field
    ''' in Read mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_LineManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If TeacherID_LineManager Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Long text column, with MaxLength 1000 like the doctor's address.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)>
    Public ReadOnly Property TeacherID_TeacherQualification As String
        Get

            If Bootstrapper.IsDesignMode Then Return "(TeacherQualification Value)"

            '// Q: Is the first get in the chain?
            '//      LOOK IN: /ViewModels/ListItemDetailViewModel.LKTeacher.vb

            Dim ParentObject = TeacherID_TeacherLK
            ' Nothing when the teacher lookup is empty.
            If ParentObject Is Nothing Then Return Nothing
            Return ParentObject.TeacherQualification


        End Get
    End Property

    ''' <summary>
    ''' Caption keys are "TeacherID_TeacherQualification" and "TeacherQualification".
    ''' </summary>
    Public ReadOnly Property TeacherID_TeacherQualification_Label As String
        Get
            Dim s As String = ""
            If (UserGetLabelDsc("TeacherID_TeacherQualification", s) = False) Then
                s = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The last field in this group follows the same text rule: hidden in Read mode when Nothing or
    ''' "", shown otherwise unless the user rule decides.
    ''' </summary>
    Public ReadOnly Property TeacherID_TeacherQualification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_TeacherQualification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If TeacherID_TeacherQualification = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region


#End Region
End Class
