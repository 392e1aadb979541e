Imports System.Runtime.InteropServices

Namespace My
    Partial Friend Class MyApplication
        <DllImport("libdl.so.2")>
        Private Shared Function dlopen(ByVal sFile As String, ByVal iFlags As Integer) As IntPtr
        End Function

        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            loadMagickNative()
        End Sub

        ''' <summary>
        ''' Under Mono, Magick.NET's native library carries its own GLib and fontconfig, which clash
        ''' with the system's that libgdiplus uses. System.Drawing is started first, then Magick.NET's
        ''' library is opened with RTLD_LAZY Or RTLD_DEEPBIND, so that each keeps to its own copy.
        ''' Windows needs nothing.
        ''' </summary>
        Friend Shared Sub loadMagickNative()
            If Environment.OSVersion.Platform <> PlatformID.Unix Then Return
            Dim sFont As String = SystemFonts.DefaultFont.Name
            Dim sArch As String = If(RuntimeInformation.ProcessArchitecture = Architecture.Arm64, "arm64", "x64")
            dlopen(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "libMagick.Native-Q8-" & sArch & ".dll.so"), 1 Or 8)
        End Sub
    End Class
End Namespace
