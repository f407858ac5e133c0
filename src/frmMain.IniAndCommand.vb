Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a command string: the fixed prefix "0200" followed by the three fields, each padded
    ''' to at least two characters. For example, "5", "3" and "20" give "0200050320".
    ''' </summary>
    Function CreateStrCommand(ByVal dat1 As String, ByVal dat2 As String, ByVal dat3 As String) As String
        Dim Chksum As String = ""

        ' Comparing a String with 10 converts the string to a number, so a non-numeric argument
        ' throws here. Values below 10 get a leading zero; "10" and above pass through unchanged.
        If (dat1 < 10) Then
            dat1 = "0" & dat1
        End If
        If (dat2 < 10) Then
            dat2 = "0" & dat2
        End If
        If (dat3 < 10) Then
            dat3 = "0" & dat3
        End If

        ' The order dat1, dat2, dat3 sets the field positions after the prefix, so callers must
        ' pass the fields in that order.
        Return "0200" & dat1 & dat2 & dat3 & Chksum
        '%1 = 02 ，%2升温時間，%3 = 0 固定、 %4 = チェックサム
    End Function

    ''' <summary>
    ''' Every setting is stored in one file under the all-users application data folder. That
    ''' folder's path includes the application version, so each version reads and writes its own
    ''' copy.
    ''' </summary>
    Private Function IniWrite(ByVal Section As String, ByVal Key As String, ByVal Value As String) As Integer
        ' IniRead builds the same path, and the two must stay identical.
        Dim FileName As String = Application.CommonAppDataPath & "\setting.ini"
        Return WritePrivateProfileString(Section, Key, Value, FileName)
    End Function

    ''' <summary>
    ''' A missing key or section yields an empty string through the empty default. A value longer
    ''' than the 1024-character buffer comes back cut short.
    ''' </summary>
    Private Function IniRead(ByVal Section As String, ByVal Key As String, ByRef Value As String) As Integer
        Dim Buffer As String = LSet("", 1024)
        Dim Def As String = ""
        Dim Length As Integer = Len(Buffer)
        Dim FileName As String = Application.CommonAppDataPath & "\setting.ini"
        Dim Ret As Integer = GetPrivateProfileString(Section, Key, Def, Buffer, Length, FileName)
        ' GetPrivateProfileString ends the value with a null character inside the space-filled
        ' buffer. Only the text before the first null is kept, so the padding spaces are dropped.
        Value = Buffer.Substring(0, InStr(Buffer, Chr(0)) - 1)
        ' Ret is the API's count of characters copied, not a success flag. It is 0 both for a
        ' missing key and for an empty value.
        Return Ret
    End Function

End Class
