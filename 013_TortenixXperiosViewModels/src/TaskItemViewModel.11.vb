' Exposes the contact a task is assigned to as read-only, display-ready properties on the task
' item view model, one group of members per contact column. A column's value property returns a
' fixed sample while the designer is running. Otherwise it reads the field from the contact lookup
' view model, or a type default when there is no contact. Most columns also get a _Formatted
' string, and all get a _Label; each of these asks the base class for a user override before using
' its own default. Most also get a _Visible flag that follows the user code's verdict and
' otherwise applies an emptiness rule in list views.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports System.ComponentModel

Partial Public Class TaskItemViewModel

'*********************************************************************************************************
'AssignedToContactID_
'*********************************************************************************************************

#Region "AssignedToContactID"
#Region "Contact_CountryCode"

#Region "Properties"

#Region "Indicator to indicate if item in VSList is visible"
    ''' <summary>
    ''' Visibility is decided in a fixed order: an explicit Hide or Show from user code wins in
    ''' every view mode. With no verdict, only the VSList mode looks at the value; every other mode
    ''' shows the column.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_CountryCode")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = EViewMode.VSList Then
                        ' In VB a Nothing string compares equal to "", so a country code that is
                        ' empty or Nothing hides the column in list view.
                        If AssignedToContactID_CountryCode = "" Then Return False
                        Return True
                    End If

                    Return True
            End Select

            ' Reached only if UserCodeCheckVisibility returns a value outside the three handled
            ' members, and the column is then hidden.
            Return False
        End Get
    End Property
#End Region

#End Region

#End Region
#End Region
#Region "Contact_CreatedDate"
#Region "Database"
    ''' <summary>
    ''' Date is not nullable here, so when there is no contact, Return Nothing yields Date.MinValue
    ''' rather than a null. In design mode the string literal goes through VB's implicit conversion
    ''' to Date, so the designer shows a sample date with no lookup.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property AssignedToContactID_CreatedDate As Date
        Get
            'Set default design mode values
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If

            'Return Default Value
            Dim oContactLK As LKContactViewModel = AssignedToContactID_ContactLK
            ' The lookup is read once into a local, so the null test and the field read use the
            ' same object.
            If oContactLK Is Nothing Then
                Return Nothing
            Else
                Return oContactLK.CreatedDate
            End If
        End Get
    End Property
#End Region

#Region "Properties"

#Region "Formatted including user override handling for flags and decimals."
    Public ReadOnly Property AssignedToContactID_CreatedDate_Formatted As String
        Get
            Dim oTextVal As String = ""

            ' A user override, when UserGetFormattedValue reports one, is returned as is.
            ' Otherwise the pattern gives a two-digit day, abbreviated month and two-digit year
            ' joined by hyphens, with month names taken from CurrentUICulture. Because the value
            ' is never null, a missing contact formats Date.MinValue instead of giving blank text.
            If Not MyBase.UserGetFormattedValue("AssignedToContactID_CreatedDate", oTextVal) Then
                oTextVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AssignedToContactID_CreatedDate)
            End If
            Return oTextVal
        End Get
    End Property
#End Region

#Region "Label is supported in user doscript"
    Public ReadOnly Property AssignedToContactID_CreatedDate_Label As String
        Get
            Dim oDscText As String = ""

            ' The language key is the bare column name, without the AssignedToContactID_ prefix
            ' used for the override and visibility keys. The second argument carries the English
            ' text.
            If Not MyBase.UserGetLabelDsc("AssignedToContactID_CreatedDate", oDscText) Then
                oDscText = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If

            Return oDscText
        End Get
    End Property
#End Region

#Region "Indicator to indicate if item in VSList is visible"
    Public ReadOnly Property AssignedToContactID_CreatedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_CreatedDate")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = EViewMode.VSList Then
                        ' Comparing a Date with Nothing compares it with Date.MinValue. The
                        ' no-contact case therefore hides the column in list view, as does any
                        ' stored value equal to MinValue.
                        If AssignedToContactID_CreatedDate = Nothing Then Return False
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#End Region

