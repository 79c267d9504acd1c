' Stores the HRDLOG and eQSL.cc account names, passwords and ADIF file names in Upload_adi.ini, in
' the program's startup folder, through the Windows ANSI private-profile API. GetIni and PutIni
' wrap the two kernel32 calls. ini_write and ini_read walk the same section/key pairs in the same
' order, moving each value between a shared Module1 field and its key. strPath must already hold
' the startup folder with its trailing backslash, which Module1's field initializer sets.
Imports System.Runtime.InteropServices
Module IniFile

    '================iniファイルの読み込みの関数セット================

    'iniファイルを扱う関数の宣言
    Public Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" _
        Alias "WritePrivateProfileStringA" ( _
        <MarshalAs(UnmanagedType.LPStr)> ByVal lpAppName As String, _
        <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, _
        <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, _
        <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer


    ''' <summary>
    ''' VBByRefStr lets the API write into the caller's String in place, which is how GetIni gets
    ''' the value back through lpReturnedString; the A alias converts text through the system ANSI
    ''' code page.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" _
    Alias "GetPrivateProfileStringA" ( _
    <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpAppName As String, _
    <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpKeyName As String, _
    <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpDefault As String, _
    <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpReturnedString As String, _
    ByVal nSize As Integer, _
    <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpFileName As String _
    ) As Integer

    'iniファイルから文字列を取得する関数
    Public Function GetIni(ByVal ApName As String, ByVal KeyName As String, ByVal Defaults As String, ByVal Filename As String) As String

        Dim result As String
        ' The 255 spaces are the API's output room and Len passes that size, so a stored value
        ' longer than 254 characters comes back cut short, leaving space for the terminating null.
        result = Space(255)
        ' When the section, the key or the whole file is absent, the API copies Defaults into the
        ' buffer instead; the returned character count is not used.
        GetPrivateProfileString(ApName, KeyName, Defaults, result, Len(result), Filename)
        ' The API null-terminates what it copies, so everything before the first Chr(0) is the
        ' value and the leftover spaces are dropped: a stored JA1ABC leaves JA1ABC, Chr(0), then
        ' spaces, InStr finds 7 and Left keeps 6 characters.
        GetIni = Left$(result, InStr(result, Chr(0)) - 1)
    End Function

    ''' <summary>
    ''' Writes one key under one section, with the API creating the file, section or key when
    ''' missing; its return status is discarded.
    ''' </summary>
    Public Sub PutIni(ByVal ApName As String, ByVal KeyName As String, ByVal Param As String, ByVal Filename As String)
        WritePrivateProfileString(ApName, KeyName, Param, Filename)
    End Sub

    ''' <summary>
    ''' One PutIni call per shared field, with the path rebuilt from strPath each time; these
    ''' section/key pairs must match ini_read's for a save and load to restore every field.
    ''' </summary>
    Public Sub ini_write()

        '「HRDLOG」セクションの「ユーザー名」キーに書き込み
        PutIni("HRDLOG", "UserName_hrdlog", UserName_hrdlog, strPath & "Upload_adi.ini")
        '「HRDLOG」セクションの「パスワード」キーに書き込み
        PutIni("HRDLOG", "Password_hrdlog", Password_hrdlog, strPath & "Upload_adi.ini")
        '「ADIF」セクションの「アップロードするファイル名」キーに書き込み
        PutIni("ADIF", "fileName_adi_hrdlog", fileName_adi_hrdlog, strPath & "Upload_adi.ini")

        '「eQSL.cc」セクションの「コールサイン」キーに書き込み
        PutIni("eQSL.cc", "Callsign_eQSLcc_1", Callsign_eQSLcc_1, strPath & "Upload_adi.ini")
        '「eQSL.cc」セクションの「パスワード」キーに書き込み
        PutIni("eQSL.cc", "Password_eQSLcc_1", Password_eQSLcc_1, strPath & "Upload_adi.ini")
        '「ADIF」セクションの「アップロードするファイル名」キーに書き込み
        PutIni("ADIF", "fileName_adi_eQSLcc_1", fileName_adi_eQSLcc_1, strPath & "Upload_adi.ini")

        '「eQSL.cc」セクションの「コールサイン」キーに書き込み
        PutIni("eQSL.cc", "Callsign_eQSLcc_2", Callsign_eQSLcc_2, strPath & "Upload_adi.ini")
        '「eQSL.cc」セクションの「パスワード」キーに書き込み
        PutIni("eQSL.cc", "Password_eQSLcc_2", Password_eQSLcc_2, strPath & "Upload_adi.ini")
        '「ADIF」セクションの「アップロードするファイル名」キーに書き込み
        PutIni("ADIF", "fileName_adi_eQSLcc_2", fileName_adi_eQSLcc_2, strPath & "Upload_adi.ini")

        '「eQSL.cc」セクションの「コールサイン」キーに書き込み
        PutIni("eQSL.cc", "Callsign_eQSLcc_3", Callsign_eQSLcc_3, strPath & "Upload_adi.ini")
        '「eQSL.cc」セクションの「パスワード」キーに書き込み
        PutIni("eQSL.cc", "Password_eQSLcc_3", Password_eQSLcc_3, strPath & "Upload_adi.ini")
        '「ADIF」セクションの「アップロードするファイル名」キーに書き込み
        PutIni("ADIF", "fileName_adi_eQSLcc_3", fileName_adi_eQSLcc_3, strPath & "Upload_adi.ini")

    End Sub

    ''' <summary>
    ''' A key or file that is missing sets its field to Defaults rather than leaving its previous
    ''' value.
    ''' </summary>
    Public Sub ini_read()

        '「HRDLOG」セクションの「UserName_hrdlog」キーから読み込み
        UserName_hrdlog = GetIni("HRDLOG", "UserName_hrdlog", "", strPath & "Upload_adi.ini")
        '「HRDLOG」セクションの「Password_hrdlog」キーから読み込み
        Password_hrdlog = GetIni("HRDLOG", "Password_hrdlog", "", strPath & "Upload_adi.ini")
        '「ADIF」セクションの「アップロードするファイル名」キーから読み込み
        fileName_adi_hrdlog = GetIni("ADIF", "fileName_adi_hrdlog", "", strPath & "Upload_adi.ini")

        '「eQSL.cc」セクションの「Callsign_eQSLcc_1」キーから読み込み
        Callsign_eQSLcc_1 = GetIni("eQSL.cc", "Callsign_eQSLcc_1", "", strPath & "Upload_adi.ini")
        '「eQSL.cc」セクションの「Password_eQSLcc_1」キーから読み込み
        Password_eQSLcc_1 = GetIni("eQSL.cc", "Password_eQSLcc_1", "", strPath & "Upload_adi.ini")
        '「ADIF」セクションの「アップロードするファイル名」キーから読み込み
        fileName_adi_eQSLcc_1 = GetIni("ADIF", "fileName_adi_eQSLcc_1", "", strPath & "Upload_adi.ini")

        '「eQSL.cc」セクションの「Callsign_eQSLcc_2」キーから読み込み
        Callsign_eQSLcc_2 = GetIni("eQSL.cc", "Callsign_eQSLcc_2", "", strPath & "Upload_adi.ini")
        '「eQSL.cc」セクションの「Password_eQSLcc_2」キーから読み込み
        Password_eQSLcc_2 = GetIni("eQSL.cc", "Password_eQSLcc_2", "", strPath & "Upload_adi.ini")
        '「ADIF」セクションの「アップロードするファイル名」キーから読み込み
        fileName_adi_eQSLcc_2 = GetIni("ADIF", "fileName_adi_eQSLcc_2", "", strPath & "Upload_adi.ini")

        '「eQSL.cc」セクションの「Callsign_eQSLcc_3」キーから読み込み
        Callsign_eQSLcc_3 = GetIni("eQSL.cc", "Callsign_eQSLcc_3", "", strPath & "Upload_adi.ini")
        '「eQSL.cc」セクションの「Password_eQSLcc_3」キーから読み込み
        Password_eQSLcc_3 = GetIni("eQSL.cc", "Password_eQSLcc_3", "", strPath & "Upload_adi.ini")
        '「ADIF」セクションの「アップロードするファイル名」キーから読み込み
        fileName_adi_eQSLcc_3 = GetIni("ADIF", "fileName_adi_eQSLcc_3", "", strPath & "Upload_adi.ini")

    End Sub

End Module
