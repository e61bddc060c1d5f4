''' <summary>
''' Wraps the ANSI Win32 registry functions so callers can read, write and delete string and integer
''' values under one of the predefined root keys. Each public method opens or creates the key at
''' root plus path, acts on it, then closes that handle, so no handle is kept between calls. Reads
''' go through RegQueryStringValue, which asks for the value's type and size first and then fetches
''' the data into a buffer that fits it. Integers are written as four-byte REG_BINARY data, and
''' reading them back yields their decimal text.
''' </summary>
Class RegistryAccess
    ''' <summary>
    ''' The members are the predefined root key handles and are passed straight through as hKey to
    ''' RegOpenKey and RegCreateKey.
    ''' </summary>
    Public Enum hKeyVal
        HKEY_CLASSES_ROOT = &H80000000
        HKEY_CURRENT_USER = &H80000001
        HKEY_LOCAL_MACHINE = &H80000002
        HKEY_USERS = &H80000003
        HKEY_CURRENT_CONFIG = &H80000005
        HKEY_DYN_DATA = &H80000006
    End Enum
    Private Structure FILETIME
        Dim dwLowDateTime As Integer
        Dim dwHighDateTime As Integer
    End Structure
    Private Structure SYSTEMTIME
        Dim wYear As Short
        Dim wMonth As Short
        Dim wDayOfWeek As Short
        Dim wDay As Short
        Dim wHour As Short
        Dim wMinute As Short
        Dim wSecond As Short
        Dim wMilliseconds As Short
    End Structure
    ''' <summary>
    ''' These are registry value type codes; RegQueryStringValue chooses how to read a value from
    ''' them, and the save methods write them.
    ''' </summary>
    Private Const REG_SZ As Short = 1
    Private Const REG_BINARY As Short = 3
    Private Const ERROR_NO_MORE_ITEMS As Short = 259
    Private Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer
    ''' <summary>
    ''' The "A" aliases are the ANSI entry points, so String arguments are marshalled as ANSI text.
    ''' </summary>
    Private Declare Function RegOpenKey Lib "advapi32.dll" Alias "RegOpenKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
    Private Declare Function RegEnumKeyEx Lib "advapi32.dll" Alias "RegEnumKeyExA" (ByVal hKey As Integer, ByVal dwIndex As Integer, ByVal lpName As String, ByRef lpcbName As Integer, ByVal lpReserved As Integer, ByVal lpClass As String, ByRef lpcbClass As Integer, ByRef lpftLastWriteTime As FILETIME) As Integer
    Private Declare Function RegEnumValue Lib "advapi32.dll" Alias "RegEnumValueA" (ByVal hKey As Integer, ByVal dwIndex As Integer, ByVal lpValueName As String, ByRef lpcbValueName As Integer, ByVal lpReserved As Integer, ByRef lpType As Integer, ByRef lpData As Object, ByRef lpcbData As Integer) As Integer
    Private Declare Function FileTimeToSystemTime Lib "kernel32" (ByRef lpFileTime As FILETIME, ByRef lpSystemTime As SYSTEMTIME) As Integer
    Private Declare Function RegCreateKey Lib "advapi32.dll" Alias "RegCreateKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
    Private Declare Function RegDeleteValue Lib "advapi32.dll" Alias "RegDeleteValueA" (ByVal hKey As Integer, ByVal lpValueName As String) As Integer
    Private Declare Function RegDeleteKey Lib "advapi32.dll" Alias "RegDeleteKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String) As Integer
    ''' <summary>
    ''' The next three declarations bind the same RegQueryValueExA with different lpData
    ''' marshalling: a string buffer, an Integer by reference, or a pointer passed by value so 0 can
    ''' be sent as null.
    ''' </summary>
    Private Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer
    Private Declare Function RegQueryValueExLong Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByRef lpData As Integer, ByRef lpcbData As Integer) As Integer
    Private Declare Function RegQueryValueExNULL Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As Integer, ByRef lpcbData As Integer) As Integer
    ''' <summary>
    ''' Both set declarations bind RegSetValueExA, one taking string data and one taking an Integer
    ''' by reference.
    ''' </summary>
    Private Declare Function RegSetValueEx Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByVal lpData As String, ByVal cbData As Integer) As Integer
    Private Declare Function RegSetValueExLong Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByRef lpData As Integer, ByVal cbData As Integer) As Integer
    '--------------------------------------------------------------------
    ' Name:     RegQueryStringValue 
    ' Inputs:   ByVal hKey As Integer - Key to be queried against 
    '           ByVal strValueName As String - Value name 
    ' Returns:  String value 
    ' Action:   Returns the string value assigned a particular key 
    '--------------------------------------------------------------------
    Private Function RegQueryStringValue(ByVal hKey As Integer, ByVal strValueName As String) As String
        Dim lResult, lValueType, lBuffer As Integer
        Dim strBuffer As String
        Dim intData As Integer
        ' With a null data pointer, the API fills only lValueType and the byte size in lBuffer;
        ' for "abc" stored with its null, lBuffer is 4.
        lResult = RegQueryValueExNULL(hKey, strValueName, 0&, lValueType, 0, lBuffer)
        ' If the probe fails, or the type is neither REG_SZ nor REG_BINARY, nothing is assigned
        ' and the function returns Nothing.
        If lResult = 0 Then
            If lValueType = REG_SZ Then

                'Create a string buffer, one longer so that a null follows data stored without one 
                strBuffer = New String(Chr(0), lBuffer + 1)
                'Retrieve the key's content 
                lResult = RegQueryValueEx(hKey, strValueName, 0&, 0, strBuffer, lBuffer)
                ' For "abc", the buffer holds "abc" followed by nulls, InStr finds the first null
                ' at position 4, and Left keeps 3 characters.
                If lResult = 0 Then
                    'Remove the unnecessary chr$(0)'s 
                    RegQueryStringValue = Left(strBuffer, InStr(1, strBuffer, Chr(0)) - 1)
                End If
            ElseIf lValueType = REG_BINARY Then
                ' The size from the probe is passed unchanged, and the bytes land in intData; this
                ' matches the 4-byte Integer that kSaveStringLong writes.
                lResult = RegQueryValueExLong(hKey, strValueName, 0&, 0, intData, lBuffer)
                If lResult = 0 Then
                    ' A stored value of 42 comes back as the text "42".
                    RegQueryStringValue = CStr(intData)
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' There is no As clause, so it returns Object: the value's text, or Nothing when
    ''' RegQueryStringValue assigns nothing.
    ''' </summary>
    Public Function kGetString(ByRef hKey As hKeyVal, ByRef strPath As String, ByRef strValueName As String)
        Dim lRetValue As Object
        Dim lResult As Object
        'Open the key 
        RegOpenKey(hKey, strPath, lResult)
        ' The Finally block closes the opened handle even when the query throws.
        Try
            'Get the key's content 
            lRetValue = RegQueryStringValue(lResult, strValueName)
        Finally
            'Close the key 
            RegCloseKey(lResult)
        End Try
        ' The assignment follows the Try block, so the caller gets the value only after the handle
        ' is closed.
        kGetString = lRetValue
    End Function
    ''' <summary>
    ''' RegCreateKey opens the path, creating any missing keys, so saving to a new path needs no
    ''' prior setup.
    ''' </summary>
    Public Sub kSaveString(ByRef hKey As hKeyVal, ByRef strPath As String, ByRef strValueName As String, ByRef strData As String)
        Dim lResult As Object
        RegCreateKey(hKey, strPath, lResult)
        ' The size counts the terminating null, so "abc" gives cbData 4.
        RegSetValueEx(lResult, strValueName, 0&, REG_SZ, strData, Len(strData) + 1) 'String value 
        RegCloseKey(lResult)
    End Sub
    ''' <summary>
    ''' This saves numeric text as an Integer, so "42" is read back by kGetString as "42".
    ''' </summary>
    Public Sub kSaveStringLong(ByRef hKey As hKeyVal, ByRef strPath As String, ByRef strValueName As String, ByRef strData As String)
        Dim lResult As Object
        RegCreateKey(hKey, strPath, lResult)
        ' The value is stored as REG_BINARY, the 4 bytes of an Integer; CInt throws when strData is
        ' not a number in its range.
        RegSetValueExLong(lResult, strValueName, 0&, REG_BINARY, CInt(strData), 4)
        RegCloseKey(lResult)
    End Sub
    ''' <summary>
    ''' The key is opened with RegCreateKey, so a missing path is created even though only a value
    ''' is being removed.
    ''' </summary>
    Public Sub kDelSetting(ByRef hKey As hKeyVal, ByRef strPath As String, ByRef strValueName As String)
        Dim lResult As Object
        RegCreateKey(hKey, strPath, lResult)
        RegDeleteValue(lResult, strValueName)
        RegCloseKey(lResult)
    End Sub
    ''' <summary>
    ''' strSubKey is named relative to the key opened at strPath, and RegDeleteKey removes it
    ''' beneath that handle.
    ''' </summary>
    Public Sub kDelete(ByRef hKey As hKeyVal, ByRef strPath As String, ByRef strSubKey As String)
        Dim lResult As Integer, lHandle As Integer
        RegOpenKey(hKey, strPath, lHandle)
        lResult = RegDeleteKey(lHandle, strSubKey)
        RegCloseKey(lHandle)
    End Sub

End Class
