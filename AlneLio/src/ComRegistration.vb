Imports Microsoft.Win32

''' <summary>
''' Called from the ComRegisterFunction/ComUnregisterFunction of the iuc controls (regasm): adds to
''' and removes from HKEY_CLASSES_ROOT\CLSID\{class} the entries that mark the class as an ActiveX
''' control, so a VB6 host lists it under its components.
''' </summary>
Friend Module ComRegistration

    ' OLEMISC_RECOMPOSEONRESIZE | OLEMISC_INSIDEOUT |
    ' OLEMISC_ACTIVATEWHENVISIBLE | OLEMISC_SETCLIENTSITEFIRST
    Private Const MiscStatus As Integer = 131457

    Private Function ClassKeyName(ByVal t As Type) As String
        Return "CLSID\" & t.GUID.ToString("B")
    End Function

    ''' <summary>
    ''' The type library ID regasm gives the assembly; where the runtime cannot tell (Mono), one
    ''' derived from the assembly's name and version, the same on every registration.
    ''' </summary>
    Private Function TypeLibGuid(ByVal asm As Reflection.Assembly) As Guid
        Try
            Return Marshal.GetTypeLibGuidForAssembly(asm)
        Catch ex As NotImplementedException
            Using md5 As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create()
                Return New Guid(md5.ComputeHash(Text.Encoding.UTF8.GetBytes(asm.GetName().Name & " " & asm.GetName().Version.ToString())))
            End Using
        End Try
    End Function

    Public Sub RegisterControl(ByVal t As Type)
        Using key As RegistryKey = Registry.ClassesRoot.CreateSubKey(ClassKeyName(t))
            key.CreateSubKey("Control").Close()
            Using misc As RegistryKey = key.CreateSubKey("MiscStatus")
                misc.SetValue("", MiscStatus.ToString())
            End Using
            Using tlb As RegistryKey = key.CreateSubKey("TypeLib")
                tlb.SetValue("", TypeLibGuid(t.Assembly).ToString("B"))
            End Using
            Using ver As RegistryKey = key.CreateSubKey("Version")
                Dim v As Version = t.Assembly.GetName().Version
                ver.SetValue("", v.Major & "." & v.Minor)
            End Using
        End Using
    End Sub

    Public Sub UnregisterControl(ByVal t As Type)
        Using key As RegistryKey = Registry.ClassesRoot.OpenSubKey(ClassKeyName(t), True)
            If key Is Nothing Then Return
            For Each name As String In New String() {"Control", "MiscStatus", "TypeLib", "Version"}
                key.DeleteSubKeyTree(name, False)
            Next
        End Using
    End Sub
End Module
