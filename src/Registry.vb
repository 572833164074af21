' Reads, writes and deletes string values under a registry root passed in by the caller. Each
' method opens the subkey by path, acts on it and closes it, and uses _Reg only as scratch. Option
' Strict Off lets the Object from GetValue go straight into the String result.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32

Public Class Registry

    Dim _Reg As RegistryKey

    Public Function GetString(ByRef hKey As RegistryKey, ByRef strPath As String, ByRef strValue As String) As String
        _Reg = hKey.OpenSubKey(strPath, True)
        If _Reg Is Nothing Then
            ' A missing key and a missing value both return this marker, so callers cannot tell
            ' the two cases apart.
            GetString = "---Not Found---"
        Else
            GetString = _Reg.GetValue(strValue, "---Not Found---")
            _Reg.Close()
        End If
    End Function

    Public Sub SetString(ByRef hKey As Microsoft.Win32.RegistryKey, ByRef regPath As String, ByRef subValue As String, ByRef subData As String)
        _Reg = hKey.OpenSubKey(regPath, True)
        If _Reg Is Nothing Then
            ' Only an absent key is created, so SetString works on first use.
            _Reg = hKey.CreateSubKey(regPath)
        End If
        _Reg.SetValue(subValue, subData)
        _Reg.Flush()
        _Reg.Close()
    End Sub

    Public Sub DeleteValue(ByRef hKey As Microsoft.Win32.RegistryKey, ByRef regPath As String, ByRef keyValue As String)
        _Reg = hKey.OpenSubKey(regPath, True)
        If Not _Reg Is Nothing Then
            ' Passing False turns a missing value into a no-op instead of an error.
            _Reg.DeleteValue(keyValue, False)
            _Reg.Close()
        End If
    End Sub

End Class
