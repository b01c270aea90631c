' Builds one row view model for a resource-assignment item and exposes a related contact's fields,
' read through ContactID_ContactLK, as read-only display properties. Each contact field comes as a
' triple: the value, a label that user code may override before a language string is used, and a
' visibility flag. The visibility flag follows a user-code answer first and otherwise hides empty
' values only in table view. The constructor links the row to its parent collection and assigns
' every field before InitialiseViewModel runs. Pupil lookup lists are read from the parent
' collection whenever there is one, and from the row itself otherwise.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ResourceAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Manual Initialisation Sub 
    ''' </summary>
    ''' <param name="ParentCollection"></param>
    ''' <param name="Attach"></param>
    ''' <param name="ItemModel"></param>
    ''' <param name="LKViewModel"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal ParentCollection As ResourceAssignmentViewModelCollection, Attach As Boolean, ByVal ItemModel As Core.IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        ' The parameterless base constructor runs first. Every member below is assigned after it,
        ' in this order, so the final InitialiseViewModel call sees all of them already set.
        MyBase.New()
        Me.ParentListCollection = ParentCollection
        ' The null-conditional read means a Nothing collection leaves ParentViewModel as Nothing
        ' instead of throwing at this step.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        ' The item model is kept only through the IBaseModel type, so members of this class that
        ' need the concrete model must work from this base reference.
        Me.ItemModelBase = ItemModel
        ' The optional lookup view model defaults to Nothing. InitLookupViewModel writes to this
        ' same property, so whichever of the two assigns last wins.
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attaching puts the row into the parent's VmList before initialisation, so the list
        ' already contains this row while InitialiseViewModel runs. With Attach False the row is
        ' built and initialised but never added to any list here.
        If (Attach) Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ' ItemTypeDsc is given its value here so that it already holds "ResourceAssignments" by
        ' the time InitialiseViewModel is called.
        Me.ItemTypeDsc = "ResourceAssignments"

        ' This call comes last on purpose. Moving it above the assignments would run
        ' initialisation while ParentListCollection, ItemModelBase, LKViewModel, Attached and
        ' ComplexViewModel still hold their default values.
        Me.InitialiseViewModel()

    End Sub

    Protected Overrides Sub InitLookupViewModel()
        ' Builds a lookup view model for this item type and stores it in LKViewModel. This
        ' replaces any lookup view model held there, including one passed to the constructor if
        ' this runs after it.
        Dim m_LKResourceAssignmentViewModel As New LKResourceAssignmentViewModel

        ' The new, empty LKResourceAssignmentModel is attached before the assignment below, so
        ' LKViewModel is never set to an instance that lacks its model.
        m_LKResourceAssignmentViewModel.LKResourceAssignmentModel = New Models.LKResourceAssignmentModel

        LKViewModel = m_LKResourceAssignmentViewModel

    End Sub

#Region "ForeignKey LK Properties"

#Region "Pupil"
    Public Property PupilLK As List(Of LKPupilViewModel)
        Get
            ' With a parent collection, the list comes from the collection and the row's own
            ' m_PupilLK is not read at all. Without one, the row-local field is returned instead.
            If Not Me.ParentCollection Is Nothing Then
                Return Me.ParentCollection.PupilLK
            Else
                Return Me.m_PupilLK
            End If
        End Get
        Set(value As List(Of LKPupilViewModel))
            ' The setter writes only the row-local field, whether or not a parent collection
            ' exists. ChangePropertyValue decides whether the value changed, and only then is a
            ' notification raised, under the name "Pupil".
            If Me.ChangePropertyValue(m_PupilLK, value) Then
                Me.RaisePropertyChanged("Pupil")
            End If
        End Set
    End Property
    Public ReadOnly Property AvailablePupilLK As List(Of LKPupilViewModel)
        Get
            ' GetAvailableLK is tried first. A non-Nothing result is copied by ToList, so each
            ' read returns a new list, and adding to or removing from it does not touch the source
            ' sequence.
            Dim m_IEnumLK As IEnumerable(Of LKPupilViewModel) = Me.GetAvailableLK(Of LKPupilViewModel)
            If Not m_IEnumLK Is Nothing Then
                Return m_IEnumLK.ToList
            ElseIf Not Me.PupilLK Is Nothing Then
                Return Me.FilterLookup("Pupil", Me.PupilLK)
            Else
                ' When neither source exists, callers receive Nothing rather than an empty list,
                ' so code that binds to or loops over this property has to allow for Nothing.
                Return Nothing
            End If
        End Get
    End Property
#End Region

#Region "PupilID"

#End Region


#End Region


#Region "Contact Foreign Lookup Id Property"

#Region "Display property"
	''' <summary>
    ''' The ContactName extended summary from  Fields: tblResourceAssignment.ContactID tblContact.ContactName
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property ContactID_ContactName As String
        Get
            ' In design mode a fixed bracketed placeholder is returned, so a designer shows text
            ' without a loaded contact. At run time the null-conditional read yields Nothing
            ' whenever ContactID_ContactLK is Nothing.
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(ContactName Value)"
            Else
                Return Me.ContactID_ContactLK?.ContactName
            End If
        End Get
    End Property
    ''' <summary>
    ''' The ContactName label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.ContactName
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_ContactName_Label As String
        Get
            Dim m_Label As String = ""
            ' UserGetLabelDsc is asked first. When it returns True, whatever m_Label holds after
            ' the call is returned unchanged. When it returns False, the language string for
            ' "ContactName" replaces it, with "Contact Name" given as the second argument.
            If Me.UserGetLabelDsc("ContactID_ContactName", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The ContactName label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.ContactName
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_ContactName_Visible As Boolean
        Get
            ' A user-code answer of Hide or Show decides the result outright. Only Notspecified
            ' falls through to the view-mode rule below.
            Select Case Me.UserCodeCheckVisibility("ContactID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewEnum.TableView Then
                        ' VB's string = treats Nothing as equal to "". So in table view, a row
                        ' with no contact lookup, whose value is Nothing, returns False here just
                        ' like a row whose name is empty.
                        If Me.ContactID_ContactName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside table view the field is shown even when its value is empty or
                        ' Nothing.
                        Return True
                    End If
            End Select
            ' This is reached only for a visibility value other than Hide, Show and Notspecified,
            ' and such a value hides the field.
            Return False
        End Get
    End Property
#End Region
#Region "Display property"
	''' <summary>
    ''' The Individual extended summary from  Fields: tblResourceAssignment.ContactID tblContact.Individual
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property ContactID_Individual As Boolean
        Get
            ' The design-time value is False, not bracketed text as in the string fields, because
            ' this property is a Boolean.
            If (Bootstrapper.IsDesignMode) = True Then
                Return False
            Else
                ' The null-conditional read turns the Boolean into a nullable one. If(…, False)
                ' maps a missing contact to False, so this property never returns Nothing.
                Return If(Me.ContactID_ContactLK?.Individual, False)
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Individual label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.Individual
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_Individual_Label As String
        Get
            Dim m_Label As String = ""
            ' The override key is "ContactID_Individual". The language key and the second argument
            ' are both "Individual", so the fallback label is the same word either way.
            If Me.UserGetLabelDsc("ContactID_Individual", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The Individual label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.Individual
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_Individual_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This inner Select has only Case Else, so under Notspecified the field shows
                    ' in every view mode, table view included. A Boolean has no empty value to
                    ' hide on.
                    Select Case Me.ViewMode

                        Case Else
                            Return True
                    End Select
            End Select
            ' This is reached only when user code returns a value outside the three handled cases.
            Return False
        End Get
    End Property
#End Region
#Region "Display property"
	''' <summary>
    ''' The Title extended summary from  Fields: tblResourceAssignment.ContactID tblContact.Title
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property ContactID_Title As String
        Get
            ' The editor attribute limits Title to 10 characters. This getter applies no length
            ' check or trimming and returns the lookup value as stored.
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(Title Value)"
            Else
                Return Me.ContactID_ContactLK?.Title
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Title label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.Title
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_Title_Label As String
        Get
            Dim m_Label As String = ""
            ' UserGetLabelDsc is keyed by the property-style name "ContactID_Title", while the
            ' language fallback uses the bare field name "Title".
            If Me.UserGetLabelDsc("ContactID_Title", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The Title label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.Title
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_Title_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For example, in table view a contact whose Title is "" makes this return
                    ' False, while in any other view mode the same contact returns True at the
                    ' Else branch.
                    If Me.ViewMode = ViewEnum.TableView Then
                        If Me.ContactID_Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' An unhandled visibility value hides Title here, just as it does for every other
            ' field in this class.
            Return False
        End Get
    End Property
#End Region
#Region "Display property"
	''' <summary>
    ''' The FirstName extended summary from  Fields: tblResourceAssignment.ContactID tblContact.FirstName
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ContactID_FirstName As String
        Get
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(FirstName Value)"
            Else
                ' The value is read from the lookup on every call and nothing is cached on the
                ' row, so a different ContactID_ContactLK is reflected at the next read.
                Return Me.ContactID_ContactLK?.FirstName
            End If
        End Get
    End Property
    ''' <summary>
    ''' The FirstName label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.FirstName
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_FirstName_Label As String
        Get
            Dim m_Label As String = ""
            ' The language key "FirstName" has no space, while the second argument "First Name"
            ' does. Any override from user code still takes precedence over both.
            If Me.UserGetLabelDsc("ContactID_FirstName", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The FirstName label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.FirstName
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_FirstName_Visible As Boolean
        Get
            ' User code is queried with the same string as this property's name, so renaming the
            ' property without renaming the string would leave user code answering under the old
            ' name.
            Select Case Me.UserCodeCheckVisibility("ContactID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewEnum.TableView Then
                        ' Worked case: ViewMode is TableView and there is no contact, so
                        ' ContactID_FirstName is Nothing. Nothing = "" is True, so the getter
                        ' returns False.
                        If Me.ContactID_FirstName = "" Then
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
#Region "Display property"
	''' <summary>
    ''' The MiddleName extended summary from  Fields: tblResourceAssignment.ContactID tblContact.MiddleName
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property ContactID_MiddleName As String
        Get
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(MiddleName Value)"
            Else
                ' Both Nothing and "" pass through unchanged from the lookup. Only the visibility
                ' check below treats them as the same.
                Return Me.ContactID_ContactLK?.MiddleName
            End If
        End Get
    End Property
    ''' <summary>
    ''' The MiddleName label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.MiddleName
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_MiddleName_Label As String
        Get
            Dim m_Label As String = ""
            ' The label is rebuilt on every read, and no result is kept between calls.
            If Me.UserGetLabelDsc("ContactID_MiddleName", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The MiddleName label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.MiddleName
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_MiddleName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewEnum.TableView Then
                        ' This check runs per row, so in one table some rows can hide the middle
                        ' name while neighbouring rows show it.
                        If Me.ContactID_MiddleName = "" Then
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
#Region "Display property"
	''' <summary>
    ''' The LastName extended summary from  Fields: tblResourceAssignment.ContactID tblContact.LastName
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ContactID_LastName As String
        Get
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(LastName Value)"
            Else
                ' A row with no contact returns Nothing rather than an empty string, so string
                ' methods called on the result must allow for Nothing.
                Return Me.ContactID_ContactLK?.LastName
            End If
        End Get
    End Property
    ''' <summary>
    ''' The LastName label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.LastName
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_LastName_Label As String
        Get
            Dim m_Label As String = ""
            ' The fallback key is "LastName", and "Last Name" is passed alongside it.
            If Me.UserGetLabelDsc("ContactID_LastName", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The LastName label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.LastName
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewEnum.TableView Then
                        ' A value holding only spaces is not equal to "", so in table view a last
                        ' name of " " keeps the field visible.
                        If Me.ContactID_LastName = "" Then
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
#Region "Display property"
	''' <summary>
    ''' The KnownAs extended summary from  Fields: tblResourceAssignment.ContactID tblContact.KnownAs
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property ContactID_KnownAs As String
        Get
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(KnownAs Value)"
            Else
                ' The editor attribute allows up to 100 characters. The lookup value is returned
                ' without checking that limit.
                Return Me.ContactID_ContactLK?.KnownAs
            End If
        End Get
    End Property
    ''' <summary>
    ''' The KnownAs label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.KnownAs
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_KnownAs_Label As String
        Get
            Dim m_Label As String = ""
            ' An override returned by UserGetLabelDsc for "ContactID_KnownAs" is used exactly as
            ' supplied, with no language lookup at all.
            If Me.UserGetLabelDsc("ContactID_KnownAs", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The KnownAs label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.KnownAs
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_KnownAs_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewEnum.TableView Then
                        ' Example: in table view, KnownAs "" returns False, while KnownAs "Jo"
                        ' returns True at the branch that follows.
                        If Me.ContactID_KnownAs = "" Then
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
#Region "Display property"
	''' <summary>
    ''' The Email extended summary from  Fields: tblResourceAssignment.ContactID tblContact.Email
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property ContactID_Email As String
        Get
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(Email Value)"
            Else
                ' In design mode this returns "(Email Value)", which is not empty. So the
                ' table-view check below shows the field in a designer even though no contact is
                ' loaded.
                Return Me.ContactID_ContactLK?.Email
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Email label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.Email
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_Email_Label As String
        Get
            Dim m_Label As String = ""
            ' The language key and the second argument are both "Email".
            If Me.UserGetLabelDsc("ContactID_Email", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The Email label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.Email
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewEnum.TableView Then
                        ' Only exact emptiness hides the field here. No format check is made, and
                        ' any non-empty text keeps it visible in table view.
                        If Me.ContactID_Email = "" Then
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
#Region "Display property"
	''' <summary>
    ''' The WorkEmail extended summary from  Fields: tblResourceAssignment.ContactID tblContact.WorkEmail
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property ContactID_WorkEmail As String
        Get
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(WorkEmail Value)"
            Else
                ' The work address is read from a separate lookup member than Email, so the two
                ' can differ or be empty independently.
                Return Me.ContactID_ContactLK?.WorkEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' The WorkEmail label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.WorkEmail
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_WorkEmail_Label As String
        Get
            Dim m_Label As String = ""
            ' "WorkEmail" is the language key, and "Work Email" is passed as the second argument.
            If Me.UserGetLabelDsc("ContactID_WorkEmail", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The WorkEmail label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.WorkEmail
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_WorkEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewEnum.TableView Then
                        ' Showing Email does not imply showing WorkEmail. Each field is checked
                        ' against its own value, so one may be hidden while the other is shown on
                        ' the same row.
                        If Me.ContactID_WorkEmail = "" Then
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
#Region "Display property"
	''' <summary>
    ''' The WebSiteURL extended summary from  Fields: tblResourceAssignment.ContactID tblContact.WebSiteURL
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property ContactID_WebSiteURL As String
        Get
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(WebSiteURL Value)"
            Else
                ' This field has the largest editor limit in this class, 256 characters. The
                ' getter returns the value as stored in the lookup.
                Return Me.ContactID_ContactLK?.WebSiteURL
            End If
        End Get
    End Property
    ''' <summary>
    ''' The WebSiteURL label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.WebSiteURL
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_WebSiteURL_Label As String
        Get
            Dim m_Label As String = ""
            ' The override key is "ContactID_WebSiteURL". The fallback key "WebSiteURL" is
            ' resolved only when UserGetLabelDsc returns False.
            If Me.UserGetLabelDsc("ContactID_WebSiteURL", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The WebSiteURL label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.WebSiteURL
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_WebSiteURL_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewEnum.TableView Then
                        ' In non-table views, an empty URL still leaves the field visible, because
                        ' only table view tests for emptiness.
                        If Me.ContactID_WebSiteURL = "" Then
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
#Region "Display property"
	''' <summary>
    ''' The LandLine1 extended summary from  Fields: tblResourceAssignment.ContactID tblContact.LandLine1
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine1 As String
        Get
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(LandLine1 Value)"
            Else
                ' Phone values are plain strings, with an editor limit of 20 characters. No
                ' parsing or formatting happens in this getter.
                Return Me.ContactID_ContactLK?.LandLine1
            End If
        End Get
    End Property
    ''' <summary>
    ''' The LandLine1 label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.LandLine1
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_LandLine1_Label As String
        Get
            Dim m_Label As String = ""
            If Me.UserGetLabelDsc("ContactID_LandLine1", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The LandLine1 label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.LandLine1
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_LandLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewEnum.TableView Then
                        ' Example: in table view, LandLine1 "" with LandLine2 "0123" hides this
                        ' field but shows the next one, because each field tests only itself.
                        If Me.ContactID_LandLine1 = "" Then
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
#Region "Display property"
	''' <summary>
    ''' The LandLine2 extended summary from  Fields: tblResourceAssignment.ContactID tblContact.LandLine2
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine2 As String
        Get
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(LandLine2 Value)"
            Else
                ' This reads the second land line from the same contact lookup instance as
                ' LandLine1. When that lookup is Nothing, both return Nothing.
                Return Me.ContactID_ContactLK?.LandLine2
            End If
        End Get
    End Property
    ''' <summary>
    ''' The LandLine2 label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.LandLine2
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_LandLine2_Label As String
        Get
            Dim m_Label As String = ""
            ' The label for the second land line is resolved through the same two steps, user code
            ' first and then the language string.
            If Me.UserGetLabelDsc("ContactID_LandLine2", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The LandLine2 label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.LandLine2
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_LandLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewEnum.TableView Then
                        ' The table-view rule hides this field when LandLine2 is "" or Nothing,
                        ' even if LandLine1 on the same contact has a value.
                        If Me.ContactID_LandLine2 = "" Then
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
#Region "Display property"
	''' <summary>
    ''' The Mobile1 extended summary from  Fields: tblResourceAssignment.ContactID tblContact.Mobile1
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile1 As String
        Get
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(Mobile1 Value)"
            Else
                ' Design mode returns "(Mobile1 Value)". At run time the result is the lookup's
                ' Mobile1, or Nothing when there is no lookup.
                Return Me.ContactID_ContactLK?.Mobile1
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Mobile1 label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.Mobile1
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_Mobile1_Label As String
        Get
            Dim m_Label As String = ""
            ' The fallback key is "Mobile1", with "Mobile 1" as the second argument.
            If Me.UserGetLabelDsc("ContactID_Mobile1", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The Mobile1 label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.Mobile1
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewEnum.TableView Then
                        ' A Hide answer from user code still wins here. Even a non-empty Mobile1
                        ' returns False once user code returns Hide.
                        If Me.ContactID_Mobile1 = "" Then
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
#Region "Display property"
	''' <summary>
    ''' The Mobile2 extended summary from  Fields: tblResourceAssignment.ContactID tblContact.Mobile2
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile2 As String
        Get
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(Mobile2 Value)"
            Else
                ' Mobile2 is read independently of Mobile1 and shares only the contact lookup with
                ' it.
                Return Me.ContactID_ContactLK?.Mobile2
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Mobile2 label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.Mobile2
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_Mobile2_Label As String
        Get
            Dim m_Label As String = ""
            ' The override key is "ContactID_Mobile2". If user code returns False, the label falls
            ' back to the language string for "Mobile2".
            If Me.UserGetLabelDsc("ContactID_Mobile2", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The Mobile2 label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.Mobile2
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_Mobile2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewEnum.TableView Then
                        ' A Show answer from user code wins over emptiness. An empty Mobile2 in
                        ' table view still returns True when user code returns Show.
                        If Me.ContactID_Mobile2 = "" Then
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
#Region "Display property"
	''' <summary>
    ''' The AddressLine1 extended summary from  Fields: tblResourceAssignment.ContactID tblContact.AddressLine1
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine1 As String
        Get
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(AddressLine1 Value)"
            Else
                ' The editor limit is 50 characters. The getter returns the stored line without
                ' combining it with any other address part.
                Return Me.ContactID_ContactLK?.AddressLine1
            End If
        End Get
    End Property
    ''' <summary>
    ''' The AddressLine1 label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.AddressLine1
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_AddressLine1_Label As String
        Get
            Dim m_Label As String = ""
            If Me.UserGetLabelDsc("ContactID_AddressLine1", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The AddressLine1 label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.AddressLine1
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewEnum.TableView Then
                        ' Each address line decides its visibility alone. A blank first line with
                        ' a filled second line hides only the first line in table view.
                        If Me.ContactID_AddressLine1 = "" Then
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
#Region "Display property"
	''' <summary>
    ''' The AddressLine2 extended summary from  Fields: tblResourceAssignment.ContactID tblContact.AddressLine2
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine2 As String
        Get
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(AddressLine2 Value)"
            Else
                ' This is the second address line from the same contact lookup. It is Nothing
                ' whenever ContactID_ContactLK is Nothing.
                Return Me.ContactID_ContactLK?.AddressLine2
            End If
        End Get
    End Property
    ''' <summary>
    ''' The AddressLine2 label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.AddressLine2
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_AddressLine2_Label As String
        Get
            Dim m_Label As String = ""
            ' If UserGetLabelDsc supplies no label, the language string for "AddressLine2" is
            ' used.
            If Me.UserGetLabelDsc("ContactID_AddressLine2", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The AddressLine2 label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.AddressLine2
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewEnum.TableView Then
                        ' In table view an empty second address line is hidden, which is likely
                        ' for many rows, and other views show it regardless.
                        If Me.ContactID_AddressLine2 = "" Then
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
#Region "Display property"
	''' <summary>
    ''' The Town extended summary from  Fields: tblResourceAssignment.ContactID tblContact.Town
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property ContactID_Town As String
        Get
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(Town Value)"
            Else
                ' Returns the lookup's Town as stored. The editor limit in the attribute is 50
                ' characters.
                Return Me.ContactID_ContactLK?.Town
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Town label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.Town
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_Town_Label As String
        Get
            Dim m_Label As String = ""
            ' The language key and the second argument are both "Town".
            If Me.UserGetLabelDsc("ContactID_Town", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The Town label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.Town
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewEnum.TableView Then
                        ' Example: with ViewMode TableView and Town "Leeds" the result is True,
                        ' while Town "" or a missing contact gives False.
                        If Me.ContactID_Town = "" Then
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
#Region "Display property"
	''' <summary>
    ''' The County extended summary from  Fields: tblResourceAssignment.ContactID tblContact.County
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property ContactID_County As String
        Get
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(County Value)"
            Else
                ' County is read from the same lookup as Town. A Nothing lookup makes both return
                ' Nothing.
                Return Me.ContactID_ContactLK?.County
            End If
        End Get
    End Property
    ''' <summary>
    ''' The County label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.County
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_County_Label As String
        Get
            Dim m_Label As String = ""
            ' The override is checked under "ContactID_County" before the language key "County".
            If Me.UserGetLabelDsc("ContactID_County", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The County label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.County
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewEnum.TableView Then
                        ' The same empty-in-table-view rule applies here, so rows with no county
                        ' hide the field only in table view.
                        If Me.ContactID_County = "" Then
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
#Region "Display property"
	''' <summary>
    ''' The PostCode extended summary from  Fields: tblResourceAssignment.ContactID tblContact.PostCode
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property ContactID_PostCode As String
        Get
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(PostCode Value)"
            Else
                ' The editor limit for PostCode is 10 characters. The value is returned exactly as
                ' the lookup holds it.
                Return Me.ContactID_ContactLK?.PostCode
            End If
        End Get
    End Property
    ''' <summary>
    ''' The PostCode label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.PostCode
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_PostCode_Label As String
        Get
            Dim m_Label As String = ""
            ' The language key "PostCode" is paired with the two-word text "Post Code".
            If Me.UserGetLabelDsc("ContactID_PostCode", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The PostCode label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.PostCode
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewEnum.TableView Then
                        ' A post code made only of spaces is not "" and stays visible in table
                        ' view. Only an empty value or Nothing hides it.
                        If Me.ContactID_PostCode = "" Then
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
#Region "Display property"
	''' <summary>
    ''' The CountryCode extended summary from  Fields: tblResourceAssignment.ContactID tblContact.CountryCode
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property ContactID_CountryCode As String
        Get
            If (Bootstrapper.IsDesignMode) = True Then
                Return "(CountryCode Value)"
            Else
                ' CountryCode has the smallest editor limit here, 3 characters. The getter does no
                ' check against it.
                Return Me.ContactID_ContactLK?.CountryCode
            End If
        End Get
    End Property
    ''' <summary>
    ''' The CountryCode label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.CountryCode
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_CountryCode_Label As String
        Get
            Dim m_Label As String = ""
            ' The override key is "ContactID_CountryCode", and the fallback uses "CountryCode"
            ' with "Country Code".
            If Me.UserGetLabelDsc("ContactID_CountryCode", m_Label) = False Then
                m_Label = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return m_Label
        End Get
    End Property
    ''' <summary>
    ''' The CountryCode label extended summary from  Fields: tblResourceAssignment.ContactID Lookup: tblContact.CountryCode
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactID_CountryCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewEnum.TableView Then
                        ' Example: in table view, CountryCode "" returns False, while CountryCode
                        ' "GBR" returns True. Outside table view both return True.
                        If Me.ContactID_CountryCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' As in each visibility getter here, a visibility value outside the three handled
            ' cases returns False.
            Return False
        End Get
    End Property
#End Region

#End Region


End Class
