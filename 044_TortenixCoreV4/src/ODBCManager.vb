Imports Microsoft.Win32

''' <summary>
''' ODBCManager can obtain information about the ODBC Drivers 
''' installed on the host computer as well as the DSNs defined 
''' on the host computer.
''' 
''' This class only provides READ access to ODBC information.
''' 
''' This class is coded completely from information provided at Microsoft's
''' MSDN web site (international.msdn.microsoft.com)
''' 
''' In general, ODBC configuration settings are stored towards the
''' bottom section of the registry tree.  The starting point is the 
''' 'Software\ODBC' node.  ODBC configuration data is stored under
''' 4 root nodes:
'''    'Software\ODBC\ODBC.INI'
'''    'Software\ODBC\ODBC.INI\ODBC Data Sources'
'''    'Software\ODBC\ODBCINST.INI'
'''    'Software\ODBC\ODBCINST.INI\ODBC Drivers'
'''    
''' 
''' From	Microsoft MSDN:
'''    In the registry, each DSN is described by a key within ODBC.INI. The user and system
'''    DSNs that applications see are listed in the ODBC Data Sources entry under ODBC.INI.
'''    Each name/value pair in that data sources key has for its name the DSN and for its value
'''    the data source's description. 
''' </summary>
Public Class ODBCManager
    Private Sub New()
        ' Nobody can call new on this one!
    End Sub

    'Constant declarations for registry entries
    Const ODBC_LOC_IN_REGISTRY As String = "SOFTWARE\ODBC\"
    Const ODBC_INI_LOC_IN_REGISTRY As String = "SOFTWARE\ODBC\ODBC.INI\"
    Const DSN_LOC_IN_REGISTRY As String = "SOFTWARE\ODBC\ODBC.INI\ODBC Data Sources\"
    Const ODBCINST_INI_LOC_IN_REGISTRY As String = "SOFTWARE\ODBC\ODBCINST.INI\"
    Const ODBC_DRIVERS_LOC_IN_REGISTRY As String = "SOFTWARE\ODBC\ODBCINST.INI\ODBC Drivers\"

    ''' <summary>
    ''' Returns the list of ODBC Drivers defined on the system
    ''' </summary>
    ''' <returns>Array of type ODBCDriver which represent the ODBC Drivers found on in the system</returns>
    ''' <remarks>If no drivers are found, a Nothing reference is returned</remarks>
    Public Shared Function GetODBCDrivers() As ODBCDriver()
        Dim drivers As New ArrayList()
        Dim driversKey As RegistryKey

        Dim driverArray() As ODBCDriver = Nothing

        'get the parent key for detailed ODBC driver information
        driversKey = OpenComplexSubKey(Registry.LocalMachine, ODBC_DRIVERS_LOC_IN_REGISTRY, False)

        'make sure the parent key exists
        If driversKey IsNot Nothing Then
            'get the list of driver names (return value names)
            Dim ODBCDriverNames() As String = driversKey.GetValueNames
            driversKey.Close()

            If ODBCDriverNames IsNot Nothing Then
                For Each ODBCName As String In ODBCDriverNames
                    'try to get a safely-loaded (no-nulls) version of the driver
                    Dim lDriver As ODBCDriver = GetODBCDriver(ODBCName)
                    If lDriver IsNot Nothing Then drivers.Add(lDriver)
                Next
                'make sure we found some
                If drivers.Count > 0 Then
                    ReDim driverArray(drivers.Count - 1)
                    drivers.CopyTo(driverArray, 0)
                End If
            End If 'Null value for ODBCDriverNames
        End If 'make sure that we got the rbase key

        Return driverArray

    End Function

    ''' <summary>
    ''' Queries ODBC driver information for a particular driver name in the windows
    ''' registry
    ''' </summary>
    ''' <param name="driverName">Name of the driver to obtain information from the registry.
    ''' This name is typically provided from the GetODBCDrivers() method.</param>
    ''' <returns>ODBCDriver object with corresponding driver information.</returns>
    ''' <remarks>If the ODBC driver is not found in the registry, Nothing will be returned.
    ''' You should always check for this.
    ''' 
    ''' First, make sure the base key is valid and that it exists
    ''' 
    ''' Prepare to get the registry keys and values that pertain to this driver
    '''     We'll assign an array of type String() of the same count as the number 
    '''     of registry value names.  This array will hold the value names.  The 
    '''     array of ODBC key value pairs will be built by taking the value names
    '''     and the values (found by enumerating through the value names).
    '''        
    '''     This loop goes through the collection of value names retrieved from 
    '''     the call to GetValueNames and gets the VALUE portion of the Key/Value
    '''     pair.  By using GetValue and passing the 'value name' in the pair, .NET 
    '''     will go gather the value particular to that value name.</remarks>
    Public Shared Function GetODBCDriver(driverName As String) As ODBCDriver
        Dim currentIndex As Integer = 0
        Dim returnValue As ODBCDriver = Nothing
        Dim driverValueNames() As String = Nothing
        Dim driverValues() As String = Nothing

        'get the current driver key
        Dim lDriverKey As RegistryKey = OpenComplexSubKey(Registry.LocalMachine, ODBCINST_INI_LOC_IN_REGISTRY & driverName, False)

        If lDriverKey IsNot Nothing Then
            driverValueNames = lDriverKey.GetValueNames

            ReDim driverValues(driverValueNames.Length)
            For Each driverValueName As String In driverValueNames
                driverValues(currentIndex) = lDriverKey.GetValue(driverValueName).ToString()
                Math.Max(Threading.Interlocked.Increment(currentIndex), currentIndex - 1)
            Next
            returnValue = ODBCDriver.ParseForDriver(driverName, driverValueNames, driverValues)
            lDriverKey.Close()
        End If

        Return returnValue

    End Function

    ''' <summary>
    ''' Returns the list of System DSNs on the host computer
    ''' </summary>
    ''' <returns>Array of type ODBCDSN.  Each value in the array represents a DSN found on 
    ''' the host computer.
    ''' 
    ''' If no DSNs are found, a Nothing reference will be returned.</returns>
    Public Shared Function GetSystemDSNList() As ODBCDSN()
        Return GetDSNList(Registry.LocalMachine)
    End Function

    ''' <summary>
    ''' Returns specific System DSN info.  
    ''' </summary>
    ''' <param name="dsnName">Friendly name of the DSN to retrieve information about.  This name is
    ''' the 'value name' found in the "SOFTWARE\ODBC\ODBC.INI\ODBC Data Sources" registry key</param>
    ''' <returns>ODBCDSN Object with configuration information about the queried DSN.  If the
    ''' DSN is not found, Nothing is returned</returns>
    Public Shared Function GetSystemDSN(dsnName As String) As ODBCDSN
        Return GetDSN(Registry.LocalMachine, dsnName)
    End Function
    Public Shared Function GetUserDSNList() As ODBCDSN()
        Return GetDSNList(Registry.CurrentUser)
    End Function

    Public Shared Function GetUserDSN(dsnName As String) As ODBCDSN
        Return GetDSN(Registry.CurrentUser, dsnName)
    End Function
    Private Shared Function GetDSNList(baseKey As RegistryKey) As ODBCDSN()
        Dim DSNs As New ArrayList()
        Dim DSNArray() As ODBCDSN = Nothing
        ' Now, enumerate through the data sources for the key
        Dim DSNListKey As RegistryKey
        If baseKey Is Nothing Then Return Nothing
        DSNListKey = OpenComplexSubKey(baseKey, DSN_LOC_IN_REGISTRY, False)

        If DSNListKey IsNot Nothing Then
            'Get the VALUE names for the list key.  Each 'value name' listed
            'here would refer to a single 'friendly DSN name'
            Dim DSNValueNames As String() = DSNListKey.GetValueNames
            If DSNValueNames IsNot Nothing Then
                'For each DSN that is found, get the ODBC configuration (ODBCDSN)
                For Each lDSNValueName As String In DSNValueNames
                    Dim DSNm As ODBCDSN = GetDSN(baseKey, lDSNValueName)
                    If DSNm IsNot Nothing Then DSNs.Add(DSNm)
                Next
                'convert ode ArraList to an array of ODBCDSN
                If DSNs.Count > 0 Then
                    ReDim DSNArray(DSNs.Count - 1)
                    DSNs.CopyTo(DSNArray, 0)
                End If
            End If
            DSNListKey.Close()
        End If

        Return DSNArray

    End Function

    ''' <summary>
    ''' Returns specific DSN info.  
    ''' </summary>
    ''' <param name="dsnName">Friendly name of the DSN to retrieve information about.  This name is
    ''' the 'value name' found in the "SOFTWARE\ODBC\ODBC.INI\ODBC Data Sources" registry key</param>
    ''' <returns>ODBCDSN Object with configuration information about the queried DSN.  If the
    ''' DSN is not found, Nothing is returned</returns>
    Private Shared Function GetDSN(baseKey As RegistryKey, dsnName As String) As ODBCDSN
        ' Now, enumerate through the data sources for the key
        Dim DSNListKey As RegistryKey
        Dim DSNKey As RegistryKey

        Dim currentIndex = 0
        Dim technicalName As String = Nothing
        Dim configKeyNames As String()
        Dim configKeyValues As String()
        Dim retValue As ODBCDSN = Nothing

        DSNListKey = OpenComplexSubKey(baseKey, DSN_LOC_IN_REGISTRY, False)
        If DSNListKey IsNot Nothing Then
            Dim listValue As Object = DSNListKey.GetValue(dsnName)
            DSNListKey.Close()
            If listValue Is Nothing Then Return Nothing
            technicalName = listValue.ToString()
        End If

        DSNKey = OpenComplexSubKey(baseKey, ODBC_INI_LOC_IN_REGISTRY & dsnName, False)
        If DSNKey IsNot Nothing Then
            configKeyNames = DSNKey.GetValueNames
            ReDim configKeyValues(configKeyNames.Length)
            For Each configKeyName As String In configKeyNames
                configKeyValues(currentIndex) = DSNKey.GetValue(configKeyName).ToString()
                Math.Max(Threading.Interlocked.Increment(currentIndex), currentIndex - 1)
            Next

            retValue = ODBCDSN.ParseForODBCDSN(dsnName, technicalName, configKeyNames, configKeyValues)

            DSNKey.Close()
        End If

        Return retValue

    End Function

    ''' <summary>
    ''' Helper fucntion to retrieve a complex registry key (key tree)
    ''' This routine handles tokenizes the complexKeyStr-delimited string
    ''' and goes out a gets the subtree from the base key.
    ''' 
    ''' The routine short-circuits when the key can not be found.
    ''' </summary>
    ''' <param name="baseKey">The root key from which the complex subkey will be retrieved</param>
    ''' <param name="complexKeyStr">Complex, backslash-delimited string to locate a key tree</param>
    ''' <param name="writable">Set to TRUE to get write access</param>
    ''' <returns>RegistryKey object.  Nothing if the key can not fully be retrieved.</returns>
    ''' <remarks>
    ''' The routine short-circuits when the key can not be found.
    ''' 
    ''' This function does the job of traversing through the key tree which is sometimes
    ''' deep in the system's registry.
    ''' </remarks>
    Public Shared Function OpenComplexSubKey(baseKey As RegistryKey, complexKeyStr As String, writable As Boolean) As RegistryKey
        Dim currentIndex As Integer = 0
        Dim slashIndex As Integer = 0
        Dim subKeyString As String = complexKeyStr

        Dim currentKey As RegistryKey = baseKey
        If baseKey Is Nothing Then Return Nothing

        If complexKeyStr = vbNullString Then
            Return currentKey
        End If
        Do
            slashIndex = complexKeyStr.IndexOf("\", currentIndex)
            If slashIndex <> -1 Then
                'Get only the part of the key up until the next backslash
                subKeyString = complexKeyStr.Substring(currentIndex, slashIndex - currentIndex)
                currentIndex = slashIndex + 1
            Else
                'No more backslashes, take the remainder of the string
                'and make it a subkey.
                subKeyString = complexKeyStr.Substring(currentIndex)
            End If

            If Not subKeyString.Equals(System.String.Empty) Then
                Dim nextKey As RegistryKey = currentKey.OpenSubKey(subKeyString, writable)
                If currentKey IsNot baseKey Then currentKey.Close()
                currentKey = nextKey
            End If
            If currentKey Is Nothing Then Return Nothing
        Loop Until slashIndex = -1 'Until we've reached the end of the complex key
        ' return the key
        Return currentKey
    End Function


End Class
