''' <summary>A small project on disk: the .Prj and the seven files it names.</summary>
Friend Module Project
    Public Function WriteProject() As String
        Dim files As New Dictionary(Of String, String) From {
            {"DxdPath", "RoadworksFile2.0-dxd" & vbCrLf & "K1,1000,2000,10" & vbCrLf & "K2,1100,2000,11" & vbCrLf & "BM1,0,0,12.5"},
            {"PmPath", "RoadworksFile2.0-PM" & vbCrLf & "0,45,1000,2000,100,0,0"},
            {"ZmPath", "RoadworksFile2.0-ZM" & vbCrLf & "0,10,50,11,100,10.5,1000"},
            {"DLPath", "RoadworksFile2.0-DL" & vbCrLf & "500,10"},
            {"HPPath", "RoadHdmFile2.0-HP" & vbCrLf & "0,-2,2" & vbCrLf & "50,-3,3" & vbCrLf & "100,-4,4"},
            {"JKPath", "RoadHdmFile2.0-JK" & vbCrLf & "0,3.5,3.5" & vbCrLf & "50,4,4.5" & vbCrLf & "100,4.5,5"}}
        Dim prj = TempFile(".Prj")
        For Each pair In files
            Dim path = TempFile("." & pair.Key)
            UnicodeFileWrite(path, pair.Value)
            WriteINI("Selveria.net", pair.Key, path, prj)
        Next
        Dim cfg = TempFile(".cfg")
        WriteINI("SZ", "VarTitle", "TP", cfg)
        WriteINI("Selveria.net", "CFGPath", cfg, prj)
        Return prj
    End Function

    ''' <summary>打开项目 on the open template, the project answered in the file dialog.</summary>
    Public Function OpenProject() As List(Of String)
        OpenTemplate()
        Dim prj = WriteProject()
        Excel.Answers.Enqueue(prj)
        Return Answering(Sub() Ribbon.ButtonOpenPrj.PerformClick())
    End Function

    ''' <summary>Closes the modeless loading window that 打开项目 leaves, and returns its lines.</summary>
    Public Function CloseLoadingWindow() As List(Of String)
        Dim window = Application.OpenForms.OfType(Of Form3)().Single()
        Dim lines = window.ListInfo.Items.Cast(Of String)().ToList()
        window.Close()
        Return lines
    End Function
End Module
