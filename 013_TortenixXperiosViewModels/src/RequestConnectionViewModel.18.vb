' Turns the teacher lookup held in TeacherID_TeacherLK into flat, read-only properties that a view
' can bind to. Each field comes as three properties: a value, a label and a visibility flag.
' Values read through the lookup with null-safe access, so a missing teacher gives Nothing, or
' False for the Boolean, instead of an exception. Labels first ask UserGetLabelDsc for an override
' and otherwise fall back to XperiosLanguage. Visibility first asks UserCodeCheckVisibility; only
' when it answers Notspecified does ViewMode decide, and in View mode the field's own value
' decides as well. The class also loads the school lookup on demand and loads the item model by
' RequestConnectionID.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.ComponentModel

Partial Public Class RequestConnectionViewModel


    ''' <summary>
    ''' Get/Set, Visibility of TeacherID_TeacherLK.Archive
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TeacherID_Archive_Visible As Boolean
        Get

            ' The key passed here is "TeacherID_" plus the field name, the same naming the label
            ' and visibility calls use throughout. An explicit Hide or Show answer wins outright,
            ' and ViewMode is consulted only for Notspecified.
            Select Case UserCodeCheckVisibility("TeacherID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Every ViewMode branch here returns True. So when no override is given, the
                    ' archive flag is visible in all modes, View included, and its value is never
                    ' checked.
                    Select Case ViewMode

                        Case ViewModeEnum.[New], ViewModeEnum.Edit, ViewModeEnum.None
                            Return True
                        Case ViewModeEnum.Delete, ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select

                ' Any answer from UserCodeCheckVisibility other than Hide, Show or Notspecified
                ' hides the field, so an unhandled value falls to hidden rather than shown.
                Case Else
                    Return False
            End Select

        End Get

    End Property


    ''' <summary>
    ''' Get/Set, Title of TeacherID_TeacherLK.Title
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property TeacherID_Title As String
        Get
            ' In design mode a fixed literal is returned and the lookup is never touched, so the
            ' property still yields text when no teacher has been loaded.
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            ' The ?. operator yields Nothing when TeacherID_TeacherLK is Nothing, so reading this
            ' before the lookup is loaded does not throw.
            Return Me.TeacherID_TeacherLK?.Title
        End Get
    End Property

    Public ReadOnly Property TeacherID_Title_Label As String
        Get
            Dim v As String = ""
            ' v starts as an empty string and is handed to UserGetLabelDsc under the key
            ' "TeacherID_Title". Only when that call returns False is the label taken from
            ' XperiosLanguage with the key "Title" and the text "Title". When it returns True,
            ' whatever v then holds is returned.
            If Not Me.UserGetLabelDsc("TeacherID_Title", v) Then v = XperiosLanguage.GetLanguageString("Title", "Title")
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_Title_Visible As Boolean
        Get

            ' The decision order matches the archive flag, except that under Notspecified in View
            ' mode an empty title is hidden.
            Select Case UserCodeCheckVisibility("TeacherID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewModeEnum.View

                            ' VB's = on strings treats Nothing as equal to "", so a missing lookup
                            ' and an empty title both take this branch. For example, with
                            ' TeacherID_TeacherLK set to Nothing and ViewMode set to View the
                            ' result is False, while the same state in Edit mode returns True.
                            If Me.TeacherID_Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            ' Outside View mode (New, Edit, Delete, None or any other mode) the
                            ' field shows even when empty, so a user can still see an empty slot.
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get

    End Property


    ''' <summary>
    ''' Get/Set, FirstName of TeacherID_TeacherLK.FirstName
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' A lookup that is present but whose FirstName is Nothing gives the same Nothing as a
            ' missing lookup, and callers cannot tell the two cases apart from this value.
            Return Me.TeacherID_TeacherLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property TeacherID_FirstName_Label As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("TeacherID_FirstName", v) Then v = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_FirstName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewModeEnum.View

                            ' Each _Visible getter reads its own value property. So, outside
                            ' design mode, evaluating visibility also reads TeacherID_TeacherLK
                            ' every time it is bound.
                            If Me.TeacherID_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get

    End Property


    ''' <summary>
    ''' Get/Set, LastName of TeacherID_TeacherLK.LastName
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return Me.TeacherID_TeacherLK?.LastName
        End Get
    End Property

    Public ReadOnly Property TeacherID_LastName_Label As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("TeacherID_LastName", v) Then v = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_LastName_Visible As Boolean
        Get

            ' The override key must match "TeacherID_LastName" exactly. A hook keyed on another
            ' spelling falls through to Notspecified handling only if UserCodeCheckVisibility
            ' returns Notspecified for unknown keys.
            Select Case UserCodeCheckVisibility("TeacherID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewModeEnum.View

                            ' A last name consisting only of spaces is not equal to "", so it
                            ' counts as present and stays visible in View mode.
                            If Me.TeacherID_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get

    End Property


    ''' <summary>
    ''' Get/Set, Email of TeacherID_TeacherLK.Email
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property TeacherID_Email As String
        Get
            ' The VSEditor attribute above records tblContact.Email with MaxLength 100. This
            ' getter itself does no length check and returns the lookup's value as it is.
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return Me.TeacherID_TeacherLK?.Email
        End Get
    End Property

    Public ReadOnly Property TeacherID_Email_Label As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("TeacherID_Email", v) Then v = XperiosLanguage.GetLanguageString("Email", "Email")
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_Email_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewModeEnum.View

                            ' An email of Nothing or "" hides the row in View mode. Any other
                            ' string, well-formed or not, keeps it visible.
                            If Me.TeacherID_Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get

    End Property


    ''' <summary>
    ''' Get/Set, WorkEmail of TeacherID_TeacherLK.WorkEmail
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
            Return Me.TeacherID_TeacherLK?.WorkEmail
        End Get
    End Property

    Public ReadOnly Property TeacherID_WorkEmail_Label As String
        Get
            Dim v As String = ""
            ' The WorkEmail label goes through the same override-then-language path, keyed
            ' "TeacherID_WorkEmail", so it can be renamed separately from Email.
            If Not Me.UserGetLabelDsc("TeacherID_WorkEmail", v) Then v = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_WorkEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewModeEnum.View

                            ' The WorkEmail and Email rows are decided independently, so in View
                            ' mode one can show while the other is hidden.
                            If Me.TeacherID_WorkEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get

    End Property


    ''' <summary>
    ''' Get/Set, Mobile1 of TeacherID_TeacherLK.Mobile1
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property TeacherID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return Me.TeacherID_TeacherLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property TeacherID_Mobile1_Label As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("TeacherID_Mobile1", v) Then v = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_Mobile1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewModeEnum.View

                            ' For example, a teacher with Mobile1 "" in View mode gives False
                            ' here, while Show from UserCodeCheckVisibility would still force the
                            ' row visible.
                            If Me.TeacherID_Mobile1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get

    End Property


    ''' <summary>
    ''' Get/Set, AddressLine1 of TeacherID_TeacherLK.AddressLine1
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return Me.TeacherID_TeacherLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine1_Label As String
        Get
            Dim v As String = ""
            ' A True result from UserGetLabelDsc stops the fallback, so an override returning True
            ' with an empty v yields an empty label.
            If Not Me.UserGetLabelDsc("TeacherID_AddressLine1", v) Then v = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewModeEnum.View

                            ' Each address line is tested on its own value, so AddressLine2 can be
                            ' hidden while AddressLine1 shows.
                            If Me.TeacherID_AddressLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get

    End Property


    ''' <summary>
    ''' Get/Set, AddressLine2 of TeacherID_TeacherLK.AddressLine2
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return Me.TeacherID_TeacherLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine2_Label As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("TeacherID_AddressLine2", v) Then v = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine2_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewModeEnum.View

                            If Me.TeacherID_AddressLine2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get

    End Property


    ''' <summary>
    ''' Get/Set, Town of TeacherID_TeacherLK.Town
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property TeacherID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return Me.TeacherID_TeacherLK?.Town
        End Get
    End Property

    Public ReadOnly Property TeacherID_Town_Label As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("TeacherID_Town", v) Then v = XperiosLanguage.GetLanguageString("Town", "Town")
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_Town_Visible As Boolean
        Get

            ' Town follows the same three-step decision: explicit override, then ViewMode, then
            ' emptiness in View mode only.
            Select Case UserCodeCheckVisibility("TeacherID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewModeEnum.View

                            If Me.TeacherID_Town = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get

    End Property


    ''' <summary>
    ''' Get/Set, County of TeacherID_TeacherLK.County
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property TeacherID_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return Me.TeacherID_TeacherLK?.County
        End Get
    End Property

    Public ReadOnly Property TeacherID_County_Label As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("TeacherID_County", v) Then v = XperiosLanguage.GetLanguageString("County", "County")
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_County_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewModeEnum.View

                            ' With ViewMode View, County Nothing gives False, and County "Kent"
                            ' gives True.
                            If Me.TeacherID_County = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get

    End Property


    ''' <summary>
    ''' Get/Set, PostCode of TeacherID_TeacherLK.PostCode
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return Me.TeacherID_TeacherLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property TeacherID_PostCode_Label As String
        Get
            Dim v As String = ""
            ' Key "PostCode" pairs with the spaced text "Post Code", matching the pattern of the
            ' other fallbacks.
            If Not Me.UserGetLabelDsc("TeacherID_PostCode", v) Then v = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_PostCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewModeEnum.View

                            ' Only exact emptiness is tested. A post code longer than the VSEditor
                            ' MaxLength of 10 is still shown, since nothing here enforces that
                            ' length.
                            If Me.TeacherID_PostCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get

    End Property


    ''' <summary>
    ''' Get/Set, ZendevioContactID of TeacherID_TeacherLK.ZendevioContactID
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property TeacherID_ZendevioContactID As Guid?
        Get
            ' In design mode a parsed Guid is returned rather than Nothing, so the _Visible check
            ' below sees a value in that mode.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The result is Nothing either when the teacher lookup is missing or when the teacher
            ' has no ZendevioContactID. The caller cannot tell the two apart.
            Return Me.TeacherID_TeacherLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property TeacherID_ZendevioContactID_Label As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("TeacherID_ZendevioContactID", v) Then v = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            ' The key passed to UserGetLabelDsc keeps the TeacherID_ prefix, while the language
            ' key "ZendevioContactID" does not.
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_ZendevioContactID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewModeEnum.View

                            ' A Guid? cannot be compared with "", so it is tested with Is Nothing
                            ' instead. A missing lookup and an unset ID both hide the row in View
                            ' mode.
                            If Me.TeacherID_ZendevioContactID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get

    End Property


    ''' <summary>
    ''' Get/Set, BlockAllCommunication of TeacherID_TeacherLK.BlockAllCommunication
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TeacherID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A Boolean cannot carry Nothing, so If maps a missing lookup to False. A teacher
            ' whose lookup is not loaded therefore reads the same as one not blocked.
            Return If(Me.TeacherID_TeacherLK Is Nothing, False, Me.TeacherID_TeacherLK.BlockAllCommunication)
        End Get
    End Property

    Public ReadOnly Property TeacherID_BlockAllCommunication_Label As String
        Get
            Dim v As String = ""
            If Not Me.UserGetLabelDsc("TeacherID_BlockAllCommunication", v) Then v = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return v
        End Get
    End Property

    Public ReadOnly Property TeacherID_BlockAllCommunication_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' As with the archive flag, every mode returns True, so the flag's value never
                    ' affects whether it is shown. Only Hide from UserCodeCheckVisibility, or an
                    ' unhandled answer, hides it.
                    Select Case ViewMode

                        Case ViewModeEnum.[New], ViewModeEnum.Edit, ViewModeEnum.None
                            Return True
                        Case ViewModeEnum.Delete, ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else
                    ' Only a value outside the three handled enum answers reaches this branch and
                    ' hides the field.
                    Return False
            End Select

        End Get

    End Property


    ''' <summary>
    ''' Checks and ensures the school lookup is loaded for the current SchoolID
    ''' </summary>
    ''' <returns></returns>
    Public Async Function EnsureSchoolID_SchoolLKLoadedAsync() As Task
        ' Loads only when no lookup is held yet and SchoolID has a value. With SchoolID Nothing,
        ' or a lookup already set, the task completes without calling the proxy. The proxy is
        ' built with UseMaster, which is passed through as it stands.
        If Me.SchoolID_SchoolLK Is Nothing AndAlso Me.SchoolID.HasValue Then
            ' Only a successful reply is stored, so a failed load is tried again on the next call.
            Dim Reply = Await (New SchoolProxy(Me.UseMaster)).SchoolLookupItemAsync(Me.SchoolID.Value)
            ' The reply's model is wrapped in a new LKSchoolViewModel. On failure the reply is
            ' dropped, and the caller, which gets only a Task, sees no error.
            If Reply.Success Then Me.SchoolID_SchoolLK = New LKSchoolViewModel With {.LKSchoolModel = Reply.Model}
        End If
    End Function


    ''' <summary>
    ''' Checks and ensures the item model is loaded
    ''' Note: Use Async
    ''' </summary>
    ''' <returns></returns>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' When ItemModel is already set, a fresh ServerReplyContext is returned without calling
        ' GetItemAsync. After the model has been set, repeated calls make no further request.
        If Not Me.ItemModel Is Nothing Then Return New ServerReplyContext()
        ' Passes a mask of 0 to the override below, which supplies RequestConnectionID as the key.
        Return Await Me.GetItemAsync(0)
    End Function


    ''' <summary>
    ''' Binds the base's key-less GetItemAsync to this view model's RequestConnectionID. The mask is
    ''' forwarded unchanged to the two-argument overload, so EnsureItemLoadedAsync and direct
    ''' callers reach the same load.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await Me.GetItemAsync(Me.RequestConnectionID, IncludeDependantsMask)
    End Function


End Class
