' Stand-in for the Windows Script Host's WScript.Shell, a COM object that Mono cannot create:
' only the registry calls kingstart makes, handed to Microsoft.Win32.Registry, which Mono keeps
' in files. CreateObject("Wscript.Shell") finds this class by its ProgId.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

<ProgId("WScript.Shell")>
Public Class Shell
    ''' <summary>
    ''' The error a read of a missing key or value raises, as Err.Number in the callers.
    ''' </summary>
    Private Const NotFound As Integer = &H80070002

    ''' <summary>
    ''' "HKLM\path\name" is the value name of key path, "HKLM\path\" the key itself, whose value
    ''' name is then "" (its default value).
    ''' </summary>
    Private Shared Function KeyPath(ByVal name As String, ByRef valueName As String) As String
        If Not name.StartsWith("HKLM\", StringComparison.OrdinalIgnoreCase) Then
            Throw New ArgumentException("Only HKLM is served here: " & name)
        End If
        Dim last As Integer = name.LastIndexOf("\"c)
        valueName = name.Substring(last + 1)
        Return name.Substring(5, last - 5)
    End Function

    Public Function RegRead(ByVal name As String) As Object
        Dim valueName As String = Nothing
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(KeyPath(name, valueName))
            If key Is Nothing OrElse (valueName <> "" AndAlso key.GetValue(valueName) Is Nothing) Then
                Throw New COMException("Not found in the registry: " & name, NotFound)
            End If
            Return key.GetValue(valueName)
        End Using
    End Function

    Public Sub RegWrite(ByVal name As String, ByVal value As Object, ByVal type As String)
        Dim kind As RegistryValueKind
        Select Case type
            Case "REG_SZ" : kind = RegistryValueKind.String
            Case "REG_EXPAND_SZ" : kind = RegistryValueKind.ExpandString
            Case "REG_DWORD" : kind = RegistryValueKind.DWord
            Case Else : Throw New ArgumentException("Unknown registry type: " & type)
        End Select
        Dim valueName As String = Nothing
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(KeyPath(name, valueName))
            key.SetValue(valueName, value, kind)
        End Using
    End Sub

    ''' <summary>
    ''' Deleting a key fails while it still has subkeys, as in Windows.
    ''' </summary>
    Public Sub RegDelete(ByVal name As String)
        Dim valueName As String = Nothing
        Dim path As String = KeyPath(name, valueName)
        If valueName = "" Then
            Registry.LocalMachine.DeleteSubKey(path)
        Else
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(path, True)
                key.DeleteValue(valueName)
            End Using
        End If
    End Sub
End Class