#End Region
#Region "Contact_ActiveToDate"
#Region "Database"
    ''' <summary>
    ''' Unlike CreatedDate, this property is nullable. No contact gives a real null, and a null
    ''' ActiveToDate on the contact passes straight through.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property AssignedToContactID_ActiveToDate As Date?
        Get
            'Set default design mode values
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If

            'Return Default Value
            Dim oContactLK As LKContactViewModel = AssignedToContactID_ContactLK
            If oContactLK Is Nothing Then
                Return Nothing
            Else
                Return oContactLK.ActiveToDate
            End If
        End Get
    End Property
#End Region

#Region "Properties"

#Region "Formatted including user override handling for flags and decimals."
    Public ReadOnly Property AssignedToContactID_ActiveToDate_Formatted As String
        Get
            Dim oTextVal As String = ""

            If Not MyBase.UserGetFormattedValue("AssignedToContactID_ActiveToDate", oTextVal) Then
                ' The guard leaves the text as "" for a null date, so the cell is blank rather
                ' than showing a default date. The getter above runs twice, once for the test and
                ' once for the format.
                If AssignedToContactID_ActiveToDate IsNot Nothing Then oTextVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AssignedToContactID_ActiveToDate)
            End If
            Return oTextVal
        End Get
    End Property
#End Region

#Region "Label is supported in user doscript"
    Public ReadOnly Property AssignedToContactID_ActiveToDate_Label As String
        Get
            Dim oDscText As String = ""

            If Not MyBase.UserGetLabelDsc("AssignedToContactID_ActiveToDate", oDscText) Then
                oDscText = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If

            Return oDscText
        End Get
    End Property
#End Region

#Region "Indicator to indicate if item in VSList is visible"
    Public ReadOnly Property AssignedToContactID_ActiveToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_ActiveToDate")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = EViewMode.VSList Then
                        ' A null test on the nullable value is enough here. Any actual date,
                        ' however early, keeps the column visible.
                        If AssignedToContactID_ActiveToDate Is Nothing Then Return False
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#End Region

#End Region
#Region "Contact_ContactCategory"
#Region "Database"
    ''' <summary>
    ''' Both design mode and the no-contact case return 0, which the Formatted mapping below shows
    ''' as "None".
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property AssignedToContactID_ContactCategory As Integer
        Get
            'Set default design mode values
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If

            'Return Default Value
            Dim oContactLK As LKContactViewModel = AssignedToContactID_ContactLK
            If oContactLK Is Nothing Then
                Return 0
            Else
                Return oContactLK.ContactCategory
            End If
        End Get
    End Property
#End Region

#Region "Properties"

#Region "Formatted including user override handling for flags and decimals."
    Public ReadOnly Property AssignedToContactID_ContactCategory_Formatted As String
        Get
            Dim oTextVal As String = ""

            If Not MyBase.UserGetFormattedValue("AssignedToContactID_ContactCategory", oTextVal) Then
                ' Every case is a single power of two or zero, so the order of the cases does not
                ' matter. A value that combines several bits, such as 3 (1 plus 2), matches no
                ' case and yields "". The names are literal text and do not go through the
                ' language lookup that labels use.
                Select Case AssignedToContactID_ContactCategory
                    Case 0
                        oTextVal = "None"
                    Case 1
                        oTextVal = "User"
                    Case 1024
                        oTextVal = "XperiosTeacher"
                    Case 128
                        oTextVal = "Prospect"
                    Case 16
                        oTextVal = "Centre"
                    Case 16384
                        oTextVal = "Repairer"
                    Case 2
                        oTextVal = "Debtor"
                    Case 256
                        oTextVal = "ParentGuardian"
                    Case 32
                        oTextVal = "Teacher"
                    Case 32768
                        oTextVal = "XperiosCustomer"
                    Case 4
                        oTextVal = "Creditor"
                    Case 512
                        oTextVal = "Pupil"
                    Case 64
                        oTextVal = "Booker"
                    Case 8
                        oTextVal = "School"
                    Case 8192
                        oTextVal = "XperiosUser"
                    Case Else
                        oTextVal = ""
                End Select
            End If
            Return oTextVal
        End Get
    End Property
#End Region

#Region "Label is supported in user doscript"
    Public ReadOnly Property AssignedToContactID_ContactCategory_Label As String
        Get
            Dim oDscText As String = ""

            If Not MyBase.UserGetLabelDsc("AssignedToContactID_ContactCategory", oDscText) Then
                oDscText = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If

            Return oDscText
        End Get
    End Property
