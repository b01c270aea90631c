' Wraps a single SLA record for data binding. Each column is exposed as a property, with companion
' _Label, _Visible, _ToolTip, _Formatted and _IsChecked properties that a view binds beside the
' field. Every value getter resolves in the same order: a fixed literal in design mode, then the
' attached SLAModel, then a named column on LKSLAViewModel, and finally a type default. Every
' value setter writes only through ItemModel. It raises change notices for the field and its
' dependent companions, flags the model, this item and (when attached) the parent collection as
' modified, and reports the old value through PropertyModified. Labels, tooltips, formatting and
' visibility each ask a user-level hook first and use language strings or built-in rules only when
' the hook supplies nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SLAViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Academic-year and academic-year-term lookup lists, held beside the single selected lookup
    ''' entries for the AcademicYear, ContactID and SignedBy keys.
    ''' </summary>
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private m_AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
    Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
    Private m_ContactID_ContactLK As LKContactViewModel
    Private m_SignedBy_ContactLK As LKContactViewModel


    ''' <summary>
    ''' Three independent loaded flags, so the tuition, purchase and hire data can each be recorded
    ''' as loaded without touching the others.
    ''' </summary>
    Private TuitionDataLoaded As Boolean
    Private PurchaseDataLoaded As Boolean
    Private HireDataLoaded As Boolean

    ''' <summary>
    ''' One debtor selection collection for each of the tuition, hire and purchase data sets,
    ''' matching the three loaded flags above.
    ''' </summary>
    Private m_Debtor_SelectSLATuitionViewModelCollection As Debtor_SelectSLATuitionViewModelCollection
    Private m_Debtor_SelectSLAHireViewModelCollection As Debtor_SelectSLAHireViewModelCollection
    Private m_Debtor_SelectSLAPurchaseViewModelCollection As Debtor_SelectSLAPurchaseViewModelCollection


    Private m_SchoolViewModel As SchoolViewModel

    ''' <summary>
    ''' The cast is DirectCast rather than TryCast, so a parent list of any other type throws
    ''' InvalidCastException instead of yielding Nothing; a Nothing parent still comes back as
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property ParentCollection As SLAViewModelCollection
        Get
            Return DirectCast(ParentListCollection, SLAViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase; the getter's DirectCast throws if the base holds a model of
    ''' another type. Every value property below treats a Nothing result as having no model and
    ''' falls back to the lookup row.
    ''' </summary>
    Public Property ItemModel As SLAModel
        Get
            Return DirectCast(ItemModelBase, SLAModel)
        End Get
        Set(value As SLAModel)
            ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblSLA", "AcademicYear")>
    Public Property AcademicYear As Guid
        Get
            ' The order matters: once ItemModel is set, the model wins and LKSLAViewModel is never
            ' read. With neither source present, Nothing converts to the default Guid because Guid
            ' is a value type.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AcademicYear
            ElseIf Me.LKSLAViewModel IsNot Nothing Then
                Return Me.LKSLAViewModel.GetValue(Of Guid)("AcademicYear")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' With no ItemModel the whole set is ignored, so an item backed only by LKSLAViewModel
            ' is read-only through this property.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue is called, so PropertyModified is handed the
                ' value as it stood before this set.
                Dim oldValue As Guid = ItemModel.AcademicYear
                ' Notices are raised only when ChangePropertyValue returns True.
                ' AcademicYear_AcademicYearLK is named as well, so anything bound under that name
                ' re-reads after the key changes.
                If ChangePropertyValue(Of Guid)(ItemModel.AcademicYear, value, "AcademicYear") Then
                    RaisePropertyChanged("AcademicYear")
                    RaisePropertyChanged("AcademicYear_AcademicYearLK")
                End If
                ' These modification steps sit outside the If above, so they run on every set that
                ' has a model, including one that passes the current value back in.
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                ' Guarded by Attached, so the parent collection is cast and flagged only for an
                ' item the base reports as attached; a detached item marks only itself.
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of SLAViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid)("AcademicYear", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim labelText As String = ""
            ' UserGetLabelDsc gets the first say. Only when it returns False is the language
            ' string looked up by the column name, with the English text as the default.
            If Not UserGetLabelDsc("AcademicYear", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            ' Hide and Show are obeyed as given, Notspecified shows the field, and any other enum
            ' value hides it.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("AcademicYear")
            ' An empty result means no user tooltip. Because VB's string = treats Nothing as equal
            ' to an empty string, a Nothing from UserDefinedToolTip also falls through to the
            ' language string.
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
            End If
            Return toolTipText
        End Get
    End Property

    Public ReadOnly Property AgreementDate_Formatted As String
        Get
            Dim formattedText As String = ""
            ' A user formatter wins. Otherwise the date is formatted with the current UI culture's
            ' month abbreviations; for example, the design-mode value 01-Jan-2000 gives 01-Jan-00
            ' under an English culture.
            If Not UserGetFormattedValue("AgreementDate", formattedText) Then
                formattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AgreementDate)
            End If
            Return formattedText
        End Get
    End Property

    <VSEditor("tblSLA", "AgreementDate")>
    Public Property AgreementDate As Date
        Get
            ' Design mode returns a fixed literal date and reads neither the model nor the lookup
            ' row.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.AgreementDate
            ElseIf Me.LKSLAViewModel IsNot Nothing Then
                Return Me.LKSLAViewModel.GetValue(Of Date)("AgreementDate")
            Else
                ' Date.MinValue is the result when there is no source. AgreementDate_Visible
                ' treats that value as empty.
                Return Date.MinValue
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date = ItemModel.AgreementDate
                If ChangePropertyValue(Of Date)(ItemModel.AgreementDate, value, "AgreementDate") Then
                    RaisePropertyChanged("AgreementDate")
                    RaisePropertyChanged("AgreementDate_Formatted")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of SLAViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Date)("AgreementDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AgreementDate_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AgreementDate", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("AgreementDate", "Agreement Date")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AgreementDate_Visible As Boolean
        Get
            ' Same user-hook override as the other fields, but with a View-mode rule under
            ' Notspecified.
            Select Case UserCodeCheckVisibility("AgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode, an AgreementDate equal to Date.MinValue counts as empty and
                    ' hides the field; in other modes it stays visible so it can be entered. For
                    ' example, an item with neither ItemModel nor LKSLAViewModel reads
                    ' Date.MinValue and is hidden in View mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AgreementDate = Date.MinValue Then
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

    Public ReadOnly Property AgreementDate_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("AgreementDate")
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString("AgreementDate_ToolTip", "Enter Agreement Date")
            End If
            Return toolTipText
        End Get
    End Property

    Public ReadOnly Property AgreementSigned_Formatted As String
        Get
            Dim formattedText As String = ""
            If Not UserGetFormattedValue("AgreementSigned", formattedText) Then
                ' Without a value the formatted text stays empty, so an unset signed date shows
                ' blank.
                If AgreementSigned.HasValue Then
                    formattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AgreementSigned)
                End If
            End If
            Return formattedText
        End Get
    End Property

    <VSEditor("tblSLA", "AgreementSigned")>
    Public Property AgreementSigned As Date?
        Get
            ' In design mode the nullable wraps a fixed literal, so bindings see a value rather
            ' than an empty one.
            If Bootstrapper.IsDesignMode Then
                Return New Date?(CDate("01-Jan-2000"))
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.AgreementSigned.HasValue Then
                    Return ItemModel.AgreementSigned
                Else
                    Return Nothing
                End If
            ElseIf Me.LKSLAViewModel IsNot Nothing Then
                Return Me.LKSLAViewModel.GetValue(Of Date?)("AgreementSigned")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.AgreementSigned
                ' AgreementSigned_Visible is refreshed together with the value because its
                ' View-mode rule depends on HasValue.
                If ChangePropertyValue(Of Date?)(ItemModel.AgreementSigned, value, "AgreementSigned") Then
                    RaisePropertyChanged("AgreementSigned")
                    RaisePropertyChanged("AgreementSigned_Formatted")
                    RaisePropertyChanged("AgreementSigned_Visible")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of SLAViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Date?)("AgreementSigned", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AgreementSigned_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AgreementSigned", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("AgreementSigned", "Agreement Signed")
            End If
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Presents the nullable date as a checkbox: checked means a date is present, and unchecked
    ''' means none.
    ''' </summary>
    Public Property AgreementSigned_IsChecked As Boolean
        Get
            Return AgreementSigned.HasValue
        End Get
        Set(value As Boolean)
            ' Old state is taken as HasValue before the write, so PropertyModified reports the
            ' checkbox state rather than the date.
            Dim oldValue As Boolean = AgreementSigned.HasValue
            If value Then
                ' Checking stamps today's date with the time part removed via Date.Now.Date,
                ' replacing any earlier signed date; unchecking clears it. The write goes through
                ' AgreementSigned, so with no ItemModel nothing is stored.
                AgreementSigned = New Date?(Date.Now.Date)
            Else
                AgreementSigned = Nothing
            End If
            ' These notices and PropertyModified run whether or not anything changed. For example,
            ' checking an already checked box re-stamps the date with today and still notifies.
            RaisePropertyChanged("AgreementSigned_IsChecked")
            RaisePropertyChanged("AgreementSigned_Visible")
            Me.PropertyModified(Of Boolean)("AgreementSigned_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property AgreementSigned_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AgreementSigned")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode, a missing signed date hides the field; in other modes it stays
                    ' visible so the box can be ticked.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AgreementSigned.HasValue Then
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

    Public ReadOnly Property AgreementSigned_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("AgreementSigned")
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString("AgreementSigned_ToolTip", "Enter Agreement Signed")
            End If
            Return toolTipText
        End Get
    End Property

    <VSEditor("tblSLA", "Archive")>
    Public Property Archive As Boolean
        Get
            ' Design mode and the no-source case both read as False.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Archive
            ElseIf Me.LKSLAViewModel IsNot Nothing Then
                Return Me.LKSLAViewModel.GetValue(Of Boolean)("Archive")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.Archive
                ' Archive has no companion properties that depend on its value, so only its own
                ' name is notified.
                If ChangePropertyValue(Of Boolean)(ItemModel.Archive, value, "Archive") Then
                    RaisePropertyChanged("Archive")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of SLAViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Boolean)("Archive", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("Archive", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Archive_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("Archive")
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
            End If
            Return toolTipText
        End Get
    End Property

    <VSEditor("tblSLA", "ContactID")>
    Public Property ContactID As Guid
        Get
            ' Design mode returns a fixed literal key and reads neither the model nor the lookup
            ' row.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactID
            ElseIf Me.LKSLAViewModel IsNot Nothing Then
                Return Me.LKSLAViewModel.GetValue(Of Guid)("ContactID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ContactID
                ' ContactID_ContactIDLK is raised with the key, so anything bound to the contact
                ' lookup under that name refreshes when the contact changes.
                If ChangePropertyValue(Of Guid)(ItemModel.ContactID, value, "ContactID") Then
                    RaisePropertyChanged("ContactID")
                    RaisePropertyChanged("ContactID_ContactIDLK")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of SLAViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid)("ContactID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ContactID", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            ' ContactID is shown under Notspecified even in View mode; it has no empty-value rule.
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("ContactID")
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
            End If
            Return toolTipText
        End Get
    End Property

    Public ReadOnly Property LastEmailNotification_Formatted As String
        Get
            Dim formattedText As String = ""
            ' A user formatter wins. Otherwise the date uses the same dd-MMM-yy pattern as the
            ' other dates and formats only when a value is present.
            If Not UserGetFormattedValue("LastEmailNotification", formattedText) Then
                If LastEmailNotification.HasValue Then
                    formattedText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastEmailNotification)
                End If
            End If
            Return formattedText
        End Get
    End Property

    <VSEditor("tblSLA", "LastEmailNotification")>
    Public Property LastEmailNotification As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return New Date?(CDate("01-Jan-2000"))
            ElseIf ItemModel IsNot Nothing Then
                ' An empty model value returns Nothing, so the property reads as no date rather
                ' than a default date.
                If ItemModel.LastEmailNotification.HasValue Then
                    Return ItemModel.LastEmailNotification
                Else
                    Return Nothing
                End If
            ElseIf Me.LKSLAViewModel IsNot Nothing Then
                Return Me.LKSLAViewModel.GetValue(Of Date?)("LastEmailNotification")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.LastEmailNotification
                ' The _Formatted and _Visible notices follow the value, since both are computed
                ' from it.
                If ChangePropertyValue(Of Date?)(ItemModel.LastEmailNotification, value, "LastEmailNotification") Then
                    RaisePropertyChanged("LastEmailNotification")
                    RaisePropertyChanged("LastEmailNotification_Formatted")
                    RaisePropertyChanged("LastEmailNotification_Visible")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of SLAViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Date?)("LastEmailNotification", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LastEmailNotification_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("LastEmailNotification", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("LastEmailNotification", "Last Email Notification")
            End If
            Return labelText
        End Get
    End Property

    Public Property LastEmailNotification_IsChecked As Boolean
        Get
            Return LastEmailNotification.HasValue
        End Get
        Set(value As Boolean)
            ' Same checkbox pattern as AgreementSigned_IsChecked: the old state is HasValue,
            ' checking stamps today's date without time, and unchecking clears the date.
            Dim oldValue As Boolean = LastEmailNotification.HasValue
            If value Then
                ' Goes through the LastEmailNotification setter, so the write and its modification
                ' flags happen only when ItemModel is present.
                LastEmailNotification = New Date?(Date.Now.Date)
            Else
                LastEmailNotification = Nothing
            End If
            RaisePropertyChanged("LastEmailNotification_IsChecked")
            RaisePropertyChanged("LastEmailNotification_Visible")
            Me.PropertyModified(Of Boolean)("LastEmailNotification_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property LastEmailNotification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastEmailNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode, a missing notification date hides the field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not LastEmailNotification.HasValue Then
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

    Public ReadOnly Property LastEmailNotification_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("LastEmailNotification")
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString("LastEmailNotification_ToolTip", "Enter Last Email Notification")
            End If
            Return toolTipText
        End Get
    End Property

    ''' <summary>
    ''' MaxLength on the editor attribute is 100 for this column.
    ''' </summary>
    <VSEditor("tblSLA", "PONumber", MaxLength:=100)>
    Public Property PONumber As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns literal sample text.
                Return "(PONumber Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PONumber
            ElseIf Me.LKSLAViewModel IsNot Nothing Then
                Return Me.LKSLAViewModel.GetValue(Of String)("PONumber")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored along with the no-model case, so PONumber can be emptied
            ' only by assigning an empty string.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.PONumber
                If ChangePropertyValue(Of String)(ItemModel.PONumber, value, "PONumber") Then
                    RaisePropertyChanged("PONumber")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of SLAViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of String)("PONumber", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PONumber_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PONumber", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("PONumber", "PONumber")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property PONumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PONumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's string = treats Nothing and an empty string as equal, so in View
                        ' mode a PONumber that is either one hides the field.
                        If PONumber = "" Then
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

    Public ReadOnly Property PONumber_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("PONumber")
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString("PONumber_ToolTip", "Enter PONumber")
            End If
            Return toolTipText
        End Get
    End Property

    <VSEditor("tblSLA", "SignedBy")>
    Public Property SignedBy As Guid?
        Get
            ' Design mode wraps a fixed literal key, so SignedBy reads as having a value and
            ' SignedBy_IsChecked reads True.
            If Bootstrapper.IsDesignMode Then
                Return New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.SignedBy.HasValue Then
                    Return ItemModel.SignedBy
                Else
                    Return Nothing
                End If
            ElseIf Me.LKSLAViewModel IsNot Nothing Then
                Return Me.LKSLAViewModel.GetValue(Of Guid?)("SignedBy")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.SignedBy
                ' SignedBy_Visible and SignedBy_SignedByLK are refreshed with the key, because the
                ' View-mode rule checks HasValue and the lookup binding follows the key.
                If ChangePropertyValue(Of Guid?)(ItemModel.SignedBy, value, "SignedBy") Then
                    RaisePropertyChanged("SignedBy")
                    RaisePropertyChanged("SignedBy_Visible")
                    RaisePropertyChanged("SignedBy_SignedByLK")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of SLAViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid?)("SignedBy", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SignedBy_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("SignedBy", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("SignedBy", "Signed By")
            End If
            Return labelText
        End Get
    End Property

    Public Property SignedBy_IsChecked As Boolean
        Get
            Return SignedBy.HasValue
        End Get
        Set(value As Boolean)
            ' Old state is captured as HasValue before any change, for PropertyModified below.
            Dim oldValue As Boolean = SignedBy.HasValue
            ' Only unchecking acts, and it clears SignedBy. Setting True leaves SignedBy
            ' untouched, so the getter keeps returning False until a Guid is assigned through
            ' SignedBy, while the notices below still fire.
            If Not value Then
                SignedBy = Nothing
            End If
            RaisePropertyChanged("SignedBy_IsChecked")
            RaisePropertyChanged("SignedBy_Visible")
            Me.PropertyModified(Of Boolean)("SignedBy_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property SignedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SignedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode, an empty SignedBy hides the field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not SignedBy.HasValue Then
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

    Public ReadOnly Property SignedBy_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("SignedBy")
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString("SignedBy_ToolTip", "Enter Signed By")
            End If
            Return toolTipText
        End Get
    End Property

    <VSEditor("tblSLA", "SLA")>
    Public Property SLA As Guid
        Get
            ' Design mode returns a fixed literal key.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SLA
            ElseIf Me.LKSLAViewModel IsNot Nothing Then
                ' The lookup row exposes this key under the column name ID, not SLA, unlike the
                ' other fields, which each read a column of their own name.
                Return Me.LKSLAViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.SLA
                ' Only the SLA name is notified, since no companion property is computed from this
                ' key.
                If ChangePropertyValue(Of Guid)(ItemModel.SLA, value, "SLA") Then
                    RaisePropertyChanged("SLA")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of SLAViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of Guid)("SLA", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SLA_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("SLA", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("SLA", "SLA")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property SLA_Visible As Boolean
        Get
            ' The SLA key is shown under Notspecified in every mode.
            Select Case UserCodeCheckVisibility("SLA")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SLA_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("SLA")
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString("SLA_ToolTip", "Enter SLA")
            End If
            Return toolTipText
        End Get
    End Property

    Public ReadOnly Property Status_Formatted As String
        Get
            Dim formattedText As String = ""
            If Not UserGetFormattedValue("Status", formattedText) Then
                ' Codes map P to Pending and R to Released. Nothing and any other code give an
                ' empty string; for example, a Status of X formats as blank.
                If Status Is Nothing Then
                    formattedText = ""
                Else
                    Select Case Status
                        Case "P"
                            formattedText = "Pending"
                        Case "R"
                            formattedText = "Released"
                        Case Else
                            formattedText = ""
                    End Select
                End If
            End If
            Return formattedText
        End Get
    End Property

    ''' <summary>
    ''' MaxLength is 1, matching the single-character codes that Status_Formatted maps.
    ''' </summary>
    <VSEditor("tblSLA", "Status", MaxLength:=1)>
    Public Property Status As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns P, which Status_Formatted shows as Pending.
                Return "P"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Status
            ElseIf Me.LKSLAViewModel IsNot Nothing Then
                Return Me.LKSLAViewModel.GetValue(Of String)("Status")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored as in PONumber. The value is not checked against the known codes,
            ' so an unmapped code is stored and then formats as blank.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Status
                If ChangePropertyValue(Of String)(ItemModel.Status, value, "Status") Then
                    RaisePropertyChanged("Status")
                    ' Status_Formatted is notified with Status because the display text is derived
                    ' from the code.
                    RaisePropertyChanged("Status_Formatted")
                End If
                DirectCast(ItemModel, BaseModel).MarkAsModified()
                If Attached Then
                    DirectCast(ParentCollection, ListBaseViewModelCollection(Of SLAViewModel)).Modified = True
                End If
                Modified = True
                Me.PropertyModified(Of String)("Status", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim labelText As String = ""
            ' Same fallback as the other labels: the user label first, then the language string
            ' keyed Status.
            If Not UserGetLabelDsc("Status", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return labelText
        End Get
    End Property

End Class
