' Presents one hire assignment record, held in LKHireAssignmentModel, to a view as read-only
' values. Each value comes with a label, a visibility flag and, for the three dates, a formatted
' string. Each value getter returns placeholder data when Bootstrapper.isDesignMode is set or no
' model is loaded; otherwise it reads the model. Labels, formatting and visibility first consult
' base-class methods keyed by the field name, and use a language string, a fixed date pattern or a
' value check only when those methods decline. GetItem fills the model from a proxy lookup, so
' until it succeeds, or a caller assigns the model, every value reads as placeholder data.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKHireAssignmentViewModel
    Inherits LKBaseViewModel
    Implements ILKHireAssignmentViewModel

    ''' <summary>
    ''' Backing record for every value property; it stays Nothing until GetItem succeeds or a caller
    ''' assigns it, which is why each getter checks it for Nothing before reading.
    ''' </summary>
    Public Property LKHireAssignmentModel As LKHireAssignmentModel Implements ILKHireAssignmentViewModel.LKHireAssignmentModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode or with no model, the fixed Guid parsed below is returned instead of
            ' touching the model, so callers never hit a null reference here.
            If Bootstrapper.isDesignMode OrElse LKHireAssignmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKHireAssignmentModel.ID
            End If
        End Get
    End Property

#Region "General Properties"
#Region "HireAssignment Property"
    Public ReadOnly Property HireAssignment_Label As String

        Get
            ' resValue starts empty; if UserGetLabelDsc returns True, whatever resValue holds
            ' afterwards is returned unchanged, even if it is still empty.
            Dim resValue As String = ""

            ' When the base method returns False, the label comes from Language.GetLanguageString
            ' using the field name as key, with the English text as the second argument.
            If UserGetLabelDsc("HireAssignment", resValue) = False Then
                Return Language.GetLanguageString("HireAssignment", "Hire Assignment")
            End If
            Return resValue
        End Get
    End Property

    Public ReadOnly Property HireAssignment_Visible As Boolean


        Get
            ' Only three enum results are handled; any other result from UserCodeCheckVisibility
            ' falls through to the final Return False and hides the field.
            Select Case UserCodeCheckVisibility("HireAssignment")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShown
                    Return True
                ' Unlike the date and text fields below, DefaultShown here shows the label
                ' unconditionally, since there is no value of its own to test.
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultShown
                    Return True
            End Select

            Return False
        End Get

    End Property

#End Region
#Region "DateProvided Property"

    Public ReadOnly Property DateProvided As Date? Implements ILKHireAssignmentViewModel.DateProvided

        Get
            ' The design-time date is built with CDate from a string, so it is parsed under the
            ' current culture's rules rather than from fixed date parts.
            If Bootstrapper.isDesignMode OrElse LKHireAssignmentModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                ' A model with no DateProvided skips this branch and reaches Return Nothing, so
                ' the property yields an empty Date? rather than a default date.
                If LKHireAssignmentModel.DateProvided.HasValue = True Then
                    Return LKHireAssignmentModel.DateProvided
                End If
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DateProvided_Formatted As String

        Get
            Dim result As String = ""

            ' If UserGetFormattedValue returns False, the date is formatted here; a True result
            ' returns its text as is and skips the fallback entirely.
            If UserGetFormattedValue("DateProvided", result) = False Then
                ' The pattern gives a two-digit day, the month abbreviation in the current UI
                ' culture and a two-digit year; a missing date leaves result as the empty string.
                If DateProvided.HasValue = True Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateProvided)
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property DateProvided_Label As String

        Get
            Dim resValue As String = ""

            If UserGetLabelDsc("DateProvided", resValue) = False Then
                Return Language.GetLanguageString("DateProvided", "Date Provided")
            End If
            Return resValue
        End Get
    End Property

    Public ReadOnly Property DateProvided_Visible As Boolean


        Get
            Select Case UserCodeCheckVisibility("DateProvided")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultShown
                    ' Under DefaultShown the field hides when there is no date; in design mode the
                    ' getter always supplies one, so the field shows there.
                    If DateProvided Is Nothing Then Return False
                    Return True
            End Select

            Return False
        End Get

    End Property

