' Exposes contact fields to bound views: phone numbers, name parts, coordinates, notes, post code,
' tags, title and a nullable external contact ID. Each field has a value property plus label,
' visibility and tooltip companions, and the two coordinates also have formatted text. Reads go to
' ItemModel when it is loaded, otherwise to LKContactViewModel by column name, with fixed
' placeholders in design mode. Writes go only to ItemModel. They raise PropertyChanged when
' ChangePropertyValue reports a change, then call PropertyModified with the old value. Companion
' properties ask the user hooks first and fall back to language strings or plain formatting, and
' default visibility depends on ViewMode and on whether the value is empty.
Imports System.Net.Mail

Imports HtmlAgilityPack

Imports Tortenix.Xperios.ActivityService.ViewModels
Imports Tortenix.Xperios.ActivityService.Models
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Partial Public Class ContactViewModel

    ''' <summary>
    ''' First landline number. The attribute carries table tblContact, column LandLine1 and a
    ''' MaxLength of 20; nothing in this property enforces that length itself.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public Property LandLine1 As String
        Get
            ' Design mode is tested first so a designer surface shows the fixed text without
            ' touching any model. A loaded ItemModel then wins over LKContactViewModel, which is
            ' read by the column name string, so that string must match the column exactly.
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LandLine1
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of String)("LandLine1")
            Else
                ' With neither source present the getter yields Nothing, which the visibility
                ' check below treats the same as an empty string.
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is dropped entirely: no write, no notification and no
            ' PropertyModified call, so this setter cannot set the field back to Nothing, though
            ' an empty string is accepted. Without an ItemModel the write is also dropped, because
            ' LKContactViewModel is only read in this property.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives what the field held before this assignment.
                Dim OldValue As String = ItemModel.LandLine1
                ' PropertyChanged is raised only when ChangePropertyValue returns True, so
                ' assigning the same number again does not refresh bound controls.
                If ChangePropertyValue(ItemModel.LandLine1, value, "LandLine1") Then
                    RaisePropertyChanged("LandLine1")
                End If
                ' This call sits outside the change test, so PropertyModified sees every non-null
                ' assignment made while an ItemModel is loaded, including ones that changed
                ' nothing.
                PropertyModified("LandLine1", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LandLine1_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("LandLine1", Result) Then
                Result = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LandLine1_Visible As Boolean
        Get
            ' The user visibility hook decides first: Hide and Show override everything, and only
            ' Notspecified falls through to the default rule below.
            Select Case UserCodeCheckVisibility("LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 an empty field is hidden; in any other ViewMode it is shown.
                    ' Example: ViewMode 0 with LandLine1 Nothing gives False, because the VB =
                    ' operator treats Nothing as equal to ""; with "555 0100" it gives True; with
                    ' ViewMode 1 it gives True whatever the value.
                    If ViewMode = 0 Then
                        If LandLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any hook result other than the three handled values hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LandLine1_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("LandLine1")
            ' The VB comparison with "" also matches Nothing, so a hook returning either one falls
            ' back to the language string keyed LandLine1_ToolTip.
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("LandLine1_ToolTip", "Enter Land Line 1")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Second landline number, with column LandLine2 and MaxLength 20. The column name appears as
    ''' text in the attribute, the getter, the setter and every companion, and each copy must stay
    ''' identical.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public Property LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine2 Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LandLine2
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of String)("LandLine2")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As in LandLine1, a Nothing value or a missing ItemModel makes the whole assignment a
            ' no-op, including the PropertyModified call.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.LandLine2
                If ChangePropertyValue(ItemModel.LandLine2, value, "LandLine2") Then
                    RaisePropertyChanged("LandLine2")
                End If
                ' PropertyModified gets the value read before ChangePropertyValue, for example the
                ' old number when "555 0100" is replaced by "555 0199".
                PropertyModified("LandLine2", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LandLine2_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("LandLine2", Result) Then
                Result = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Re-reads LandLine2 through its getter, so the same source order applies;
                        ' in ViewMode 0 a value read from LKContactViewModel counts just as one
                        ' from ItemModel.
                        If LandLine2 = "" Then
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

    Public ReadOnly Property LandLine2_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("LandLine2")
            ' An empty user tooltip falls back to the LandLine2_ToolTip language key.
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("LandLine2_ToolTip", "Enter Land Line 2")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Last name, with column LastName and a MaxLength of 30 in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LastName
            ElseIf LKContactViewModel IsNot Nothing Then
                ' When only LKContactViewModel is available the value comes from GetValue by name,
                ' and the setter cannot write it back.
                Return LKContactViewModel.GetValue(Of String)("LastName")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' An empty string passes this check and is written, while Nothing is ignored. Clearing
            ' a last name therefore needs "" rather than Nothing.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.LastName
                If ChangePropertyValue(ItemModel.LastName, value, "LastName") Then
                    RaisePropertyChanged("LastName")
                End If
                ' Called after any notification, so handlers of PropertyModified run after bound
                ' controls have been told of the new value.
                PropertyModified("LastName", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim Result As String = ""
            ' The fallback label key is the bare column name LastName, while the tooltip uses
            ' LastName_ToolTip. The two keys share one language table only through these naming
            ' conventions.
            If Not UserGetLabelDsc("LastName", Result) Then
                Result = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Example: ViewMode 0 with LastName "" or Nothing returns False, so an
                        ' unfilled last name is not shown in that mode; a hook result of Show
                        ' would display it anyway.
                        If LastName = "" Then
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

    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("LastName")
            ' Result comes from UserDefinedToolTip and is replaced only when it compares equal to
            ' "".
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("LastName_ToolTip", "Enter Last Name")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The formatted text is computed on each read and never stored. UserGetFormattedValue may
    ''' supply it by returning True. Otherwise String.Format with {0} uses the current culture, so
    ''' 51.5 becomes "51.5" under a culture with a point separator and "51,5" under one with a
    ''' comma.
    ''' </summary>
    Public ReadOnly Property Latitude_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("Latitude", Result) Then
                Result = String.Format("{0}", Latitude)
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Latitude is a Single, so design mode shows 1.0F, and having no source yields 0.0F instead of
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public Property Latitude As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Latitude
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of Single)("Latitude")
            Else
                Return 0.0F
            End If
        End Get
        Set(value As Single)
            ' No null test is needed because a Single always holds a number. The write still
            ' requires a loaded ItemModel.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Single = ItemModel.Latitude
                If ChangePropertyValue(ItemModel.Latitude, value, "Latitude") Then
                    RaisePropertyChanged("Latitude")
                    ' Latitude_Formatted is raised too because it is derived from Latitude and has
                    ' no setter of its own to announce the change.
                    RaisePropertyChanged("Latitude_Formatted")
                End If
                ' OldValue is the Single read before the change, for example 0.0F when a first
                ' coordinate of 48.2F is entered.
                PropertyModified("Latitude", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Latitude_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Latitude", Result) Then
                Result = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A stored 0.0 counts as empty in ViewMode 0, so an exact zero latitude is
                        ' hidden like a missing one. Example: Latitude 0.0F gives False, and 12.5F
                        ' gives True.
                        If Latitude = 0.0F Then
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

    Public ReadOnly Property Latitude_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Latitude")
            ' An empty or Nothing user tooltip falls back to the Latitude_ToolTip language key.
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Latitude_ToolTip", "Enter Latitude")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Computed like Latitude_Formatted, so the result depends on the current culture unless
    ''' UserGetFormattedValue supplies it.
    ''' </summary>
    Public ReadOnly Property Longitude_Formatted As String
        Get
            Dim Result As String = ""
            If Not UserGetFormattedValue("Longitude", Result) Then
                Result = String.Format("{0}", Longitude)
            End If
            Return Result
        End Get
    End Property

    <VSEditor("tblContact", "Longitude")>
    Public Property Longitude As Single
        Get
            ' Design mode again returns 1.0F, so in the designer both coordinates are non-zero and
            ' visible in ViewMode 0.
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Longitude
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of Single)("Longitude")
            Else
                Return 0.0F
            End If
        End Get
        Set(value As Single)
            ' Any Single is accepted as long as an ItemModel is loaded. No range is checked here.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Single = ItemModel.Longitude
                If ChangePropertyValue(ItemModel.Longitude, value, "Longitude") Then
                    RaisePropertyChanged("Longitude")
                    ' The formatted companion is refreshed together with the value, and only when
                    ' ChangePropertyValue reports a change.
                    RaisePropertyChanged("Longitude_Formatted")
                End If
                PropertyModified("Longitude", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Longitude_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Longitude", Result) Then
                Result = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Example: ViewMode 0 with no source loaded gives Longitude 0.0F from the
                        ' getter and so False; ViewMode 2 gives True.
                        If Longitude = 0.0F Then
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

    Public ReadOnly Property Longitude_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Longitude")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Longitude_ToolTip", "Enter Longitude")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Middle name, with a MaxLength of 30 in the attribute like LastName.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public Property MiddleName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MiddleName
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of String)("MiddleName")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing or a missing ItemModel skips the write, the notification and
            ' PropertyModified.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.MiddleName
                If ChangePropertyValue(ItemModel.MiddleName, value, "MiddleName") Then
                    RaisePropertyChanged("MiddleName")
                End If
                PropertyModified("MiddleName", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MiddleName_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("MiddleName", Result) Then
                Result = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Optional name parts such as this one are hidden in ViewMode 0 when
                        ' blank, unless the user hook says Show.
                        If MiddleName = "" Then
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

    Public ReadOnly Property MiddleName_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("MiddleName")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("MiddleName_ToolTip", "Enter Middle Name")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' First mobile number, with column Mobile1 and a MaxLength of 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public Property Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Mobile1
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of String)("Mobile1")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Only a non-null value with a loaded ItemModel reaches ChangePropertyValue and
            ' PropertyModified.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Mobile1
                If ChangePropertyValue(ItemModel.Mobile1, value, "Mobile1") Then
                    RaisePropertyChanged("Mobile1")
                End If
                PropertyModified("Mobile1", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Mobile1_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Mobile1", Result) Then
                Result = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Example: ViewMode 0 with Mobile1 "07700" gives True and with "" gives
                        ' False; the Hide hook result gives False in every mode.
                        If Mobile1 = "" Then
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

    Public ReadOnly Property Mobile1_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Mobile1")
            ' Comparing with "" treats Nothing and empty the same, so both fall back to the
            ' Mobile1_ToolTip language key.
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Mobile1_ToolTip", "Enter Mobile 1")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Second mobile number, with column Mobile2 and a MaxLength of 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public Property Mobile2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile2 Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Mobile2
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of String)("Mobile2")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Same guard as Mobile1: Nothing is ignored, so the field cannot be reset to Nothing
            ' through this setter.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Mobile2
                If ChangePropertyValue(ItemModel.Mobile2, value, "Mobile2") Then
                    RaisePropertyChanged("Mobile2")
                End If
                PropertyModified("Mobile2", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Mobile2_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Mobile2", Result) Then
                Result = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Mobile2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Reads Mobile2 through its own getter, so in design mode the placeholder
                        ' text is non-empty and the field is shown.
                        If Mobile2 = "" Then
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

    Public ReadOnly Property Mobile2_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Mobile2")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Mobile2_ToolTip", "Enter Mobile 2")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Free-text notes, with a MaxLength of 10000 in the attribute, far larger than the other text
    ''' fields.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public Property Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Notes
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of String)("Notes")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Each accepted assignment, even one that changes nothing, reaches PropertyModified
            ' with the previous text.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Notes
                If ChangePropertyValue(ItemModel.Notes, value, "Notes") Then
                    RaisePropertyChanged("Notes")
                End If
                PropertyModified("Notes", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Notes_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Notes", Result) Then
                Result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' The whole notes text is compared with "", so text holding only spaces
                        ' counts as non-empty and is shown in ViewMode 0.
                        If Notes = "" Then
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

    Public ReadOnly Property Notes_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Notes")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Post code, with column PostCode and a MaxLength of 10.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public Property PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PostCode
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of String)("PostCode")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' The value is passed on as given; nothing here trims or validates its format.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.PostCode
                If ChangePropertyValue(ItemModel.PostCode, value, "PostCode") Then
                    RaisePropertyChanged("PostCode")
                End If
                PropertyModified("PostCode", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PostCode_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PostCode", Result) Then
                Result = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Example: ViewMode 0 with PostCode Nothing gives False and with "AB1 2CD"
                        ' gives True.
                        If PostCode = "" Then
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

    Public ReadOnly Property PostCode_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("PostCode")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("PostCode_ToolTip", "Enter Post Code")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Nullable external contact ID. Unlike the text fields, Nothing is a real stored state here
    ''' and is what the check box companion tests.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public Property ZendevioContactID As Guid?
        Get
            ' Design mode returns a fixed parsed Guid, so HasValue is True and the ID is shown in
            ' the designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches amount to returning the model's value: a Guid when HasValue is
                ' True, Nothing otherwise.
                If ItemModel.ZendevioContactID.HasValue Then
                    Return ItemModel.ZendevioContactID
                Else
                    Return Nothing
                End If
            ElseIf LKContactViewModel IsNot Nothing Then
                ' Read as Guid? by name, so a missing value from LKContactViewModel can come back
                ' as Nothing.
                Return LKContactViewModel.GetValue(Of Guid?)("ZendevioContactID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Nothing passes this guard and clears the ID, which is what
            ' ZendevioContactID_IsChecked relies on when it is set to False.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid? = ItemModel.ZendevioContactID
                If ChangePropertyValue(ItemModel.ZendevioContactID, value, "ZendevioContactID") Then
                    RaisePropertyChanged("ZendevioContactID")
                    ' Visibility is raised with the value because in ViewMode 0 it depends on
                    ' HasValue. ZendevioContactID_IsChecked is not raised from here; it is raised
                    ' only by its own setter.
                    RaisePropertyChanged("ZendevioContactID_Visible")
                End If
                PropertyModified("ZendevioContactID", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioContactID_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("ZendevioContactID", Result) Then
                Result = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Links a check box to the presence of an ID: unchecking clears the ID, and checking leaves it
    ''' as it is.
    ''' </summary>
    Public Property ZendevioContactID_IsChecked As Boolean
        Get
            ' The check state is derived only from whether the ID has a value and keeps no state
            ' of its own. Any change to ZendevioContactID changes what this returns.
            Return ZendevioContactID.HasValue
        End Get
        Set(value As Boolean)
            ' OldValue is the HasValue state before any clearing, so PropertyModified gets the
            ' previous check state rather than a Guid.
            Dim OldValue As Boolean = ZendevioContactID.HasValue
            ' Only False acts. True creates no ID, so after checking a box with no ID the getter
            ' still returns False. Clearing goes through the ZendevioContactID setter and so needs
            ' a loaded ItemModel.
            If Not value Then
                ZendevioContactID = Nothing
            End If
            ' These notifications and PropertyModified run on every assignment, including True and
            ' repeats, so bindings are refreshed even when nothing changed.
            RaisePropertyChanged("ZendevioContactID_IsChecked")
            RaisePropertyChanged("ZendevioContactID_Visible")
            PropertyModified("ZendevioContactID_IsChecked", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Visibility tests HasValue instead of comparing with "", because a Guid?
                        ' has no empty text form. Example: ViewMode 0 with no ID gives False.
                        If Not ZendevioContactID.HasValue Then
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

    Public ReadOnly Property ZendevioContactID_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("ZendevioContactID")
            If Result = "" Then
                ' An empty user tooltip falls back to the ZendevioContactID_ToolTip language key.
                Result = XperiosLanguage.GetLanguageString("ZendevioContactID_ToolTip", "Enter Zendevio Contact ID")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Tags, stored as one string with a MaxLength of 4000 in the attribute. The value is not split
    ''' or parsed here.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public Property Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Tags
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of String)("Tags")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so clearing tags needs an empty string.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Tags
                If ChangePropertyValue(ItemModel.Tags, value, "Tags") Then
                    RaisePropertyChanged("Tags")
                End If
                PropertyModified("Tags", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Tags_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Tags", Result) Then
                Result = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Example: ViewMode 0 with Tags "" gives False, and in any other ViewMode
                        ' it gives True.
                        If Tags = "" Then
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

    Public ReadOnly Property Tags_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Tags")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Title, with column Title and a MaxLength of 10.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public Property Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Title
            ElseIf LKContactViewModel IsNot Nothing Then
                Return LKContactViewModel.GetValue(Of String)("Title")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' The same guard as the other text fields: a Nothing value or a missing ItemModel
            ' makes the assignment do nothing.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Title
                If ChangePropertyValue(ItemModel.Title, value, "Title") Then
                    RaisePropertyChanged("Title")
                End If
                ' PropertyModified receives the title held before the assignment, even when the
                ' new value is identical.
                PropertyModified("Title", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Title_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Title", Result) Then
                Result = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Example: ViewMode 0 with Title Nothing gives False and with "Dr" gives
                        ' True; with the Show hook result it is True in every mode.
                        If Title = "" Then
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

    Public ReadOnly Property Title_ToolTip As String
        Get
            ' The user hook may supply the tooltip; an empty or Nothing result falls back to the
            ' Title_ToolTip language key.
            Dim Result As String = UserDefinedToolTip("Title")
            If Result = "" Then
                Result = XperiosLanguage.GetLanguageString("Title_ToolTip", "Enter Title")
            End If
            Return Result
        End Get
    End Property

End Class