#End Region

#Region "Indicator to indicate if item in VSList is visible"
    Public ReadOnly Property AssignedToContactID_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_ContactCategory")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = EViewMode.VSList Then
                        ' For an Integer, Nothing means 0. A category of 0, and the no-contact
                        ' case, both hide the column in list view.
                        If AssignedToContactID_ContactCategory = Nothing Then Return False
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

    ''' <summary>
    ''' This is the first of fifteen per-option flags, one for each name in the Formatted mapping.
    ''' Its key is the column key plus the option name. These flags never look at the view mode or
    ''' the current value, so only a Hide verdict from user code returns False.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ContactCategory_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_ContactCategory_None")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Key for the User option, which Formatted shows for value 1.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ContactCategory_User_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_ContactCategory_User")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Key for the XperiosTeacher option, value 1024 in the Formatted mapping.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_ContactCategory_XperiosTeacher")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Key for the Prospect option, value 128.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ContactCategory_Prospect_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_ContactCategory_Prospect")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Key for the Centre option, value 16.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ContactCategory_Centre_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_ContactCategory_Centre")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Key for the Repairer option, value 16384.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ContactCategory_Repairer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_ContactCategory_Repairer")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Key for the Debtor option, value 2.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ContactCategory_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_ContactCategory_Debtor")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Key for the ParentGuardian option, value 256.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_ContactCategory_ParentGuardian")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Key for the Teacher option, value 32. It is a separate key from XperiosTeacher, so user code
    ''' can hide one and keep the other.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ContactCategory_Teacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_ContactCategory_Teacher")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Key for the XperiosCustomer option, value 32768, the largest value in the mapping.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_ContactCategory_XperiosCustomer")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Key for the Creditor option, value 4.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ContactCategory_Creditor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_ContactCategory_Creditor")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Key for the Pupil option, value 512.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ContactCategory_Pupil_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_ContactCategory_Pupil")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Key for the Booker option, value 64.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ContactCategory_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_ContactCategory_Booker")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Key for the School option, value 8.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ContactCategory_School_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_ContactCategory_School")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Key for the XperiosUser option, value 8192. As with the others, an unknown verdict falls
    ''' through to False.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ContactCategory_XperiosUser_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_ContactCategory_XperiosUser")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region
#End Region
#Region "Contact_Notes"
#Region "Database"
    ''' <summary>
    ''' MaxLength 10000 is passed to the editor attribute along with the table and column names. No
    ''' contact gives Nothing, and design mode shows a placeholder text.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property AssignedToContactID_Notes As String
        Get
            'Set default design mode values
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            End If

            'Return Default Value
            Dim oContactLK As LKContactViewModel = AssignedToContactID_ContactLK
            If oContactLK Is Nothing Then
                Return Nothing
            Else
                Return oContactLK.Notes
            End If
        End Get
    End Property
#End Region

#Region "Properties"

#Region "Label is supported in user doscript"
    ''' <summary>
    ''' Notes has no Formatted member in this file, so display code works with the raw string and
    ''' this label.
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_Notes_Label As String
        Get
            Dim oDscText As String = ""

            If Not MyBase.UserGetLabelDsc("AssignedToContactID_Notes", oDscText) Then
                oDscText = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If

            Return oDscText
        End Get
    End Property
#End Region

#Region "Indicator to indicate if item in VSList is visible"
    Public ReadOnly Property AssignedToContactID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_Notes")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = EViewMode.VSList Then
                        ' Empty notes and Nothing both compare equal to "", so either one hides
                        ' the column in list view.
                        If AssignedToContactID_Notes = "" Then Return False
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#End Region

#End Region
#Region "Contact_ZendevioContactID"
#Region "Database"
    ''' <summary>
    ''' The design-mode branch returns a fixed parsed Guid, not a null, so the designer always has a
    ''' value. At run time a missing contact gives a null, and so does a contact whose field is
    ''' null.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property AssignedToContactID_ZendevioContactID As Guid?
        Get
            'Set default design mode values
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Return Default Value
            Dim oContactLK As LKContactViewModel = AssignedToContactID_ContactLK
            If oContactLK Is Nothing Then
                Return Nothing
            Else
                Return oContactLK.ZendevioContactID
            End If
        End Get
    End Property