#End Region
#Region "DateReturnDue Property"

    Public ReadOnly Property DateReturnDue As Date? Implements ILKHireAssignmentViewModel.DateReturnDue

        Get
            ' Same rule as DateProvided: a fixed design-time date, the model's value when present,
            ' otherwise an empty Date?.
            If Bootstrapper.isDesignMode OrElse LKHireAssignmentModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If LKHireAssignmentModel.DateReturnDue.HasValue = True Then
                    Return LKHireAssignmentModel.DateReturnDue
                End If
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DateReturnDue_Formatted As String

        Get
            Dim result As String = ""

            If UserGetFormattedValue("DateReturnDue", result) = False Then
                ' Formatting mirrors DateProvided_Formatted, reading the DateReturnDue property so
                ' the design-time date is formatted too.
                If DateReturnDue.HasValue = True Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateReturnDue)
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property DateReturnDue_Label As String

        Get
            Dim resValue As String = ""

            If UserGetLabelDsc("DateReturnDue", resValue) = False Then
                Return Language.GetLanguageString("DateReturnDue", "Date Return Due")
            End If
            Return resValue
        End Get
    End Property

    Public ReadOnly Property DateReturnDue_Visible As Boolean


        Get
            Select Case UserCodeCheckVisibility("DateReturnDue")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultShown
                    ' A missing due date hides the field only under DefaultShown; ForceShown still
                    ' shows it with an empty formatted value.
                    If DateReturnDue Is Nothing Then Return False
                    Return True
            End Select

            Return False
        End Get

    End Property

#End Region
#Region "DateReturned Property"

    Public ReadOnly Property DateReturned As Date? Implements ILKHireAssignmentViewModel.DateReturned

        Get
            ' Same pattern again: fixed design-time date, the model's DateReturned when present,
            ' otherwise an empty Date?.
            If Bootstrapper.isDesignMode OrElse LKHireAssignmentModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If LKHireAssignmentModel.DateReturned.HasValue = True Then
                    Return LKHireAssignmentModel.DateReturned
                End If
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DateReturned_Formatted As String

        Get
            Dim result As String = ""

            If UserGetFormattedValue("DateReturned", result) = False Then
                ' Without a returned date this stays empty unless UserGetFormattedValue supplied
                ' text.
                If DateReturned.HasValue = True Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateReturned)
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property DateReturned_Label As String

        Get
            Dim resValue As String = ""

            If UserGetLabelDsc("DateReturned", resValue) = False Then
                Return Language.GetLanguageString("DateReturned", "Date Returned")
            End If
            Return resValue
        End Get
    End Property

    Public ReadOnly Property DateReturned_Visible As Boolean


        Get
            Select Case UserCodeCheckVisibility("DateReturned")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultShown
                    ' Under DefaultShown the field is hidden while the assignment has no returned
                    ' date.
                    If DateReturned Is Nothing Then Return False
                    Return True
            End Select

            Return False
        End Get

    End Property

#End Region
#Region "HireType Property"

    Public ReadOnly Property HireType As String Implements ILKHireAssignmentViewModel.HireType

        Get
            ' Text properties return a bracketed placeholder at design time or with no model, and
            ' otherwise pass the model's string through unchanged, which may be Nothing.
            If Bootstrapper.isDesignMode OrElse LKHireAssignmentModel Is Nothing Then
                Return "(HireType Value)"
            Else
                Return LKHireAssignmentModel.HireType
            End If
        End Get
    End Property

    Public ReadOnly Property HireType_Label As String

        Get
            Dim resValue As String = ""

            If UserGetLabelDsc("HireType", resValue) = False Then
                Return Language.GetLanguageString("HireType", "Hire Type")
            End If
            Return resValue
        End Get
    End Property

    Public ReadOnly Property HireType_Visible As Boolean


        Get
            Select Case UserCodeCheckVisibility("HireType")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultShown
                    ' In Visual Basic, comparing a Nothing string with "" with = is True, so both
                    ' a missing and an empty HireType hide the field under DefaultShown.
                    If HireType = "" Then Return False
                    Return True
            End Select

            Return False
        End Get

    End Property

#End Region
#Region "PupilFirstName Property"

    Public ReadOnly Property PupilFirstName As String Implements ILKHireAssignmentViewModel.PupilFirstName

        Get
            ' The design-time placeholder is the same text that FirstName uses, so the two fields
            ' look alike in the designer.
            If Bootstrapper.isDesignMode OrElse LKHireAssignmentModel Is Nothing Then
                Return "(FirstName Value)"
            Else
                Return LKHireAssignmentModel.PupilFirstName
            End If
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Label As String

        Get
            Dim resValue As String = ""

            If UserGetLabelDsc("PupilFirstName", resValue) = False Then
                Return Language.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return resValue
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible As Boolean


        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultShown
                    ' As with HireType, a Nothing or empty name counts as blank here and hides the
                    ' field under DefaultShown.
                    If PupilFirstName = "" Then Return False
                    Return True
            End Select

            Return False
        End Get

    End Property

