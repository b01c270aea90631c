' Exposes one teacher record to a bound view. Each column gets a value property plus companion
' Label, Visible and ToolTip properties, and the dates and contract basis also get a Formatted
' property. Reads come from the loaded ItemModel first, then from the LKTeacherViewModel lookup by
' column name, and a design-mode check short-circuits both with fixed sample values. Writes go
' only to ItemModel through ChangePropertyValue, raise notifications for the property and any
' display property derived from it, and then hand the old value to PropertyModified. Formatting,
' labels, visibility and tooltips each let a user hook answer first before falling back to
' built-in defaults.
Imports Zendevio.Core
Imports System
Imports System.Globalization
Imports Zendevio
Imports Tortenix
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Tortenix.DataProxy

Partial Public Class TeacherViewModel
    Inherits RecordCardBaseViewModel(Of TeacherModel)
    Implements IContactTypeViewModel

#Region "Contact"
    ''' <summary>
    ''' The VSEditor attribute ties the property to the tblTeacher table and TeacherID column. The
    ''' getter tries ItemModel, then the lookup, and with neither present it falls off the end and
    ''' returns the default Guid.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherID")>
    Public Property TeacherID As Guid
        Get
            ' Design mode returns a fixed Guid before any model is touched, so a designer can
            ' render the card without data.
            If Bootstrapper.isDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If Not (Me.ItemModel Is Nothing) Then
                Return (Me.ItemModel.TeacherID)
            ElseIf Not (Me.LKTeacherViewModel Is Nothing) Then
                ' The lookup holds this key under the name ID, not TeacherID.
                Return (Me.LKTeacherViewModel.GetValue(Of Guid)("ID"))
            End If

        End Get
        Set(value As Guid)
            ' The setter reads ItemModel with no null check, so it needs a loaded ItemModel. The
            ' prior value is captured before the write so PropertyModified gets what was there
            ' before.
            Dim oldValue = Me.ItemModel.TeacherID
            If Me.ChangePropertyValue(Me.ItemModel.TeacherID, value, "TeacherID") Then Me.RaisePropertyChanged("TeacherID")
            ' PropertyModified runs even when ChangePropertyValue reports no change, in which case
            ' it receives the unchanged old value.
            PropertyModified(Of Guid)("TeacherID", oldValue, True)
        End Set
    End Property

    ReadOnly Property TeacherID_Label As String
        Get
            ' UserGetLabelDsc may fill snap_result. Only when it returns False does the shared
            ' text lookup run, with its second argument as the default text, e.g. Teacher ID.
            Dim snap_result = ""
            If UserGetLabelDsc("TeacherID", snap_result) = False Then
                snap_result = EnsembleViewModel.GetTextString("TeacherID", "Teacher ID")
            End If
            Return snap_result
        End Get
    End Property

    ReadOnly Property TeacherID_Visible As Boolean
        Get
            ' UserCodeCheckVisibility picks the mode: CheckNotVisible hides the field,
            ' CheckVisible shows it, and any value outside the three handled cases hides it.
            Select Case Me.UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible
                    Return True
                ' For this key, insert-only mode shows the field in every view mode, because both
                ' branches return True.
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAllowForInsertOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddRecord Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim result As String
            ' A user tooltip wins unless it is empty. VB string equality treats Nothing as equal
            ' to an empty string, so a Nothing result also falls back to the generic prompt.
            result = UserDefinedToolTip("TeacherID")
            If result = "" Then
                result = "Enter TeacherID"
            End If
            Return result
        End Get
    End Property

    ReadOnly Property DateStarted_Formatted As String
        Get
            Dim snap_result = ""
            ' A user formatter may supply the text. Otherwise a present date is written with the
            ' current UI culture as day, abbreviated month and two-digit year, e.g. 1 January 2000
            ' gives 01-Jan-00 under an English culture, and a missing date gives an empty string.
            If UserGetFormattedValue("DateStarted", snap_result) = False Then
                If Me.DateStarted.HasValue = True Then
                    ' Boxing a Date? that has a value passes the underlying Date to String.Format,
                    ' so the dd-MMM-yy pattern applies to it.
                    snap_result = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateStarted)
                End If
            End If
            Return snap_result
        End Get
    End Property

    <VSEditor("tblTeacher", "DateStarted")>
    Public Property DateStarted As Date?
        Get
            If Bootstrapper.isDesignMode = True Then
                ' CDate parses this literal using the current culture's date rules.
                Return CDate("01-Jan-2000")
            End If

            If Not (Me.ItemModel Is Nothing) Then
                If Me.ItemModel.DateStarted.HasValue = True Then
                    Return (Me.ItemModel.DateStarted)
                Else
                    Return Nothing
                End If
            ElseIf Not (Me.LKTeacherViewModel Is Nothing) Then
                ' With no ItemModel, the value comes from the lookup by column name and may itself
                ' be Nothing.
                Return (Me.LKTeacherViewModel.GetValue(Of Date?)("DateStarted"))
            End If
            ' Reached only when neither ItemModel nor the lookup view model exists.
            Return Nothing
        End Get
        Set(value As Date?)
            Dim oldValue = Me.ItemModel.DateStarted
            ' DateStarted_Formatted is derived from this value, so it is notified only when the
            ' value actually changed.
            If Me.ChangePropertyValue(Me.ItemModel.DateStarted, value, "DateStarted") Then
                Me.RaisePropertyChanged("DateStarted")
                Me.RaisePropertyChanged("DateStarted_Formatted")
            End If
            PropertyModified(Of Date?)("DateStarted", oldValue, True)
        End Set
    End Property

    ReadOnly Property DateStarted_Label As String
        Get
            Dim snap_result = ""
            If UserGetLabelDsc("DateStarted", snap_result) = False Then
                snap_result = EnsembleViewModel.GetTextString("DateStarted", "Date Started")
            End If
            Return snap_result
        End Get
    End Property

    ''' <summary>
    ''' Drives a checkbox from whether DateStarted has a value. Clearing stores Nothing, and
    ''' checking stores today's date with no time part, e.g. checking at 15:30 stores today at
    ''' 00:00.
    ''' </summary>
    Property DateStarted_IsChecked As Boolean
        Get
            Return Me.DateStarted.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Me.DateStarted.HasValue
            If value = False Then
                Me.DateStarted = Nothing
            Else
                ' Setting True replaces any existing start date with today, even when a date was
                ' already present.
                Me.DateStarted = Date.Now.Date

            End If

            ' Visible is notified because, in add mode under insert-only visibility, it depends on
            ' whether the date has a value.
            RaisePropertyChanged("DateStarted_IsChecked")
            RaisePropertyChanged("DateStarted_Visible")
            ' The old checked state is reported under the _IsChecked name. The DateStarted
            ' assignment above has already reported its own old value separately.
            PropertyModified(Of Boolean)("DateStarted_IsChecked", oldValue, True)
        End Set
    End Property

    ReadOnly Property DateStarted_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAllowForInsertOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddRecord Then
                        ' In add mode under insert-only visibility, the field shows only once a
                        ' date is set, so ticking DateStarted_IsChecked reveals it.
                        Return Me.DateStarted.HasValue
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property DateStarted_ToolTip As String
        Get
            Dim result As String
            result = UserDefinedToolTip("DateStarted")
            If result = "" Then
                result = "Enter DateStarted"
            End If
            Return result
        End Get
    End Property

    ReadOnly Property DateFinished_Formatted As String
        Get
            Dim snap_result = ""
            If UserGetFormattedValue("DateFinished", snap_result) = False Then
                If Me.DateFinished.HasValue = True Then
                    snap_result = String.Format(CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateFinished)
                End If
            End If
            Return snap_result
        End Get
    End Property

    ''' <summary>
    ''' Mirrors DateStarted: the same design-mode date, the same read order of ItemModel then
    ''' lookup, and the same notification of the formatted text on change.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public Property DateFinished As Date?
        Get
            If Bootstrapper.isDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If

            If Not (Me.ItemModel Is Nothing) Then
                If Me.ItemModel.DateFinished.HasValue = True Then
                    Return (Me.ItemModel.DateFinished)
                Else
                    Return Nothing
                End If
            ElseIf Not (Me.LKTeacherViewModel Is Nothing) Then
                Return (Me.LKTeacherViewModel.GetValue(Of Date?)("DateFinished"))
            End If
            Return Nothing
        End Get
        Set(value As Date?)
            Dim oldValue = Me.ItemModel.DateFinished
            ' DateFinished_Formatted is notified together with the value so a bound display stays
            ' in step with it.
            If Me.ChangePropertyValue(Me.ItemModel.DateFinished, value, "DateFinished") Then
                Me.RaisePropertyChanged("DateFinished")
                Me.RaisePropertyChanged("DateFinished_Formatted")
            End If
            PropertyModified(Of Date?)("DateFinished", oldValue, True)
        End Set
    End Property

    ReadOnly Property DateFinished_Label As String
        Get
            Dim snap_result = ""
            If UserGetLabelDsc("DateFinished", snap_result) = False Then
                snap_result = EnsembleViewModel.GetTextString("DateFinished", "Date Finished")
            End If
            Return snap_result
        End Get
    End Property

    ''' <summary>
    ''' Same toggle as DateStarted_IsChecked. Checking overwrites any finish date with today's date,
    ''' and unchecking clears it.
    ''' </summary>
    Property DateFinished_IsChecked As Boolean
        Get
            Return Me.DateFinished.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = Me.DateFinished.HasValue
            If value = False Then
                Me.DateFinished = Nothing
            Else
                Me.DateFinished = Date.Now.Date

            End If

            RaisePropertyChanged("DateFinished_IsChecked")
            RaisePropertyChanged("DateFinished_Visible")
            PropertyModified(Of Boolean)("DateFinished_IsChecked", oldValue, True)
        End Set
    End Property

    ReadOnly Property DateFinished_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DateFinished")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAllowForInsertOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddRecord Then
                        ' A finish date that is not set keeps the field hidden in add mode under
                        ' insert-only visibility.
                        Return Me.DateFinished.HasValue
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property DateFinished_ToolTip As String
        Get
            Dim result As String
            result = UserDefinedToolTip("DateFinished")
            If result = "" Then
                result = "Enter DateFinished"
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 20 is carried only by the attribute, and the setter stores whatever string it
    ''' receives.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public Property PayReference As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(PayReference Value)"
            End If

            If Not (Me.ItemModel Is Nothing) Then
                Return (Me.ItemModel.PayReference)
            ElseIf Not (Me.LKTeacherViewModel Is Nothing) Then
                Return (Me.LKTeacherViewModel.GetValue(Of String)("PayReference"))
            End If
            ' Returned when neither ItemModel nor the lookup is available, so a bound control sees
            ' Nothing rather than an empty string.
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely: the model keeps its previous text and
            ' PropertyModified is not called. An empty string is still written.
            If value Is Nothing Then Return
            Dim oldValue = Me.ItemModel.PayReference
            If Me.ChangePropertyValue(Me.ItemModel.PayReference, value, "PayReference") Then Me.RaisePropertyChanged("PayReference")
            PropertyModified(Of String)("PayReference", oldValue, True)
        End Set
    End Property

    ReadOnly Property PayReference_Label As String
        Get
            Dim snap_result = ""
            If UserGetLabelDsc("PayReference", snap_result) = False Then
                snap_result = EnsembleViewModel.GetTextString("PayReference", "Pay Reference")
            End If
            Return snap_result
        End Get
    End Property

    ReadOnly Property PayReference_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PayReference")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAllowForInsertOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddRecord Then
                        ' Because Nothing compares equal to an empty string in VB, the field stays
                        ' hidden in add mode until some text is entered.
                        Return Not (Me.PayReference = "")
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property PayReference_ToolTip As String
        Get
            Dim result As String
            result = UserDefinedToolTip("PayReference")
            If result = "" Then
                result = "Enter PayReference"
            End If
            Return result
        End Get
    End Property

    ReadOnly Property ContractBasis_Formatted As String
        Get
            Dim snap_result = ""
            If UserGetFormattedValue("ContractBasis", snap_result) = False Then
                ' Select Case compares the nullable value with each enum member. A Nothing value
                ' or an unlisted number matches no case and falls to Case Else, giving an empty
                ' string.
                Select Case Me.ContractBasis
                    Case TeacherModel.ContractBasisEnum.Claims
                        snap_result = "Claims"
                    Case TeacherModel.ContractBasisEnum.Contract
                        snap_result = "Contract"
                    Case TeacherModel.ContractBasisEnum.SubContract
                        snap_result = "Sub Contract"
                    Case Else
                        snap_result = ""
                End Select
            End If
            Return snap_result
        End Get
    End Property

    ''' <summary>
    ''' ItemModel holds a plain integer, so reads wrap it in Integer? and writes unwrap it. The
    ''' getter has no final Return, so with neither source present it returns Nothing.
    ''' </summary>
    <VSEditor("tblTeacher", "ContractBasis")>
    Public Property ContractBasis As Integer?
        Get
            If Bootstrapper.isDesignMode = True Then
                Return 0
            End If

            If Not (Me.ItemModel Is Nothing) Then
                Return New Integer?(Me.ItemModel.ContractBasis)
            ElseIf Not (Me.LKTeacherViewModel Is Nothing) Then
                Return (Me.LKTeacherViewModel.GetValue(Of Integer?)("ContractBasis"))
            End If

        End Get
        Set(value As Integer?)
            ' Nothing cannot be stored in the non-nullable model field, so it is dropped before
            ' value.Value is read, which would otherwise throw.
            If value Is Nothing Then Return
            Dim oldValue = New Integer?(Me.ItemModel.ContractBasis)
            If Me.ChangePropertyValue(Me.ItemModel.ContractBasis, value.Value, "ContractBasis") Then
                Me.RaisePropertyChanged("ContractBasis")
                ' ContractBasis_Formatted maps the number to its text, so it is notified whenever
                ' the stored number changes.
                Me.RaisePropertyChanged("ContractBasis_Formatted")
            End If
            PropertyModified(Of Integer?)("ContractBasis", oldValue, True)
        End Set
    End Property

    ReadOnly Property ContractBasis_Label As String
        Get
            Dim snap_result = ""
            If UserGetLabelDsc("ContractBasis", snap_result) = False Then
                snap_result = EnsembleViewModel.GetTextString("ContractBasis", "Contract Basis")
            End If
            Return snap_result
        End Get
    End Property

    ReadOnly Property ContractBasis_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContractBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAllowForInsertOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddRecord Then
                        ' In add mode a stored 0 hides the field. A Nothing value makes this
                        ' comparison Nothing, which If treats as False, so the field is then
                        ' shown.
                        If Me.ContractBasis = 0 Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property ContractBasis_ToolTip As String
        Get
            Dim result As String
            result = UserDefinedToolTip("ContractBasis")
            If result = "" Then
                result = "Enter ContractBasis"
            End If
            Return result
        End Get
    End Property

    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public Property QualifiedTeacher As Boolean
        Get
            If Bootstrapper.isDesignMode = True Then
                Return False
            End If

            If Not (Me.ItemModel Is Nothing) Then
                Return (Me.ItemModel.QualifiedTeacher)
            ElseIf Not (Me.LKTeacherViewModel Is Nothing) Then
                Return (Me.LKTeacherViewModel.GetValue(Of Boolean)("QualifiedTeacher"))
            End If
            ' Returning Nothing from a Boolean property yields False, so with no source the
            ' teacher reads as not qualified.
            Return Nothing
        End Get
        Set(value As Boolean)

            ' Unlike the string setters there is no Nothing guard, since a Boolean cannot be
            ' Nothing.
            Dim oldValue = Me.ItemModel.QualifiedTeacher
            If Me.ChangePropertyValue(Me.ItemModel.QualifiedTeacher, value, "QualifiedTeacher") Then Me.RaisePropertyChanged("QualifiedTeacher")
            PropertyModified(Of Boolean)("QualifiedTeacher", oldValue, True)

        End Set
    End Property

    Public ReadOnly Property QualifiedTeacher_Label As String
        Get
            Dim snap_result = ""
            If UserGetLabelDsc("QualifiedTeacher", snap_result) = False Then
                snap_result = EnsembleViewModel.GetTextString("QualifiedTeacher", "Qualified Teacher")
            End If
            Return snap_result
        End Get
    End Property

    Public ReadOnly Property QualifiedTeacher_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("QualifiedTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAllowForInsertOnly
                    ' As with TeacherID, insert-only mode shows this field whatever the view mode.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddRecord Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property QualifiedTeacher_ToolTip As String
        Get
            Dim result As String
            result = UserDefinedToolTip("QualifiedTeacher")
            If result = "" Then
                result = "Enter QualifiedTeacher"
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 12 lives only on the attribute. Reads and writes follow the same string pattern as
    ''' PayReference, including ignoring Nothing on write.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public Property DfEENo As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(DfEENo Value)"
            End If

            If Not (Me.ItemModel Is Nothing) Then
                Return (Me.ItemModel.DfEENo)
            ElseIf Not (Me.LKTeacherViewModel Is Nothing) Then
                Return (Me.LKTeacherViewModel.GetValue(Of String)("DfEENo"))
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Return
            Dim oldValue = Me.ItemModel.DfEENo
            If Me.ChangePropertyValue(Me.ItemModel.DfEENo, value, "DfEENo") Then Me.RaisePropertyChanged("DfEENo")
            PropertyModified(Of String)("DfEENo", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DfEENo_Label As String
        Get
            Dim snap_result = ""
            If UserGetLabelDsc("DfEENo", snap_result) = False Then
                ' The default label text splits the name at its case change, giving Df EENo.
                snap_result = EnsembleViewModel.GetTextString("DfEENo", "Df EENo")
            End If
            Return snap_result
        End Get
    End Property

    Public ReadOnly Property DfEENo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DfEENo")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAllowForInsertOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddRecord Then
                        ' Hidden in add mode while the value is Nothing or empty.
                        Return Not (Me.DfEENo = "")
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DfEENo_ToolTip As String
        Get
            Dim result As String
            result = UserDefinedToolTip("DfEENo")
            If result = "" Then
                result = "Enter DfEENo"
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 30 is declared on the attribute. The getter falls back from ItemModel to the
    ''' lookup and then to Nothing, like the other string columns.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public Property TravelBase As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(TravelBase Value)"
            End If

            If Not (Me.ItemModel Is Nothing) Then
                Return (Me.ItemModel.TravelBase)
            ElseIf Not (Me.LKTeacherViewModel Is Nothing) Then
                Return (Me.LKTeacherViewModel.GetValue(Of String)("TravelBase"))
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Writing Nothing leaves the stored travel base untouched and reports nothing to
            ' PropertyModified.
            If value Is Nothing Then Return
            Dim oldValue = Me.ItemModel.TravelBase
            If Me.ChangePropertyValue(Me.ItemModel.TravelBase, value, "TravelBase") Then Me.RaisePropertyChanged("TravelBase")
            PropertyModified(Of String)("TravelBase", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property TravelBase_Label As String
        Get
            Dim snap_result = ""
            If UserGetLabelDsc("TravelBase", snap_result) = False Then
                snap_result = EnsembleViewModel.GetTextString("TravelBase", "Travel Base")
            End If
            Return snap_result
        End Get
    End Property

    Public ReadOnly Property TravelBase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TravelBase")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAllowForInsertOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddRecord Then
                        ' Hidden in add mode while no travel base has been entered.
                        Return Not (Me.TravelBase = "")
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TravelBase_ToolTip As String
        Get
            Dim result As String
            result = UserDefinedToolTip("TravelBase")
            If result = "" Then
                result = "Enter TravelBase"
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 10 is declared on the attribute. The same read order and Nothing-ignoring setter
    ''' apply as for the other string columns.
    ''' </summary>
    <VSEditor("tblTeacher", "StdPayCode", MaxLength:=10)>
    Public Property StdPayCode As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(StdPayCode Value)"
            End If

            If Not (Me.ItemModel Is Nothing) Then
                Return (Me.ItemModel.StdPayCode)
            ElseIf Not (Me.LKTeacherViewModel Is Nothing) Then
                Return (Me.LKTeacherViewModel.GetValue(Of String)("StdPayCode"))
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then Return
            Dim oldValue = Me.ItemModel.StdPayCode
            If Me.ChangePropertyValue(Me.ItemModel.StdPayCode, value, "StdPayCode") Then Me.RaisePropertyChanged("StdPayCode")
            PropertyModified(Of String)("StdPayCode", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property StdPayCode_Label As String
        Get
            Dim snap_result = ""
            If UserGetLabelDsc("StdPayCode", snap_result) = False Then
                snap_result = EnsembleViewModel.GetTextString("StdPayCode", "Std Pay Code")
            End If
            Return snap_result
        End Get
    End Property

    Public ReadOnly Property StdPayCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("StdPayCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckNotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAllowForInsertOnly
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AddRecord Then
                        ' In add mode under insert-only visibility, the field shows only once a
                        ' pay code is present.
                        Return Not (Me.StdPayCode = "")
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property StdPayCode_ToolTip As String
        Get
            Dim result As String
            result = UserDefinedToolTip("StdPayCode")
            If result = "" Then
                result = "Enter StdPayCode"
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shares StdPayCode's MaxLength of 10 and the same ItemModel-then-lookup read order.
    ''' </summary>
    <VSEditor("tblTeacher", "BackPayCode", MaxLength:=10)>
    Public Property BackPayCode As String
        Get
            If Bootstrapper.isDesignMode = True Then
                Return "(BackPayCode Value)"
            End If

            If Not (Me.ItemModel Is Nothing) Then
                Return (Me.ItemModel.BackPayCode)
            ElseIf Not (Me.LKTeacherViewModel Is Nothing) Then
                Return (Me.LKTeacherViewModel.GetValue(Of String)("BackPayCode"))
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' As with the other string setters, a Nothing value returns before the model or
            ' PropertyModified is touched.
            If value Is Nothing Then Return
            Dim oldValue = Me.ItemModel.BackPayCode
            If Me.ChangePropertyValue(Me.ItemModel.BackPayCode, value, "BackPayCode") Then Me.RaisePropertyChanged("BackPayCode")
            PropertyModified(Of String)("BackPayCode", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property BackPayCode_Label As String
        Get
            Dim snap_result = ""
            If UserGetLabelDsc("BackPayCode", snap_result) = False Then
                snap_result = EnsembleViewModel.GetTextString("BackPayCode", "Back Pay Code")
            End If
            Return snap_result
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Hold a TeacherFTEViewModel and a TeacherQualificationViewModel for this teacher.
    ''' </summary>
    Private m_CurrentTeacherFTEViewModel As TeacherFTEViewModel
    Private m_CurrentTeacherQualificationViewModel As TeacherQualificationViewModel

    ''' <summary>
    ''' A class-level Dim is Private in VB, so these lookup view model fields are as inaccessible
    ''' from outside as the Private fields above.
    ''' </summary>
    Dim m_Area_AreaLK As LKAreaViewModel
    Dim m_Faculty_FacultyLK As LKFacultyViewModel
    Dim m_TeacherContract_TeacherContractLK As LKTeacherContractViewModel
    Dim m_LineManager_TeacherLK As LKTeacherViewModel
    Dim m_BOPALocalAuthority_LocalAuthorityLK As LKLocalAuthorityViewModel
    Dim m_JobRole_JobRoleLK As LKJobRoleViewModel

    Private m_Assembly As System.Reflection.Assembly
End Class
