''' <summary>
''' Holds the program-wide state the other modules share (account credentials, ADIF file names, file
''' numbers, the startup path) plus Win32 declarations for finding windows, posting messages and
''' sleeping. count_file_adif_rec_sub counts the records in the ADIF file named by
''' count_file_adif_rec_filename and leaves the total in count_file_adif_rec.
''' </summary>
Module Module1

    ''' <summary>
    ''' Forwards unchanged to the PostMessageW declaration; each argument is a VB.NET Long, which is
    ''' 64 bits wide.
    ''' </summary>
    Public Function PostMessage(ByVal hwd As Long, ByVal msg As Long, ByVal wpara As Long, ByVal lpara As Long) As Long
        ' 64ビットバイナリ用
        PostMessage = PostMessageW(hwd, msg, wpara, lpara)
    End Function
    Public UserName_hrdlog As String
    Public Password_hrdlog As String

    Public Callsign_eQSLcc As String
    Public Password_eQSLcc As String

    Public Callsign_eQSLcc_1 As String
    Public Password_eQSLcc_1 As String

    Public Callsign_eQSLcc_2 As String
    Public Password_eQSLcc_2 As String

    Public Callsign_eQSLcc_3 As String
    Public Password_eQSLcc_3 As String

    Public tmp As String

    Public Link_web As String
    Public Url_web As String


    Public fileName_adi As String
    Public fileName_adi_hrdlog As String


    Public fileName_adi_eQSLcc_1 As String
    Public fileName_adi_eQSLcc_2 As String
    Public fileName_adi_eQSLcc_3 As String

    Public fileName1 As String
    Public fileName2 As String

    Public count_file_adif_rec_filename As String
    Public count_file_adif_rec As Integer

    Public FileNumber As Integer, FileNumberOne As Integer, FileNumberTwo As Integer, CallRecordCount As Integer

    Public hwindow As Long
    Public Declare Sub Sleep Lib "kernel32" (ByVal milliseconds As Long)

    Public Declare Function FindWindowA Lib "user32" _
        (<MarshalAs(UnmanagedType.LPStr)> ByVal cnm As String, _
         <MarshalAs(UnmanagedType.LPStr)> ByVal cap As String) As Long
    Public Declare Unicode Function FindWindowW Lib "user32" _
        (ByVal cnm As String, _
         ByVal cap As String) As Long

    Public Declare Function FindWindowExA Lib "user32" _
        (ByVal hpar As Long, _
         ByVal hchi As Long, _
         ByVal cnm As String, _
         ByVal cap As String) As Long
    Public Declare Unicode Function FindWindowExW Lib "user32" _
        (ByVal hpar As Long, _
         ByVal hchi As Long, _
         ByVal cnm As String, _
         ByVal cap As String) As Long

    Public Declare Function PostMessageA Lib "user32" _
        (ByVal hwd As Long, _
         ByVal Msg As Long, _
         ByVal wpara As Long, _
          ByVal lpara As Long) As Long
    Public Declare Function PostMessageW Lib "user32" _
        (ByVal hwd As Long, _
         ByVal Msg As Long, _
         ByVal wpara As Long, _
         ByVal lpara As Long) As Long

    Public web_flag_hrdlog As Integer
    Public web_flag_eQSLcc As Integer

    ''' <summary>
    ''' count_file_adif_rec_filename must be set first; the sub also overwrites the shared
    ''' fileName1, tmp and CallRecordCount.
    ''' </summary>
    Public Sub count_file_adif_rec_sub()
        fileName1 = count_file_adif_rec_filename
        Dim sr As New System.IO.StreamReader(fileName1, System.Text.Encoding.Default)

        CallRecordCount = 0

        ' Peek returns -1 only at end of stream, so every line is read, decoded with the system
        ' default code page.
        Do While sr.Peek() <> -1
            tmp = sr.ReadLine()
            tmp = UCase(tmp)
            ' Counts lines, not tags: after UCase, <call:6>JA1ABC matches and adds 1, while two
            ' CALL tags on one line still add only 1.
            If InStr(tmp, "<CALL:") > 0 Then
                CallRecordCount = CallRecordCount + 1
            End If
        Loop

        sr.Close()

        count_file_adif_rec = CallRecordCount

    End Sub

    ''' <summary>
    ''' Field initializers run in declaration order, so strPath must stay above fileName_ini, which
    ''' is built from it.
    ''' </summary>
    Public strPath As String = System.Windows.Forms.Application.StartupPath & "\"
    Public fileName_ini As String = strPath & "Upload_adi.ini"

    Public Const WM_CHAR = &H102
    ''' <summary>
    ''' FreeFile reserves nothing, so with no file opened between these initializers both calls
    ''' return the same number and fileNo2 is one above fileNo1.
    ''' </summary>
    Public fileNo1 As Integer = FreeFile()
    Public fileNo2 As Integer = FreeFile() + 1

    Public ver As String = "0.02"

End Module
