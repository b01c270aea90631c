' Exposes the moderator's teacher record as read-only values on this view model, each paired with
' a display label and a visibility flag, plus a formatted string for each date. Every value getter
' reads one member of Moderator_TeacherLK, returns Nothing when that record is absent, and returns
' a fixed placeholder while Bootstrapper.IsDesignMode is True. Label getters let UserGetLabelDsc
' answer first and fall back to EnsembleViewModel.GetTextString. Visibility getters combine
' UserCodeCheckVisibility with ViewMode and, for most fields, with whether the value getter
' returned something. Date formatting likewise lets UserGetFormattedValue answer before applying a
' built-in pattern.
Imports System
Imports System.Linq
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports System.Data.SqlClient
Imports Db = Tortenix.Models

Partial Public Class VisionAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"

#Region "Model helper properties"

#Region "Loading Lookup Keys"

#End Region

#End Region


#Region "LookupEditor Lookup Properties"

#Region "Moderator_TeacherLK LookupEditor Properties"

#Region "Moderator_TeacherLK Editing Properties"

    ''' <summary>
    ''' Label for the expenses code. The key "Moderator_ExpensesCode" goes to UserGetLabelDsc
    ''' together with ret. Only when that call returns False is the text fetched from
    ''' EnsembleViewModel.GetTextString, using key "ExpensesCode" and "Expenses Code" as its second
    ''' argument.
    ''' </summary>
    Public ReadOnly Property Moderator_ExpensesCode_Label() As String
        Get
            ' Because ret starts as "" rather than Nothing, a True result from UserGetLabelDsc
            ' that leaves ret untouched still yields an empty string and never Nothing.
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_ExpensesCode", ret) = False Then
                ret = EnsembleViewModel.GetTextString("ExpensesCode", "Expenses Code")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the expenses code. CANNOTSEE gives False and CANALWAYSSEE gives True.
    ''' DOINGDESIGN depends on ViewMode and on the value. Any other result of
    ''' UserCodeCheckVisibility falls through to the closing Return False.
    ''' </summary>
    Public ReadOnly Property Moderator_ExpensesCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_ExpensesCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.CANNOTSEE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CANALWAYSSEE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DOINGDESIGN
                    ' Under DOINGDESIGN, only the WholeRecord view hides a blank field. Every
                    ' other ViewMode shows the field even when it is empty.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.WholeRecord Then
                        ' VB's = operator on strings treats Nothing as equal to "", so both a
                        ' Nothing code and an empty code hide the field in WholeRecord mode.
                        If Me.Moderator_ExpensesCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the visibility result is none of the three handled cases, so an
            ' unrecognised setting hides the field rather than showing it.
            Return False
        End Get
    End Property

#End Region
#End Region


#End Region

#Region "Field Properties"

#Region "Moderator_TeacherLK Fields Storage"

#Region "Area"


    ''' <summary>
    ''' Area identifier taken from the moderator's teacher record. The attribute carries table
    ''' "tblTeacher" and column "Area". Nothing is written back, because the property is read-only.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property Moderator_Area() As Guid?
        Get
            ' The design-mode test runs before Moderator_TeacherLK is touched. This gives a
            ' designer surface a non-null Guid with no record loaded, and so makes
            ' Moderator_Area_Visible treat the field as filled in.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' With no teacher record the getter returns Nothing instead of dereferencing.
                ' Moderator_Area_Visible then reads that Nothing as an empty field.
                If Me.Moderator_TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.Moderator_TeacherLK.Area
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for Area. "Area" serves as both the lookup key and the second argument passed to
    ''' GetTextString when UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property Moderator_Area_Label() As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_Area", ret) = False Then
                ret = EnsembleViewModel.GetTextString("Area", "Area")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of Area. Example: with DOINGDESIGN, ViewMode WholeRecord and no teacher record,
    ''' Moderator_Area is Nothing, so the result is False. With the same setting in any other
    ''' ViewMode the result is True.
    ''' </summary>
    Public ReadOnly Property Moderator_Area_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.CANNOTSEE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CANALWAYSSEE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DOINGDESIGN
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.WholeRecord Then
                        ' A Guid? is tested with Is Nothing, so any Guid counts as present. Only a
                        ' missing value hides the field.
                        If Me.Moderator_Area Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Faculty"


    ''' <summary>
    ''' Faculty identifier from the teacher record, following the same pattern: placeholder in
    ''' design mode, Nothing without a record, otherwise the record's Faculty.
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property Moderator_Faculty() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A missing Moderator_TeacherLK yields Nothing, which in turn hides the field in
                ' WholeRecord design mode.
                If Me.Moderator_TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.Moderator_TeacherLK.Faculty
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for Faculty. A True result from UserGetLabelDsc skips the GetTextString lookup.
    ''' </summary>
    Public ReadOnly Property Moderator_Faculty_Label() As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_Faculty", ret) = False Then
                ret = EnsembleViewModel.GetTextString("Faculty", "Faculty")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of Faculty. It calls Moderator_Faculty, so in design mode the placeholder Guid
    ''' counts as a value and the field is shown.
    ''' </summary>
    Public ReadOnly Property Moderator_Faculty_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.CANNOTSEE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CANALWAYSSEE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DOINGDESIGN
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.WholeRecord Then
                        If Me.Moderator_Faculty Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "TeacherContract"


    ''' <summary>
    ''' Teacher contract identifier from the teacher record. The attribute carries table
    ''' "tblTeacher" and column "TeacherContract".
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherContract")>
    Public ReadOnly Property Moderator_TeacherContract() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Without a teacher record this returns Nothing rather than raising on the missing
                ' object.
                If Me.Moderator_TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.Moderator_TeacherLK.TeacherContract
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for TeacherContract. It falls back to GetTextString with "Teacher Contract" when
    ''' UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property Moderator_TeacherContract_Label() As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_TeacherContract", ret) = False Then
                ret = EnsembleViewModel.GetTextString("TeacherContract", "Teacher Contract")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of TeacherContract. In WholeRecord design mode it is hidden exactly when
    ''' Moderator_TeacherContract returns Nothing.
    ''' </summary>
    Public ReadOnly Property Moderator_TeacherContract_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.CANNOTSEE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CANALWAYSSEE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DOINGDESIGN
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.WholeRecord Then
                        If Me.Moderator_TeacherContract Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "LineManager"


    ''' <summary>
    ''' Line manager identifier from the teacher record. Like the other Guid? fields, it is Nothing
    ''' when no record is present.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property Moderator_LineManager() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This null guard is what lets Moderator_LineManager_Visible rely on Is Nothing
                ' instead of checking the record itself.
                If Me.Moderator_TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.Moderator_TeacherLK.LineManager
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for LineManager. The fallback passes "LineManager" and "Line Manager" to
    ''' GetTextString.
    ''' </summary>
    Public ReadOnly Property Moderator_LineManager_Label() As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_LineManager", ret) = False Then
                ret = EnsembleViewModel.GetTextString("LineManager", "Line Manager")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of LineManager, with the same three-way rule. A DOINGDESIGN result outside
    ''' WholeRecord always shows the field.
    ''' </summary>
    Public ReadOnly Property Moderator_LineManager_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.CANNOTSEE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CANALWAYSSEE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DOINGDESIGN
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.WholeRecord Then
                        If Me.Moderator_LineManager Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "VisionModerator"


    ''' <summary>
    ''' Boolean flag from the teacher record. Design mode returns False rather than a placeholder.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property Moderator_VisionModerator() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' Return Nothing in a Boolean getter yields False in VB. A missing teacher record
                ' therefore reads the same as a teacher whose VisionModerator flag is False.
                If Me.Moderator_TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.Moderator_TeacherLK.VisionModerator
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for VisionModerator. It falls back to "Vision Moderator" through GetTextString.
    ''' </summary>
    Public ReadOnly Property Moderator_VisionModerator_Label() As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_VisionModerator", ret) = False Then
                ret = EnsembleViewModel.GetTextString("VisionModerator", "Vision Moderator")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of VisionModerator. Both DOINGDESIGN branches return True, so the flag's value
    ''' never hides it. Only CANNOTSEE or an unhandled result gives False.
    ''' </summary>
    Public ReadOnly Property Moderator_VisionModerator_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_VisionModerator")
                Case TortenixCoreEnums.CheckVisibilityEnum.CANNOTSEE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CANALWAYSSEE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DOINGDESIGN
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.WholeRecord Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "VisionAdministrator"


    ''' <summary>
    ''' Boolean flag from the teacher record, built like Moderator_VisionModerator. Design mode
    ''' gives False.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property Moderator_VisionAdministrator() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' When the record is absent, the Nothing returned here converts to False, so
                ' callers cannot tell "no record" from "not an administrator".
                If Me.Moderator_TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.Moderator_TeacherLK.VisionAdministrator
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for VisionAdministrator, from UserGetLabelDsc or else GetTextString.
    ''' </summary>
    Public ReadOnly Property Moderator_VisionAdministrator_Label() As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_VisionAdministrator", ret) = False Then
                ret = EnsembleViewModel.GetTextString("VisionAdministrator", "Vision Administrator")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of VisionAdministrator. Since a Boolean always has a value, DOINGDESIGN shows it
    ''' in every ViewMode.
    ''' </summary>
    Public ReadOnly Property Moderator_VisionAdministrator_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_VisionAdministrator")
                Case TortenixCoreEnums.CheckVisibilityEnum.CANNOTSEE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CANALWAYSSEE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DOINGDESIGN
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.WholeRecord Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "DBSCheck"


    ''' <summary>
    ''' Nullable date from the teacher record. Design mode returns a fixed date, so the formatted
    ''' text and the visibility check both have a value to work with.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property Moderator_DBSCheck() As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                ' Without a teacher record the date is Nothing. Moderator_DBSCheck_Formatted then
                ' yields "" and the WholeRecord design view hides the field.
                If Me.Moderator_TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.Moderator_TeacherLK.DBSCheck
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for DBSCheck. UserGetFormattedValue gets first say. Otherwise a non-null date
    ''' is formatted as "dd-MMM-yy"; for example, the design-mode value becomes "01-Jan-00" under an
    ''' English UI culture. A null date leaves "".
    ''' </summary>
    Public ReadOnly Property Moderator_DBSCheck_Formatted() As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("Moderator_DBSCheck", ret) = False Then
                ' The null check keeps ret at "" for a missing date, so a blank rather than a
                ' formatted default is shown.
                If Me.Moderator_DBSCheck IsNot Nothing Then
                    ' The boxed Date? carries its Date value into the custom pattern.
                    ' CurrentUICulture, not CurrentCulture, decides the month abbreviation.
                    ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Moderator_DBSCheck)
                End If
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Label for DBSCheck. The key and the GetTextString second argument are both "DBSCheck".
    ''' </summary>
    Public ReadOnly Property Moderator_DBSCheck_Label() As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_DBSCheck", ret) = False Then
                ret = EnsembleViewModel.GetTextString("DBSCheck", "DBSCheck")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of DBSCheck. In WholeRecord design mode the date must be non-null for the field
    ''' to show.
    ''' </summary>
    Public ReadOnly Property Moderator_DBSCheck_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DBSCheck")
                Case TortenixCoreEnums.CheckVisibilityEnum.CANNOTSEE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CANALWAYSSEE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DOINGDESIGN
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.WholeRecord Then
                        If Me.Moderator_DBSCheck Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "DBSCheckSubmit"


    ''' <summary>
    ''' Nullable submission date from the teacher record, with the same design-mode date and null
    ''' handling as Moderator_DBSCheck.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property Moderator_DBSCheckSubmit() As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                ' A missing record gives Nothing here, and both the formatted and visibility
                ' getters depend on that.
                If Me.Moderator_TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.Moderator_TeacherLK.DBSCheckSubmit
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for DBSCheckSubmit. A user override from UserGetFormattedValue wins; otherwise
    ''' a non-null date is formatted "dd-MMM-yy" in the UI culture, and a null date gives "".
    ''' </summary>
    Public ReadOnly Property Moderator_DBSCheckSubmit_Formatted() As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("Moderator_DBSCheckSubmit", ret) = False Then
                If Me.Moderator_DBSCheckSubmit IsNot Nothing Then
                    ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Moderator_DBSCheckSubmit)
                End If
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Label for DBSCheckSubmit. It falls back to "DBSCheck Submit" as the second GetTextString
    ''' argument.
    ''' </summary>
    Public ReadOnly Property Moderator_DBSCheckSubmit_Label() As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_DBSCheckSubmit", ret) = False Then
                ret = EnsembleViewModel.GetTextString("DBSCheckSubmit", "DBSCheck Submit")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of DBSCheckSubmit. With DOINGDESIGN in WholeRecord it is hidden while the date is
    ''' Nothing and shown once it has a value.
    ''' </summary>
    Public ReadOnly Property Moderator_DBSCheckSubmit_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DBSCheckSubmit")
                Case TortenixCoreEnums.CheckVisibilityEnum.CANNOTSEE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CANALWAYSSEE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DOINGDESIGN
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.WholeRecord Then
                        If Me.Moderator_DBSCheckSubmit Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "DBSCheckRef"


    ''' <summary>
    ''' Reference text from the teacher record. The attribute carries table "tblTeacher", column
    ''' "DBSCheckRef" and MaxLength 30.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property Moderator_DBSCheckRef() As String
        Get
            ' The design-mode placeholder is non-empty text, so Moderator_DBSCheckRef_Visible
            ' shows the field in a designer.
            If Bootstrapper.IsDesignMode = True Then
                Return "(DBSCheckRef Value)"
            Else
                If Me.Moderator_TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.Moderator_TeacherLK.DBSCheckRef
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for DBSCheckRef. It falls back to "DBSCheck Ref".
    ''' </summary>
    Public ReadOnly Property Moderator_DBSCheckRef_Label() As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_DBSCheckRef", ret) = False Then
                ret = EnsembleViewModel.GetTextString("DBSCheckRef", "DBSCheck Ref")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of DBSCheckRef. String fields test emptiness with = "" instead of Is Nothing.
    ''' </summary>
    Public ReadOnly Property Moderator_DBSCheckRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DBSCheckRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.CANNOTSEE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CANALWAYSSEE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DOINGDESIGN
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.WholeRecord Then
                        ' Because of VB string comparison, both Nothing (no teacher record or a
                        ' null column) and "" hide the field here.
                        If Me.Moderator_DBSCheckRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "DBSFormSentToContactDate"


    ''' <summary>
    ''' Nullable date from the teacher record, handled like the other date fields: fixed date in
    ''' design mode, Nothing without a record.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property Moderator_DBSFormSentToContactDate() As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                ' The null guard means no exception when Moderator_TeacherLK is absent; the date
                ' simply reads as missing.
                If Me.Moderator_TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.Moderator_TeacherLK.DBSFormSentToContactDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for DBSFormSentToContactDate. UserGetFormattedValue comes first; the
    ''' "dd-MMM-yy" fallback is used only for a non-null date.
    ''' </summary>
    Public ReadOnly Property Moderator_DBSFormSentToContactDate_Formatted() As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("Moderator_DBSFormSentToContactDate", ret) = False Then
                If Me.Moderator_DBSFormSentToContactDate IsNot Nothing Then
                    ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Moderator_DBSFormSentToContactDate)
                End If
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Label for DBSFormSentToContactDate. It falls back to "DBSForm Sent To Contact Date".
    ''' </summary>
    Public ReadOnly Property Moderator_DBSFormSentToContactDate_Label() As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_DBSFormSentToContactDate", ret) = False Then
                ret = EnsembleViewModel.GetTextString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of DBSFormSentToContactDate. WholeRecord design mode hides it while the date is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property Moderator_DBSFormSentToContactDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DBSFormSentToContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.CANNOTSEE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CANALWAYSSEE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DOINGDESIGN
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.WholeRecord Then
                        If Me.Moderator_DBSFormSentToContactDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "DBSFormReturnedFromContactDate"


    ''' <summary>
    ''' Nullable return date from the teacher record, following the same design-mode and null rules
    ''' as the sent date.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property Moderator_DBSFormReturnedFromContactDate() As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                ' Without a teacher record this is Nothing, which gives "" as formatted text and
                ' hides the field in WholeRecord design mode.
                If Me.Moderator_TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.Moderator_TeacherLK.DBSFormReturnedFromContactDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for DBSFormReturnedFromContactDate. The built-in pattern is applied in the
    ''' current UI culture only when no user override exists.
    ''' </summary>
    Public ReadOnly Property Moderator_DBSFormReturnedFromContactDate_Formatted() As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("Moderator_DBSFormReturnedFromContactDate", ret) = False Then
                If Me.Moderator_DBSFormReturnedFromContactDate IsNot Nothing Then
                    ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Moderator_DBSFormReturnedFromContactDate)
                End If
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Label for DBSFormReturnedFromContactDate. It falls back to "DBSForm Returned From Contact
    ''' Date".
    ''' </summary>
    Public ReadOnly Property Moderator_DBSFormReturnedFromContactDate_Label() As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_DBSFormReturnedFromContactDate", ret) = False Then
                ret = EnsembleViewModel.GetTextString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of DBSFormReturnedFromContactDate, using the usual three-way rule with a
    ''' null-date test in WholeRecord mode.
    ''' </summary>
    Public ReadOnly Property Moderator_DBSFormReturnedFromContactDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DBSFormReturnedFromContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.CANNOTSEE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CANALWAYSSEE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DOINGDESIGN
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.WholeRecord Then
                        If Me.Moderator_DBSFormReturnedFromContactDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "DBSCheckNotes"


    ''' <summary>
    ''' Notes text from the teacher record. The attribute carries table "tblTeacher", column
    ''' "DBSCheckNotes" and MaxLength 255.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property Moderator_DBSCheckNotes() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DBSCheckNotes Value)"
            Else
                ' A missing record returns Nothing. Moderator_DBSCheckNotes_Visible's = "" test
                ' treats that the same as blank notes.
                If Me.Moderator_TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.Moderator_TeacherLK.DBSCheckNotes
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for DBSCheckNotes. It falls back to "DBSCheck Notes".
    ''' </summary>
    Public ReadOnly Property Moderator_DBSCheckNotes_Label() As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_DBSCheckNotes", ret) = False Then
                ret = EnsembleViewModel.GetTextString("DBSCheckNotes", "DBSCheck Notes")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of DBSCheckNotes. In WholeRecord design mode, notes that are either Nothing or ""
    ''' hide the field.
    ''' </summary>
    Public ReadOnly Property Moderator_DBSCheckNotes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DBSCheckNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.CANNOTSEE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CANALWAYSSEE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DOINGDESIGN
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.WholeRecord Then
                        If Me.Moderator_DBSCheckNotes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "BOPAExpires"


    ''' <summary>
    ''' Nullable expiry date from the teacher record. In design mode it returns the same fixed date
    ''' as the other date fields.
    ''' </summary>
    <VSEditor("tblTeacher", "BOPAExpires")>
    Public ReadOnly Property Moderator_BOPAExpires() As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                ' Returns Nothing with no teacher record, so the expiry neither formats nor shows
                ' in WholeRecord design mode.
                If Me.Moderator_TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.Moderator_TeacherLK.BOPAExpires
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for BOPAExpires. A user-supplied format result wins; otherwise a non-null date
    ''' is written as day, abbreviated month and two-digit year.
    ''' </summary>
    Public ReadOnly Property Moderator_BOPAExpires_Formatted() As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue("Moderator_BOPAExpires", ret) = False Then
                If Me.Moderator_BOPAExpires IsNot Nothing Then
                    ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Moderator_BOPAExpires)
                End If
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Label for BOPAExpires. The key and the GetTextString second argument are both "BOPAExpires".
    ''' </summary>
    Public ReadOnly Property Moderator_BOPAExpires_Label() As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_BOPAExpires", ret) = False Then
                ret = EnsembleViewModel.GetTextString("BOPAExpires", "BOPAExpires")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of BOPAExpires. Under DOINGDESIGN it is hidden only in WholeRecord mode and only
    ''' while the date is Nothing.
    ''' </summary>
    Public ReadOnly Property Moderator_BOPAExpires_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_BOPAExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.CANNOTSEE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CANALWAYSSEE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DOINGDESIGN
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.WholeRecord Then
                        If Me.Moderator_BOPAExpires Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "BOPALocalAuthority"


    ''' <summary>
    ''' Local authority identifier from the teacher record. Being a Guid?, it is Nothing when no
    ''' record is present.
    ''' </summary>
    <VSEditor("tblTeacher", "BOPALocalAuthority")>
    Public ReadOnly Property Moderator_BOPALocalAuthority() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' This guard is what makes a record-less view model report the local authority as
                ' Nothing rather than fail.
                If Me.Moderator_TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.Moderator_TeacherLK.BOPALocalAuthority
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for BOPALocalAuthority. It falls back to "BOPALocal Authority".
    ''' </summary>
    Public ReadOnly Property Moderator_BOPALocalAuthority_Label() As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_BOPALocalAuthority", ret) = False Then
                ret = EnsembleViewModel.GetTextString("BOPALocalAuthority", "BOPALocal Authority")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of BOPALocalAuthority. In WholeRecord design mode it is hidden while the
    ''' identifier is Nothing.
    ''' </summary>
    Public ReadOnly Property Moderator_BOPALocalAuthority_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_BOPALocalAuthority")
                Case TortenixCoreEnums.CheckVisibilityEnum.CANNOTSEE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CANALWAYSSEE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DOINGDESIGN
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.WholeRecord Then
                        If Me.Moderator_BOPALocalAuthority Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "NINumber"


    ''' <summary>
    ''' Text from the teacher record. The attribute carries table "tblTeacher", column "NINumber"
    ''' and MaxLength 20.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property Moderator_NINumber() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(NINumber Value)"
            Else
                ' A missing Moderator_TeacherLK yields Nothing, which the visibility check counts
                ' as empty.
                If Me.Moderator_TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.Moderator_TeacherLK.NINumber
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for NINumber. The key and the fallback text are both "NINumber".
    ''' </summary>
    Public ReadOnly Property Moderator_NINumber_Label() As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_NINumber", ret) = False Then
                ret = EnsembleViewModel.GetTextString("NINumber", "NINumber")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of NINumber. It uses the string rule, so under DOINGDESIGN in WholeRecord mode a
    ''' Nothing or "" value hides it.
    ''' </summary>
    Public ReadOnly Property Moderator_NINumber_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_NINumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.CANNOTSEE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CANALWAYSSEE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DOINGDESIGN
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.WholeRecord Then
                        If Me.Moderator_NINumber = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "JobRole"


    ''' <summary>
    ''' Job role identifier from the teacher record, with a placeholder Guid in design mode.
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property Moderator_JobRole() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Without a record this returns Nothing, and Moderator_JobRole_Visible relies on
                ' that for its emptiness test.
                If Me.Moderator_TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.Moderator_TeacherLK.JobRole
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for JobRole. It falls back to "Job Role".
    ''' </summary>
    Public ReadOnly Property Moderator_JobRole_Label() As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_JobRole", ret) = False Then
                ret = EnsembleViewModel.GetTextString("JobRole", "Job Role")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of JobRole. Under DOINGDESIGN the WholeRecord view hides it only while the
    ''' identifier is Nothing.
    ''' </summary>
    Public ReadOnly Property Moderator_JobRole_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.CANNOTSEE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CANALWAYSSEE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DOINGDESIGN
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.WholeRecord Then
                        If Me.Moderator_JobRole Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Title"


    ''' <summary>
    ''' The attribute names table "tblContact" with MaxLength 10, yet the value is still read from
    ''' Moderator_TeacherLK, just like the tblTeacher fields.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Moderator_Title() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Title Value)"
            Else
                ' Without a teacher record the title is Nothing, which the visibility check treats
                ' as blank.
                If Me.Moderator_TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.Moderator_TeacherLK.Title
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for Title. The key and the GetTextString second argument are both "Title".
    ''' </summary>
    Public ReadOnly Property Moderator_Title_Label() As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_Title", ret) = False Then
                ret = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of Title. Under DOINGDESIGN in WholeRecord mode the = "" test hides both a
    ''' missing and an empty title.
    ''' </summary>
    Public ReadOnly Property Moderator_Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.CANNOTSEE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CANALWAYSSEE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DOINGDESIGN
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.WholeRecord Then
                        If Me.Moderator_Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "FirstName"


    ''' <summary>
    ''' First name read from Moderator_TeacherLK. The attribute names table "tblContact" and
    ''' MaxLength 30. The design placeholder is non-empty text.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Moderator_FirstName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(FirstName Value)"
            Else
                ' Nothing is returned when the teacher record is missing, matching every other
                ' value getter here.
                If Me.Moderator_TeacherLK Is Nothing Then
                    Return Nothing
                Else
                    Return Me.Moderator_TeacherLK.FirstName
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for FirstName. UserGetLabelDsc is tried first, with "First Name" as the GetTextString
    ''' fallback text.
    ''' </summary>
    Public ReadOnly Property Moderator_FirstName_Label() As String
        Get
            Dim ret As String = ""
            If UserGetLabelDsc("Moderator_FirstName", ret) = False Then
                ret = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return ret
        End Get
    End Property

#End Region

#End Region


#End Region

#End Region

End Class
