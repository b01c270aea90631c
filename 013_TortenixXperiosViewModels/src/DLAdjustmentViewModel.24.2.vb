' Adds read-only projections of the authorising user's contact fields, each taken from
' AuthorisedBy_UserLK and paired with a label property and a visibility property, plus a VAT code
' lookup with display-name and archive projections. Each value getter returns a placeholder in
' design mode and otherwise reads through a null-conditional, so a missing lookup gives Nothing
' instead of an exception. Each label asks UserGetLabelDsc first and falls back to a language
' string with an English default. Each visibility property lets UserCodeCheckVisibility force Hide
' or Show, and for DefaultCheck hides only empty values in read-only mode. VATCode_VATCodeLK
' caches the lookup entry whose ID matches VATCode, and its setter writes the chosen ID back and
' raises the Modified flag.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel
        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_Theme_Visible As Boolean
            Get
                ' UserCodeCheckVisibility returns an override for the named field: Hide and Show
                ' are returned as False and True directly, and only DefaultCheck falls through to
                ' the view-mode rule below.
                Select Case UserCodeCheckVisibility("AuthorisedBy_Theme")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        ' Only read-only mode can hide the field; in any other view mode it stays
                        ' visible even when blank, so the user can still fill it in.
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            ' VB's string = operator treats Nothing as "", so this also hides the
                            ' field when the value is Nothing, for example when no authorising
                            ' user is linked.
                            If AuthorisedBy_Theme = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    ' Any hook result other than the three listed values hides the field.
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        '<UserVisibleCode>
        <VSEditor("tblContact", "WorkEmail", MaxLength:=100)> Public ReadOnly Property AuthorisedBy_WorkEmail As String
            Get
                ' In design mode a fixed placeholder is returned, so the designer shows text
                ' without reading AuthorisedBy_UserLK.
                If Bootstrapper.IsDesignMode Then
                    Return "(WorkEmail Value)"
                Else
                    ' Yields Nothing when AuthorisedBy_UserLK is Nothing;
                    ' AuthorisedBy_WorkEmail_Visible then treats that as empty and hides it in
                    ' read-only mode.
                    Return AuthorisedBy_UserLK?.WorkEmail
                End If
            End Get
        End Property

        ''' <summary>
        ''' Label text for the work email field; the same two-step lookup is used by every _Label
        ''' property here.
        ''' </summary>
        Public ReadOnly Property AuthorisedBy_WorkEmail_Label() As String
            Get

                Dim retStr As String = ""
                ' retStr is handed to UserGetLabelDsc to fill; if it returns True, that text is
                ' used as is. If it returns False, the language string keyed "WorkEmail" is used,
                ' with "Work Email" as the fallback text.
                If Not UserGetLabelDsc("AuthorisedBy_WorkEmail", retStr) Then
                    retStr = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_WorkEmail_Visible As Boolean
            Get
                ' Same rule as the theme field: in read-only mode, with no override, an email of
                ' "" or Nothing hides the field; for example an editable form with no linked user
                ' still shows it.
                Select Case UserCodeCheckVisibility("AuthorisedBy_WorkEmail")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            If AuthorisedBy_WorkEmail = "" Then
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

        '<UserVisibleCode>
        <VSEditor("tblContact", "Email", MaxLength:=100)> Public ReadOnly Property AuthorisedBy_Email As String
            Get
                ' Design-mode placeholder; outside design mode the value comes from the linked
                ' user lookup.
                If Bootstrapper.IsDesignMode Then
                    Return "(Email Value)"
                Else
                    ' Nothing when no user lookup is linked.
                    Return AuthorisedBy_UserLK?.Email
                End If
            End Get
        End Property

        Public ReadOnly Property AuthorisedBy_Email_Label() As String
            Get

                Dim retStr As String = ""
                ' The override key is the view model property name, while the language key is the
                ' bare column name "Email".
                If Not UserGetLabelDsc("AuthorisedBy_Email", retStr) Then
                    retStr = XperiosLanguage.GetLanguageString("Email", "Email")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_Email_Visible As Boolean
            Get
                ' Hook result first; DefaultCheck hides an empty email only in read-only mode.
                Select Case UserCodeCheckVisibility("AuthorisedBy_Email")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            If AuthorisedBy_Email = "" Then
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

        '<UserVisibleCode>
        <VSEditor("tblContact", "Title", MaxLength:=10)> Public ReadOnly Property AuthorisedBy_Title As String
            Get
                ' The VSEditor attribute on this property records column Title with MaxLength 10;
                ' the getter itself does not enforce that length.
                If Bootstrapper.IsDesignMode Then
                    Return "(Title Value)"
                Else
                    ' Nothing when AuthorisedBy_UserLK is Nothing.
                    Return AuthorisedBy_UserLK?.Title
                End If
            End Get
        End Property

        Public ReadOnly Property AuthorisedBy_Title_Label() As String
            Get

                Dim retStr As String = ""
                ' Falls back to the "Title" language string when no override is supplied.
                If Not UserGetLabelDsc("AuthorisedBy_Title", retStr) Then
                    retStr = XperiosLanguage.GetLanguageString("Title", "Title")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_Title_Visible As Boolean
            Get
                ' Same visibility rule, applied to AuthorisedBy_Title.
                Select Case UserCodeCheckVisibility("AuthorisedBy_Title")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            If AuthorisedBy_Title = "" Then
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

        '<UserVisibleCode>
        <VSEditor("tblContact", "FirstName", MaxLength:=30)> Public ReadOnly Property AuthorisedBy_FirstName As String
            Get
                ' Design-mode placeholder text for the first name.
                If Bootstrapper.IsDesignMode Then
                    Return "(FirstName Value)"
                Else
                    ' Null-conditional read of the linked user's first name.
                    Return AuthorisedBy_UserLK?.FirstName
                End If
            End Get
        End Property

        Public ReadOnly Property AuthorisedBy_FirstName_Label() As String
            Get

                Dim retStr As String = ""
                ' Override first, then the "FirstName" language key with "First Name" as the
                ' default.
                If Not UserGetLabelDsc("AuthorisedBy_FirstName", retStr) Then
                    retStr = XperiosLanguage.GetLanguageString("FirstName", "First Name")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_FirstName_Visible As Boolean
            Get
                ' Empty or Nothing first names are hidden only in read-only mode with no override.
                Select Case UserCodeCheckVisibility("AuthorisedBy_FirstName")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            If AuthorisedBy_FirstName = "" Then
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

        '<UserVisibleCode>
        <VSEditor("tblContact", "LastName", MaxLength:=30)> Public ReadOnly Property AuthorisedBy_LastName As String
            Get
                ' Design-mode placeholder text for the last name.
                If Bootstrapper.IsDesignMode Then
                    Return "(LastName Value)"
                Else
                    ' Null-conditional read of the linked user's last name.
                    Return AuthorisedBy_UserLK?.LastName
                End If
            End Get
        End Property

        Public ReadOnly Property AuthorisedBy_LastName_Label() As String
            Get

                Dim retStr As String = ""
                ' Override first, then the "LastName" language key with "Last Name" as the
                ' default.
                If Not UserGetLabelDsc("AuthorisedBy_LastName", retStr) Then
                    retStr = XperiosLanguage.GetLanguageString("LastName", "Last Name")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_LastName_Visible As Boolean
            Get
                ' Same visibility rule, applied to AuthorisedBy_LastName.
                Select Case UserCodeCheckVisibility("AuthorisedBy_LastName")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            If AuthorisedBy_LastName = "" Then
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

        '<UserVisibleCode>
        <VSEditor("tblContact", "Mobile1", MaxLength:=20)> Public ReadOnly Property AuthorisedBy_Mobile1 As String
            Get
                ' Design-mode placeholder text for the mobile number.
                If Bootstrapper.IsDesignMode Then
                    Return "(Mobile1 Value)"
                Else
                    ' Nothing when no user lookup is linked.
                    Return AuthorisedBy_UserLK?.Mobile1
                End If
            End Get
        End Property

        Public ReadOnly Property AuthorisedBy_Mobile1_Label() As String
            Get

                Dim retStr As String = ""
                ' Override first, then the "Mobile1" language key with "Mobile 1" as the default.
                If Not UserGetLabelDsc("AuthorisedBy_Mobile1", retStr) Then
                    retStr = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_Mobile1_Visible As Boolean
            Get
                ' Same visibility rule, applied to AuthorisedBy_Mobile1.
                Select Case UserCodeCheckVisibility("AuthorisedBy_Mobile1")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            If AuthorisedBy_Mobile1 = "" Then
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

        '<UserVisibleCode>
        <VSEditor("tblContact", "ZendevioContactID")> Public ReadOnly Property AuthorisedBy_ZendevioContactID As System.Guid?
            Get
                ' Design mode returns a parsed Guid instead of Nothing, because the property type
                ' is a nullable Guid rather than a string.
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    ' Stays Nothing both when no user lookup is linked and when the user has no
                    ' contact ID.
                    Return AuthorisedBy_UserLK?.ZendevioContactID
                End If
            End Get
        End Property

        Public ReadOnly Property AuthorisedBy_ZendevioContactID_Label() As String
            Get

                Dim retStr As String = ""
                ' Override first, then the "ZendevioContactID" language key with its spaced
                ' default.
                If Not UserGetLabelDsc("AuthorisedBy_ZendevioContactID", retStr) Then
                    retStr = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_ZendevioContactID_Visible As Boolean
            Get
                ' Same hook handling as the string fields, but emptiness is tested differently
                ' below.
                Select Case UserCodeCheckVisibility("AuthorisedBy_ZendevioContactID")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            ' A nullable Guid has no "" form, so Is Nothing is the emptiness test;
                            ' any Guid that is present keeps the field visible in read-only mode.
                            If AuthorisedBy_ZendevioContactID Is Nothing Then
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

        '<UserVisibleCode>
        <VSEditor("tblContact", "BlockAllCommunication")> Public ReadOnly Property AuthorisedBy_BlockAllCommunication As Boolean
            Get
                ' Design mode returns False without reading the user lookup.
                If Bootstrapper.IsDesignMode Then
                    Return False
                Else
                    Return AuthorisedBy_UserLK?.BlockAllCommunication
                End If
            End Get
        End Property

        Public ReadOnly Property AuthorisedBy_BlockAllCommunication_Label() As String
            Get

                Dim retStr As String = ""
                ' Override first, then the "BlockAllCommunication" language key with its spaced
                ' default.
                If Not UserGetLabelDsc("AuthorisedBy_BlockAllCommunication", retStr) Then
                    retStr = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
                End If
                Return retStr

            End Get
        End Property


        '<UserVisibleCode>
        Public ReadOnly Property AuthorisedBy_BlockAllCommunication_Visible As Boolean
            Get
                ' Only an explicit Hide, or an unlisted hook value, hides this field.
                Select Case UserCodeCheckVisibility("AuthorisedBy_BlockAllCommunication")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck

                        If ViewMode = TortenixCoreEnums.ViewModeEnum.[ReadOnly] Then
                            ' A Boolean has no empty state, so DefaultCheck shows the field in
                            ' both branches.
                            Return True
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        '<UserVisibleCode>
        <VSEditor("tblUser", "Archive")> Public ReadOnly Property AuthorisedBy_Archive As Boolean
            Get
                ' Design mode returns False without reading the user lookup.
                If Bootstrapper.IsDesignMode Then
                    Return False
                Else
                    Return AuthorisedBy_UserLK?.Archive
                End If
            End Get
        End Property




        ''' <summary>
        ''' Caches the VAT code lookup entry last matched to VATCode; the getter reuses it while its
        ''' ID still equals VATCode and replaces it on a mismatch.
        ''' </summary>
        Private m_VATCode_VATCodeLK As LKVATCodeViewModel
        '<UserVisibleCode>
        Public Property VATCode_VATCodeLK As LKVATCodeViewModel
            Get
                ' The checks run in order. When the owning collection's parent is exactly a
                ' VATCodeViewModel (GetType() Is does not match subclasses), that parent's own
                ' LKVATCodeViewModel is returned with no search.
                If ParentCollection IsNot Nothing AndAlso
                   ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
                   ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(VATCodeViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, VATCodeViewModel).LKVATCodeViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso
                   ParentCollection.VATCodeLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso
                   VATCodeLK Is Nothing Then
                    Return Nothing
                Else
                    ' The list is scanned only when the cache is empty or stale; for example, if
                    ' VATCode changes from 3 to 5 while the cache holds entry 3, the next read
                    ' scans the list and caches entry 5.
                    If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                        If ParentCollection IsNot Nothing Then
                            ' Inside a collection, the shared list on the collection is searched
                            ' instead of the item's own VATCodeLK.
                            For Each tmpModel As LKVATCodeViewModel In ParentCollection.VATCodeLK
                                ' The first entry whose ID equals VATCode wins; Exit For stops the
                                ' scan there.
                                If tmpModel.ID = VATCode Then
                                    m_VATCode_VATCodeLK = tmpModel
                                    Exit For
                                End If
                            Next
                        Else
                            ' Same linear search over the item's own lookup list when it has no
                            ' parent collection.
                            For Each tmpModel As LKVATCodeViewModel In VATCodeLK
                                If tmpModel.ID = VATCode Then
                                    m_VATCode_VATCodeLK = tmpModel
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    Return m_VATCode_VATCodeLK
                End If

            End Get
            Set(ByVal value As LKVATCodeViewModel)
                ' The entry is cached first. VATCode and the Modified flag change only for a
                ' non-null entry with a different ID, so setting Nothing just clears the cache and
                ' the next read searches again.
                m_VATCode_VATCodeLK = value
                If m_VATCode_VATCodeLK IsNot Nothing AndAlso VATCode <> m_VATCode_VATCodeLK.ID Then
                    VATCode = m_VATCode_VATCodeLK.ID
                    ' An attached item reports the change through ParentCollection.Modified; a
                    ' detached item sets its own Modified flag.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Display name of the resolved VAT code entry, or Nothing when no entry resolves.
        ''' </summary>
        Public ReadOnly Property VATCode_DisplayName() As String
            Get

                ' Design mode returns a placeholder without resolving the lookup.
                If Bootstrapper.IsDesignMode Then
                    Return "(DisplayName)"
                Else
                    Return VATCode_VATCodeLK?.DisplayName
                End If

            End Get
        End Property










        '<UserVisibleCode>
        <VSEditor("tblVATCode", "Archive")> Public ReadOnly Property VATCode_Archive As Boolean
            Get
                ' Design mode returns False without resolving the VAT code lookup.
                If Bootstrapper.IsDesignMode Then
                    Return False
                Else
                    Return VATCode_VATCodeLK?.Archive
                End If
            End Get
        End Property








    ''' <summary>
    ''' The transaction and line identifier here is TransNo alone, with no line number added.
    ''' </summary>
    Public Overrides ReadOnly Property TransNoLineNo() As String
        Get
            Return TransNo
        End Get
    End Property

    ''' <summary>
    ''' Always returns an empty string, whatever the data holds.
    ''' </summary>
    Public ReadOnly Property Outstanding_Formatted() As String
            Get
            Return ""
        End Get
    End Property






















End Class
