' Adds editor-facing members on top of the stored properties. They map the one-character
' SubsidyType code ("P" or "V") to localised labels and to one of two fixed strings. They keep the
' school-year range in step with a checkbox, and they format SubsidyValue according to the type.
' Setters here write through to the stored properties, which mark the item modified. The setters
' then raise the names of the derived properties, because the stored setters do not raise those
' names.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class SubsidyViewModel
    Inherits ListModifyItemBaseViewModel

    'Custom fields in Subsidy Edit View
    Public ReadOnly Property SubsidyPath As String
        Get
            ' Only "V" selects the first string. "P", any other code and Nothing all select the
            ' second.
            If SubsidyType = "V" Then
                Return "M15.46199,19.379236L15.46199,21.012991C15.46199,21.789999 18.172011,23.216987 22.598004,23.216987 27.023996,23.216987 29.733009,21.789999 29.733009,21.012991L29.733009,19.379777 29.469954,19.519794C27.712291,20.406997 25.146132,20.861989 22.598008,20.861989 20.049885,20.861989 17.483726,20.406997 15.726064,19.519794z M22.598008,14.471991C18.17201,14.471991 15.462012,15.89899 15.462012,16.67599 15.462012,17.45299 18.17201,18.88099 22.598008,18.88099 27.024006,18.88099 29.733006,17.45299 29.733006,16.67599 29.733006,15.89899 27.024006,14.471991 22.598008,14.471991z M22.598008,12.490992C27.057225,12.490992,31.571674,13.883435,31.711662,16.548138L31.714977,16.674991 31.715004,16.67599 31.715004,21.012991C31.715004,23.759986 27.128,25.19799 22.598004,25.19799 18.068007,25.19799 13.481004,23.759986 13.481004,21.012991L13.481004,16.674991 13.484354,16.548138C13.624343,13.883435,18.138792,12.490992,22.598008,12.490992z M1.9810028,8.6452446L1.9810028,10.279992C1.9810028,11.056992 4.6910057,12.483993 9.1170111,12.483993 13.543017,12.483993 16.25202,11.056992 16.252019,10.279992L16.252019,8.6457767 15.988968,8.7857909C14.231302,9.6729937 11.665139,10.127986 9.1170111,10.127986 6.5688829,10.127986 4.0027199,9.6729937 2.2450542,8.7857909z M30.021921,5.4751835L29.940878,5.511116C28.717254,6.0257397 27.105505,6.2709894 25.553006,6.2709894 24.000507,6.2709894 22.38876,6.0257397 21.165136,5.511116L21.087011,5.4764786 21.087011,6.3739948C21.208011,6.6789951 22.72201,7.5279951 25.553006,7.5279951 28.384004,7.5279951 29.898003,6.6789951 30.023003,6.3419952z M9.1170111,3.7379875C4.6910057,3.7379875 1.9810028,5.1649876 1.9810028,5.941987 1.9810028,6.7189865 4.6910057,8.146987 9.1170111,8.146987 13.543017,8.146987 16.25202,6.7189865 16.252019,5.941987 16.25202,5.1649876 13.543017,3.7379875 9.1170111,3.7379875z M25.553006,1.9809971C22.810478,1.9809971,21.303922,2.776824,21.098797,3.1338549L21.087011,3.1585979 21.087011,3.1739187 21.098797,3.1943207C21.303922,3.493166 22.810478,4.2889929 25.553006,4.2889929 28.298004,4.2889929 29.804003,3.4909945 30.008003,3.1349945 29.804003,2.7789955 28.298004,1.9809971 25.553006,1.9809971z M9.1170111,1.7569885C13.647017,1.7569885,18.234022,3.1939878,18.234022,5.941987L18.234022,10.279992C18.234022,13.026993 13.647017,14.464994 9.1170111,14.464994 4.5870056,14.464994 0,13.026993 0,10.279992L0,5.9419889C0,3.1939878,4.5870056,1.7569885,9.1170111,1.7569885z M25.553006,0C28.658004,0,32,0.98099899,32,3.1349945L31.999975,3.1359959 32,6.3739948C32,8.5279942 28.658004,9.5089946 25.553006,9.5089946 22.448009,9.5089946 19.106013,8.5279942 19.106013,6.3739948L19.106013,3.1359959 19.106013,3.1349945C19.106013,0.98099899,22.448009,0,25.553006,0z"
            Else
                Return "M11.000017,21.200005C11.599994,21.200005 11.800006,21.800003 11.800006,22.700005 11.800006,23.600006 11.500018,24.200005 11.000017,24.200005 10.500016,24.200005 10.200028,23.600006 10.200028,22.700005 10.200028,21.900002 10.500016,21.200005 11.000017,21.200005z M11.099993,20.200005C9.7000274,20.200005 8.8000011,21.300003 8.8000011,22.700005 8.8000011,24.200005 9.800003,25.100006 11.000017,25.100006 12.200031,25.100006 13.200033,24.200005 13.200033,22.5 13.300009,21.200005 12.500019,20.200005 11.099993,20.200005z M5.2000203,17.900002C5.7999968,17.900002 6.0000095,18.5 6.0000095,19.400002 6.0000095,20.300003 5.7000212,20.900002 5.2000203,20.900002 4.7000193,20.900002 4.39997,20.300003 4.39997,19.400002 4.39997,18.5 4.5999827,17.900002 5.2000203,17.900002z M9.8999786,16.800003L5.2999959,25.200005 6.2999978,25.200005 11.000017,16.800003z M5.2000203,16.800003C3.7999937,16.800003 2.8999679,17.900002 2.8999676,19.300003 2.8999679,20.800003 3.8999695,21.700005 5.0999837,21.700005 6.2999978,21.700005 7.2999992,20.800003 7.2999992,19.100006 7.3999748,17.900002 6.599986,16.800003 5.2000203,16.800003z M9.0000143,7.6000061L9.0000143,7.8000031C9.0000143,8.2000046 9.0000143,8.6000061 8.8000011,8.9000015 8.7000255,9.1000061 8.5000133,9.3000031 8.3000011,9.3000031L8.0999879,9.3000031C7.5999875,9.3000031 7.0999865,8.8000031 6.599986,8.1000061 6.3999734,8.4000015 6.2999978,8.7000046 6.2999978,9.1000061 6.2999978,10.100006 7.0999865,10.900002 8.0999879,10.900002 9.0999899,10.900002 9.8999786,10.100006 9.8999786,9.1000061 9.800003,8.5 9.5000152,8 9.0000143,7.6000061z M8.0000124,7.3000031C7.5999875,7.3000031,7.2000236,7.5,6.8999743,7.7000046L6.7999982,7.8000031 6.8999743,7.9000015C7.3999748,8.6000061,7.8000002,8.9000015,8.0999879,8.9000015L8.2000246,8.9000015C8.3000011,8.9000015 8.3999767,8.8000031 8.3999767,8.7000046 8.5999889,8.4000015 8.5999889,8 8.5999889,7.5 8.3999767,7.4000015 8.2000246,7.3000031 8.0000124,7.3000031z M5.5000085,0.40000153C5.2999959,0.40000153 5.2000203,0.5 5.2000203,0.70000458 4.7999954,1.4000015 4.899971,3.2000046 5.5999841,5.1000061 5.7000212,5.4000015 5.7999968,5.8000031 6.0000095,6.1000061L6.0000095,6.2000046 7.2000236,4.8000031C7.5000119,4.6000061,7.7000241,4.5,8.0000124,4.5L8.0000124,4.3000031C7.2000236,1.9000015,6.0999851,0.40000153,5.5000085,0.40000153z M5.2000203,0L5.5000085,0C6.50001,0 7.8000002,2.1000061 8.3999767,4.2000046 8.3999767,4.3000031 8.5000133,4.4000015 8.5000133,4.6000061L8.5000133,4.7000046C8.5999889,4.8000031,8.7000255,4.8000031,8.8000011,4.9000015L15.800013,12.800003C16.000026,13,16.100001,13.300003,16.100001,13.600006L16.100001,30.800003C16.100001,31.5,15.599999,32,15.099999,32L1.0000014,32C0.39996402,32,3.9901352E-08,31.5,0,30.800003L0,13.600006C3.9901352E-08,13.300003,0.099975784,13,0.29998826,12.800003L5.7000212,6.6000061 5.5999841,6.3000031C5.5000085,6 5.2999959,5.6000061 5.2000203,5.2000046 4.5000071,3.2000046 4.39997,1.3000031 4.7999954,0.5 4.899971,0.20000458 5.0000076,0.1000061 5.2000203,0z"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same language key as the second entry of SubsidyTypeList, so this label and the
    ''' list entry always match.
    ''' </summary>
    Public ReadOnly Property Value_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Value_Label", "Value")
        End Get
    End Property

    ''' <summary>
    ''' Built once per instance, percentage first and value second. The SelectedSubsidyType setter
    ''' matches chosen text against these same two lookups.
    ''' </summary>
    Private _SubsidyTypeList As New List(Of String) From {XperiosLanguage.GetLanguageString("Percentage_Label", "Percentage"), XperiosLanguage.GetLanguageString("Value_Label", "Value")}
    Public ReadOnly Property SubsidyTypeList As List(Of String)
        Get
            Return _SubsidyTypeList
        End Get
    End Property

    ''' <summary>
    ''' Holds nothing between calls. The setter reloads it from the getter before each comparison.
    ''' </summary>
    Private m_SelectedSubsidyType As String
    Public Property SelectedSubsidyType As String
        Get
            ' Derived from SubsidyType, not from the backing field. Nothing or "V" both show the
            ' Value label.
            If SubsidyType = "P" Then
                Return XperiosLanguage.GetLanguageString("Percentage_Label", "Percentage")
            Else
                Return XperiosLanguage.GetLanguageString("Value_Label", "Value")
            End If
        End Get
        Set(value As String)
            ' Seeded with the label currently shown, so ChangePropertyValue compares the new
            ' choice against what is displayed. If they match, nothing is raised and SubsidyType
            ' is left alone.
            m_SelectedSubsidyType = SelectedSubsidyType
            If ChangePropertyValue(m_SelectedSubsidyType, value, "") Then
                RaisePropertyChanged("SelectedSubsidyType")
                ' Maps the chosen label back to a code, and unmatched text falls back to "P". For
                ' example, choosing the Value label sets "V", which the SubsidyType setter writes
                ' into the model and marks modified.
                Select Case value
                    Case XperiosLanguage.GetLanguageString("Percentage_Label", "Percentage")
                        SubsidyType = "P"
                    Case XperiosLanguage.GetLanguageString("Value_Label", "Value")
                        SubsidyType = "V"
                    Case Else
                        SubsidyType = "P"
                End Select

                ' These three depend on SubsidyType, but the SubsidyType setter raises only
                ' SubsidyType and SubsidyType_Formatted. They must therefore be raised here.
                RaisePropertyChanged("SubsidyPath")
                RaisePropertyChanged("IsPercentage")
                RaisePropertyChanged("SubsidyValue_Formatted")
            End If
        End Set
    End Property

    ''' <summary>
    ''' False for "V", for Nothing and for any other code.
    ''' </summary>
    Public ReadOnly Property IsPercentage As Boolean
        Get
            Return SubsidyType = "P"
        End Get
    End Property

    ''' <summary>
    ''' Kept only in this view model, not in the model, and starts False whatever years are stored.
    ''' Loading an item with years set therefore still shows the box unchecked.
    ''' </summary>
    Private m_RestrictToSchoolYear_IsChecked As Boolean
    Public ReadOnly Property RestrictToSchoolYear_Label As String
        Get
            ' A literal string, unlike the other labels, which go through the language lookup.
            Return "Restrict To School Year"
        End Get
    End Property

    Public ReadOnly Property RestrictToSchoolYear_ToolTip As String
        Get
            Return "Restrict To School Year"
        End Get
    End Property

    Public Property RestrictToSchoolYear_IsChecked As Boolean
        Get
            Return m_RestrictToSchoolYear_IsChecked
        End Get
        Set(value As Boolean)
            Me.m_RestrictToSchoolYear_IsChecked = value
            ' Unchecking clears both years to 0. Checking copies the keys of the pairs currently
            ' selected. Those getters return a default pair with key 0 when the year is 0, so
            ' checking with no years set writes 0. CByte throws OverflowException for keys outside
            ' 0 to 255.
            If Not value Then
                FromSchoolYear = 0
                ToSchoolYear = 0
            Else
                ToSchoolYear = CByte(ToSchoolYear_SchoolYearLK.Key)
                FromSchoolYear = CByte(FromSchoolYear_SchoolYearLK.Key)
            End If
            ' Set regardless of whether the year setters found a loaded model to write to. The two
            ' lookup names are raised so bound selectors re-read the cleared or copied years.
            Modified = True
            RaisePropertyChanged("RestrictToSchoolYear_IsChecked")
            RaisePropertyChanged("ToSchoolYear_SchoolYearLK")
            RaisePropertyChanged("FromSchoolYear_SchoolYearLK")
        End Set
    End Property

    Public Property ToSchoolYear_SchoolYearLK As KeyValuePair(Of Integer, String)
        Get
            ' Year 0 means no restriction and yields a default pair. A year missing from
            ' AvailableSchoolYearsLK also yields a default pair, through FirstOrDefault.
            If ToSchoolYear = 0 Then Return Nothing
            Return AvailableSchoolYearsLK.Where(Function(x) x.Key = ToSchoolYear).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of Integer, String))
            ' A key of 32767 clears the year to 0. Any other key is stored through CByte, so key 7
            ' stores 7 and key 300 throws. This setter raises no notification for itself; the
            ' ToSchoolYear setter raises only "ToSchoolYear".
            If value.Key = 32767 Then
                ToSchoolYear = 0
            Else
                ToSchoolYear = CByte(value.Key)
            End If
            Modified = True
        End Set
    End Property
    Public Property FromSchoolYear_SchoolYearLK As KeyValuePair(Of Integer, String)
        Get
            If FromSchoolYear = 0 Then Return Nothing
            Return AvailableSchoolYearsLK.Where(Function(x) x.Key = FromSchoolYear).FirstOrDefault
        End Get
        Set(value As KeyValuePair(Of Integer, String))
            ' Same rule as ToSchoolYear_SchoolYearLK: key 32767 clears FromSchoolYear to 0, and
            ' other keys must fit in a Byte.
            If value.Key = 32767 Then
                FromSchoolYear = 0
            Else
                FromSchoolYear = CByte(value.Key)
            End If
            Modified = True
        End Set
    End Property

    Public ReadOnly Property AvailableSchoolYearsLK As Dictionary(Of Integer, String)
        Get
            ' Rebuilt on every read from the current configuration's education system. Each call
            ' to either lookup getter recomputes the whole dictionary.
            Return PupilModel.GetSchoolYears(CType(XperiosViewModel.CurrentConfiguration.EducationSystem, ConfigurationModel.EducationSystemEnum), False, False)
        End Get
    End Property

    ''' <summary>
    ''' Only "SubsidyValue" is handled here; every other name goes to the base. Returning True stops
    ''' SubsidyValue_Formatted from using its plain fallback.
    ''' </summary>
    Public Overrides Function UserGetFormattedValue(propertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case propertyName
            Case "SubsidyValue"
                Select Case SubsidyType
                    ' "##.00" drops a leading zero, so 12.5 gives "12.50%" and 0.5 gives ".50%".
                    ' Any non-"P" type, including Nothing, uses the current culture's currency
                    ' format.
                    Case = "P" : FormattedValue = String.Format("{0:##.00}%", SubsidyValue)
                    Case Else : FormattedValue = String.Format("{0:c}", SubsidyValue)
                End Select
                Return True
            Case Else
                Return MyBase.UserGetFormattedValue(propertyName, FormattedValue)
        End Select
    End Function

End Class