#End Region

#Region "Properties"

#Region "Label is supported in user doscript"
    Public ReadOnly Property AssignedToContactID_ZendevioContactID_Label As String
        Get
            Dim oDscText As String = ""

            ' The label key drops the prefix, as the other labels do; the fallback text spells the
            ' name as separate words.
            If Not MyBase.UserGetLabelDsc("AssignedToContactID_ZendevioContactID", oDscText) Then
                oDscText = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return oDscText
        End Get
    End Property
#End Region

#Region "Indicator to indicate if item in VSList is visible"
    Public ReadOnly Property AssignedToContactID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_ZendevioContactID")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = EViewMode.VSList Then
                        ' Only a null hides the column in list view. Any non-null Guid keeps it
                        ' visible, whatever its value.
                        If AssignedToContactID_ZendevioContactID Is Nothing Then Return False
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#End Region

#End Region
#Region "Contact_BusinessType"
#Region "Database"
    ''' <summary>
    ''' This is another nullable Guid read straight from the lookup. No formatted or named text is
    ''' built for it here, so display code receives the raw identifier.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property AssignedToContactID_BusinessType As Guid?
        Get
            'Set default design mode values
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            'Return Default Value
            Dim oContactLK As LKContactViewModel = AssignedToContactID_ContactLK
            If oContactLK Is Nothing Then
                Return Nothing
            Else
                Return oContactLK.BusinessType
            End If
        End Get
    End Property
#End Region

#Region "Properties"

#Region "Label is supported in user doscript"
    Public ReadOnly Property AssignedToContactID_BusinessType_Label As String
        Get
            Dim oDscText As String = ""

            If Not MyBase.UserGetLabelDsc("AssignedToContactID_BusinessType", oDscText) Then
                oDscText = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If

            Return oDscText
        End Get
    End Property
#End Region

#Region "Indicator to indicate if item in VSList is visible"
    Public ReadOnly Property AssignedToContactID_BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_BusinessType")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = EViewMode.VSList Then
                        ' The same null-only rule as ZendevioContactID applies, so list view hides
                        ' the column only when there is no contact or the field is null.
                        If AssignedToContactID_BusinessType Is Nothing Then Return False
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#End Region

#End Region
#Region "Contact_Longitude"
#Region "Database"
    ''' <summary>
    ''' Single is a value type, so Return Nothing gives 0 when there is no contact. Design mode uses
    ''' 1 so the designer shows a non-zero sample.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property AssignedToContactID_Longitude As Single
        Get
            'Set default design mode values
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            'Return Default Value
            Dim oContactLK As LKContactViewModel = AssignedToContactID_ContactLK
            If oContactLK Is Nothing Then
                Return Nothing
            Else
                Return oContactLK.Longitude
            End If
        End Get
    End Property
#End Region

#Region "Properties"

#Region "Formatted including user override handling for flags and decimals."
    Public ReadOnly Property AssignedToContactID_Longitude_Formatted As String
        Get
            Dim oTextVal As String = ""

            If Not MyBase.UserGetFormattedValue("AssignedToContactID_Longitude", oTextVal) Then
                ' A composite format with no provider uses CurrentCulture, not the
                ' CurrentUICulture used for the dates above. For example, 1.5 is shown as "1,5"
                ' under a culture that uses a comma as its decimal separator. A user override from
                ' UserGetFormattedValue takes precedence.
                oTextVal = String.Format("{0}", AssignedToContactID_Longitude)
            End If
            Return oTextVal
        End Get
    End Property
#End Region

#Region "Label is supported in user doscript"
    Public ReadOnly Property AssignedToContactID_Longitude_Label As String
        Get
            Dim oDscText As String = ""

            If Not MyBase.UserGetLabelDsc("AssignedToContactID_Longitude", oDscText) Then
                oDscText = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If

            Return oDscText
        End Get
    End Property
#End Region

#Region "Indicator to indicate if item in VSList is visible"
    Public ReadOnly Property AssignedToContactID_Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_Longitude")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = EViewMode.VSList Then
                        ' Nothing means 0 for a Single, so a longitude of exactly 0 hides the
                        ' column in list view, the same as having no contact.
                        If AssignedToContactID_Longitude = Nothing Then Return False
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#End Region