#End Region
#Region "PupilLastName Property"

    Public ReadOnly Property PupilLastName As String Implements ILKHireAssignmentViewModel.PupilLastName

        Get
            ' Returns the model's PupilLastName directly; no trimming or null handling is done
            ' before the visibility check reads it.
            If Bootstrapper.isDesignMode OrElse LKHireAssignmentModel Is Nothing Then
                Return "(LastName Value)"
            Else
                Return LKHireAssignmentModel.PupilLastName
            End If
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Label As String

        Get
            Dim resValue As String = ""

            If UserGetLabelDsc("PupilLastName", resValue) = False Then
                Return Language.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If
            Return resValue
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible As Boolean


        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultShown
                    ' Hides under DefaultShown when the last name is Nothing or empty, by the
                    ' Visual Basic string comparison rule.
                    If PupilLastName = "" Then Return False
                    Return True
            End Select

            Return False
        End Get

    End Property

#End Region
#Region "FirstName Property"

    Public ReadOnly Property FirstName As String Implements ILKHireAssignmentViewModel.FirstName

        Get
            ' Reads the model's FirstName, distinct from PupilFirstName, although both show the
            ' same design-time placeholder.
            If Bootstrapper.isDesignMode OrElse LKHireAssignmentModel Is Nothing Then
                Return "(FirstName Value)"
            Else
                Return LKHireAssignmentModel.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property FirstName_Label As String

        Get
            Dim resValue As String = ""

            If UserGetLabelDsc("FirstName", resValue) = False Then
                Return Language.GetLanguageString("FirstName", "First Name")
            End If
            Return resValue
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean


        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultShown
                    ' Nothing or empty FirstName hides the field under DefaultShown; ForceShown
                    ' overrides this.
                    If FirstName = "" Then Return False
                    Return True
            End Select

            Return False
        End Get

    End Property

#End Region
#Region "ContactName Property"

    Public ReadOnly Property ContactName As String Implements ILKHireAssignmentViewModel.ContactName

        Get
            ' Passes the model's ContactName through, with a bracketed placeholder at design time
            ' or when no model is loaded.
            If Bootstrapper.isDesignMode OrElse LKHireAssignmentModel Is Nothing Then
                Return "(ContactName Value)"
            Else
                Return LKHireAssignmentModel.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactName_Label As String

        Get
            Dim resValue As String = ""

            If UserGetLabelDsc("ContactName", resValue) = False Then
                Return Language.GetLanguageString("ContactName", "Contact Name")
            End If
            Return resValue
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible As Boolean


        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShown
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultShown
                    ' As with the other text fields, a blank ContactName hides it only under
                    ' DefaultShown.
                    If ContactName = "" Then Return False
                    Return True
            End Select

            Return False
        End Get

    End Property

#End Region

#End Region

#Region "LookupName and LookupDsc Properties"

    Public Overrides ReadOnly Property AbbrvDsc As String

        Get
            ' GetAbbrv is tried first; an empty or Nothing result (both equal "" in Visual Basic)
            ' triggers the fallback below.
            Dim resValue As String = GetAbbrv()

            If resValue = "" Then
                ' The fallback derives the abbreviation from DisplayName, so AbbrvDsc depends on
                ' GetDisplayName whenever GetAbbrv gives nothing.
                resValue = CoreFunctions.GetAbbreviation(Me.DisplayName)
            End If

            Return resValue
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String

        Get
            ' DisplayName adds no logic of its own and returns whatever GetDisplayName produces
            ' for this view model.
            Dim resValue As String = GetDisplayName()

            Return resValue
        End Get
    End Property

#End Region

#Region "Lookup Functions"

    ''' <summary>
    ''' Each call makes a new HireAssignmentProxy and awaits a lookup by ID, passing False as the
    ''' second argument; the caller must await the result before reading the value properties.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim myProxy As New HireAssignmentProxy()
        Dim myRes = Await myProxy.HireAssignmentLookupItemAsync(ID, False)

        ' On failure the proxy's reply is converted and returned, and LKHireAssignmentModel keeps
        ' whatever record it held before the call.
        If myRes.Success = False Then Return myRes.ToServerReplyContext()

        ' Only a successful lookup replaces the model; after this assignment, every value,
        ' formatted and visibility property reads from the new record.
        Me.LKHireAssignmentModel = myRes.Model

        ' A new ServerReplyContext is returned to the caller on success; failures return through
        ' the earlier branch instead.
        Return New ServerReplyContext()
    End Function

#End Region

End Class
