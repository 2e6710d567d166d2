Imports Microsoft.Win32

Module KFU_Header
    Function SearchGraphicsMagick()
        Dim gm_path As String = ""

        Dim regKey As RegistryKey
        regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\GraphicsMagick\Current\")
        If Not regKey Is Nothing Then
            Dim binPath As String = regKey.GetValue("BinPath", "not found")
            regKey.Close()

            If IO.File.Exists(IO.Path.Combine(binPath, "gm.exe")) Then
                gm_path = binPath
            End If

        End If

        ' An empty string means the key is absent or gm.exe was not found.
        Return gm_path
    End Function

End Module