#End Region
#Region "Contact_Latitude"
#Region "Database"
    ''' <summary>
    ''' This follows the same pattern as Longitude: a Single with 1 in design mode and 0 when there
    ''' is no contact.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property AssignedToContactID_Latitude As Single
        Get
            'Set default design mode values
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            'Return Default Value
            Dim oContactLK As LKContactViewModel = AssignedToContactID_ContactLK
            If oContactLK Is Nothing Then
                Return Nothing
            Else
                Return oContactLK.Latitude
            End If
        End Get
    End Property
#End Region

#Region "Properties"

#Region "Formatted including user override handling for flags and decimals."
    Public ReadOnly Property AssignedToContactID_Latitude_Formatted As String
        Get
            Dim oTextVal As String = ""

            If Not MyBase.UserGetFormattedValue("AssignedToContactID_Latitude", oTextVal) Then
                ' As with longitude, the text uses the current formatting culture through the
                ' provider-less String.Format, unless a user override is supplied.
                oTextVal = String.Format("{0}", AssignedToContactID_Latitude)
            End If
            Return oTextVal
        End Get
    End Property
#End Region

#Region "Label is supported in user doscript"
    Public ReadOnly Property AssignedToContactID_Latitude_Label As String
        Get
            Dim oDscText As String = ""

            If Not MyBase.UserGetLabelDsc("AssignedToContactID_Latitude", oDscText) Then
                oDscText = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If

            Return oDscText
        End Get
    End Property
#End Region

#Region "Indicator to indicate if item in VSList is visible"
    Public ReadOnly Property AssignedToContactID_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_Latitude")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = EViewMode.VSList Then
                        ' A latitude of exactly 0 cannot be told apart from a missing contact
                        ' here, and both hide the column in list view.
                        If AssignedToContactID_Latitude = Nothing Then Return False
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#End Region

#End Region
#Region "Contact_BlockAllCommunication"
#Region "Database"
    ''' <summary>
    ''' No contact gives False, the same value as a contact whose flag is not set.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property AssignedToContactID_BlockAllCommunication As Boolean
        Get
            'Set default design mode values
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            'Return Default Value
            Dim oContactLK As LKContactViewModel = AssignedToContactID_ContactLK
            If oContactLK Is Nothing Then
                Return False
            Else
                Return oContactLK.BlockAllCommunication
            End If
        End Get
    End Property
#End Region

#Region "Properties"

#Region "Label is supported in user doscript"
    Public ReadOnly Property AssignedToContactID_BlockAllCommunication_Label As String
        Get
            Dim oDscText As String = ""

            ' The label comes from user code if it provides one, and otherwise from the language
            ' lookup with the spaced English text.
            If Not MyBase.UserGetLabelDsc("AssignedToContactID_BlockAllCommunication", oDscText) Then
                oDscText = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If

            Return oDscText
        End Get
    End Property
#End Region

#Region "Indicator to indicate if item in VSList is visible"
    Public ReadOnly Property AssignedToContactID_BlockAllCommunication_Visible As Boolean
        Get
            ' There is no emptiness test here. A False value, or no contact at all, still shows
            ' the column in list view unless user code hides it.
            Select Case UserCodeCheckVisibility("AssignedToContactID_BlockAllCommunication")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#End Region

#End Region
#Region "Contact_Tags"
#Region "Database"
    ''' <summary>
    ''' This string column is passed MaxLength 4000. No contact gives Nothing, and design mode shows
    ''' a placeholder.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property AssignedToContactID_Tags As String
        Get
            'Set default design mode values
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            End If

            'Return Default Value
            Dim oContactLK As LKContactViewModel = AssignedToContactID_ContactLK
            If oContactLK Is Nothing Then
                Return Nothing
            Else
                Return oContactLK.Tags
            End If
        End Get
    End Property
#End Region

#Region "Properties"

#Region "Label is supported in user doscript"
    Public ReadOnly Property AssignedToContactID_Tags_Label As String
        Get
            Dim oDscText As String = ""

            If Not MyBase.UserGetLabelDsc("AssignedToContactID_Tags", oDscText) Then
                oDscText = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return oDscText
        End Get
    End Property
#End Region

