' Wraps the Windows private-profile API so the program reads and writes INI values by section and
' key. GetINI returns the stored text, or an empty string when the key or file is absent, cut to
' at most 255 characters by its 256-character buffer. SetINI writes one value, creating the file
' if needed, and returns the API result as text, nonzero on success.
Imports System.Runtime.InteropServices
Imports System.Text
Public Class clsINI

    'iniファイルの読込

    ' <param name="mIniPath">iniファイルのパス</param>

    Public Shared Function SetINI(mSection As String, mKey As String, mValue As String, mIniPath As String) As String
        Dim wString As New StringBuilder
        wString.Capacity = 256

        Dim mRet = WritePrivateProfileString(mSection, mKey, mValue, mIniPath)
        Return mRet

    End Function
    Public Shared Function GetINI(mSection As String, mKey As String, mIniPath As String) As String
        Dim wString As New StringBuilder
        wString.Capacity = 256

        ' The empty default means a missing key cannot be told apart from an empty value.
        GetPrivateProfileString(mSection, mKey, "", wString, wString.Capacity, mIniPath)

        Return wString.ToString()

    End Function

    <DllImport("KERNEL32.DLL", CharSet:=CharSet.Auto)>
    Public Shared Function GetPrivateProfileString(
                            lpAppName As String,
                            lpKeyName As String,
                            lpDefault As String,
                            lpReturnedString As StringBuilder,
                            nSize As Integer,
                            lpFileName As String) As Integer
    End Function

    <DllImport("KERNEL32.DLL")>
    Public Shared Function WritePrivateProfileString(
                            lpAppName As String,
                            lpKeyName As String,
                            lpString As String,
                            lpFileName As String) As Integer
    End Function

    ''' <summary>
    ''' Reads a key as an integer, returning nDefault when the key is not found.
    ''' </summary>
    <DllImport("KERNEL32.DLL", CharSet:=CharSet.Auto)>
    Public Shared Function GetPrivateProfileInt(
                            lpAppName As String,
                            lpKeyName As String,
                            nDefault As Integer,
                            lpFileName As String) As Integer
    End Function

End Class
