' Stand-in for the outside programs of the KAP File Utility. One executable serves them all and
' picks its job from its own file name: the GraphicsMagick installer, gm.exe and the BSB tools
' (bsb2tif and bsb2png hand on to GDAL's gdal_translate).
Module Program

    Function Main(args As String()) As Integer
        Dim self As String = Reflection.Assembly.GetEntryAssembly().Location
        Dim name As String = Path.GetFileNameWithoutExtension(self).ToLowerInvariant()
        If name.StartsWith("graphicsmagick") Then Return Install(self)
        If name = "gm" Then Return Run("gm", args)
        If name = "mc2bsbh" Then Return Mc2Bsbh.Run(args)
        If name = "tif2bsb" Then Return Tif2Bsb.Run(args)
        If name = "bsb2tif" Then Return Run("gdal_translate", {"-of", "GTiff", args(0), args(1)})
        If name = "bsb2png" Then Return Run("gdal_translate", {"-of", "PNG", args(0), args(1)})
        If name = "bsbfix" Then Return BsbFix.Run(args)
        Console.WriteLine("Unknown tool: " & name)
        Return 1
    End Function

    ''' <summary>
    ''' Stand-in for the GraphicsMagick installer: puts this program as gm.exe into a folder and
    ''' registers that folder as HKLM\SOFTWARE\GraphicsMagick\Current BinPath.
    ''' </summary>
    Function Install(self As String) As Integer
        Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "GraphicsMagick")
        Directory.CreateDirectory(folder)
        File.Copy(self, Path.Combine(folder, "gm.exe"), True)
        If Path.DirectorySeparatorChar = "/"c Then Run("chmod", {"+x", Path.Combine(folder, "gm.exe")})
        Using key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\GraphicsMagick\Current")
            key.SetValue("BinPath", folder)
        End Using
        Console.WriteLine("GraphicsMagick registered in " & folder)
        Return 0
    End Function

    ''' <summary>Runs a program with the given arguments; its output goes through to ours.</summary>
    Function Run(program As String, args As String()) As Integer
        Dim quoted = args.Select(Function(a) """" & a.Replace("""", "\""") & """")
        Using child = Process.Start(New ProcessStartInfo(program, String.Join(" ", quoted)) With {.UseShellExecute = False})
            child.WaitForExit()
            Return child.ExitCode
        End Using
    End Function
End Module