#Region "Indicator to indicate if item in VSList is visible"
    Public ReadOnly Property AssignedToContactID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_Tags")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = EViewMode.VSList Then
                        ' Tags that are empty or Nothing hide the column in list view; any
                        ' non-empty text keeps it.
                        If AssignedToContactID_Tags = "" Then Return False
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#End Region

#End Region
#Region "Contact_Archive"

#Region "Properties"

#Region "Label is supported in user doscript"
    Public ReadOnly Property AssignedToContactID_Archive_Label As String
        Get
            Dim oDscText As String = ""

            ' Archive gets only a label and a visibility flag in this file. Its label key follows
            ' the same prefixed naming as the other columns.
            If Not MyBase.UserGetLabelDsc("AssignedToContactID_Archive", oDscText) Then
                oDscText = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return oDscText
        End Get
    End Property
#End Region

#Region "Indicator to indicate if item in VSList is visible"
    Public ReadOnly Property AssignedToContactID_Archive_Visible As Boolean
        Get
            ' With no verdict from user code, Archive is shown in every view mode, because there
            ' is no value to test for emptiness.
            Select Case UserCodeCheckVisibility("AssignedToContactID_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#End Region

#End Region
#Region "Contact_AnonymisedDate"
#Region "Database"
    ''' <summary>
    ''' This is a nullable Date like ActiveToDate. No contact, or a contact with no anonymised date,
    ''' gives a null rather than Date.MinValue.
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property AssignedToContactID_AnonymisedDate As Date?
        Get
            'Set default design mode values
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If

            'Return Default Value
            Dim oContactLK As LKContactViewModel = AssignedToContactID_ContactLK
            If oContactLK Is Nothing Then
                Return Nothing
            Else
                Return oContactLK.AnonymisedDate
            End If
        End Get
    End Property
#End Region

#Region "Properties"

#Region "Formatted including user override handling for flags and decimals."
    Public ReadOnly Property AssignedToContactID_AnonymisedDate_Formatted As String
        Get
            Dim oTextVal As String = ""

            If Not MyBase.UserGetFormattedValue("AssignedToContactID_AnonymisedDate", oTextVal) Then
                ' A null date yields blank text. Otherwise the same culture-sensitive dd-MMM-yy
                ' pattern as the other dates is used.
                If AssignedToContactID_AnonymisedDate IsNot Nothing Then oTextVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AssignedToContactID_AnonymisedDate)
            End If
            Return oTextVal
        End Get
    End Property
#End Region

#Region "Label is supported in user doscript"
    Public ReadOnly Property AssignedToContactID_AnonymisedDate_Label As String
        Get
            Dim oDscText As String = ""

            If Not MyBase.UserGetLabelDsc("AssignedToContactID_AnonymisedDate", oDscText) Then
                oDscText = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If

            Return oDscText
        End Get
    End Property
#End Region

#Region "Indicator to indicate if item in VSList is visible"
    Public ReadOnly Property AssignedToContactID_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AssignedToContactID_AnonymisedDate")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    If MyBase.ViewMode = EViewMode.VSList Then
                        ' List view hides the column only when the anonymised date is null.
                        If AssignedToContactID_AnonymisedDate Is Nothing Then Return False
                        Return True
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#End Region

#End Region
#Region "Contact_UserArchive"
#Region "Database"
    ''' <summary>
    ''' Unlike every other column here, the first VSEditor argument is an empty string rather than
    ''' "tblContact". The value is read from the lookup's UserArchive member, and no contact gives
    ''' False.
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property AssignedToContactID_UserArchive As Boolean
        Get
            'Set default design mode values
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            'Return Default Value
            Dim oContactLK As LKContactViewModel = AssignedToContactID_ContactLK
            If oContactLK Is Nothing Then
                Return False
            Else
                Return oContactLK.UserArchive
            End If
        End Get
    End Property
#End Region

#Region "Properties"

#Region "Label is supported in user doscript"
    Public ReadOnly Property AssignedToContactID_UserArchive_Label As String
        Get
            Dim oDscText As String = ""

            ' This is the last label in the group, resolved the same way: a user override first,
            ' then the language string keyed by the bare column name.
            If Not MyBase.UserGetLabelDsc("AssignedToContactID_UserArchive", oDscText) Then
                oDscText = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If

            Return oDscText
        End Get
    End Property
#End Region

#End Region

#End Region

End Class
