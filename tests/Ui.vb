Imports System.Threading

''' <summary>
''' Runs the program's windows on the test's own thread, pumping its messages while waiting.
''' </summary>
Module Ui

    ''' <summary>
    ''' Points the program at a new empty folder, as if it had been installed there, and clears the
    ''' values a new start begins without.
    ''' </summary>
    Public Function NewProgramDir() As String
        For Each field In GetType(Form1).Assembly.GetType("Upload_adi.Module1").GetFields()
            If field.FieldType Is GetType(String) AndAlso Not field.IsInitOnly AndAlso field.Name <> "ver" Then field.SetValue(Nothing, Nothing)
        Next
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        strPath = dir & "\"
        fileName_ini = strPath & "Upload_adi.ini"
        Return dir
    End Function

    Public Function WriteFile(dir As String, name As String, text As String) As String
        Dim p As String = Path.Combine(dir, name)
        File.WriteAllText(p, text)
        Return p
    End Function

    ''' <summary>Pumps messages until the condition holds, and fails when it never does.</summary>
    Public Sub WaitUntil(condition As Func(Of Boolean), Optional seconds As Double = 10)
        Dim limit As Date = Now.AddSeconds(seconds)
        Do Until condition() OrElse Now > limit
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Assert.True(condition(), "timed out")
    End Sub

    Public Sub Pump(seconds As Double)
        Dim limit As Date = Now.AddSeconds(seconds)
        Do While Now < limit
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Calls handle with the first modal window of type T, from inside any modal loop.</summary>
    Public Sub WhenOpen(Of T As Form)(handle As Action(Of T))
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso x.Modal)
                If f IsNot Nothing Then
                    timer.Dispose()
                    handle(f)
                End If
            End Sub
        timer.Start()
    End Sub

End Module
