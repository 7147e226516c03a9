' Loads assemblies the runtime cannot find from resources embedded in the executing assembly. It
' reads the whole matching resource into memory and loads it from bytes.
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

Class [Module]
    Private Shared Function OnResolveAssembly(ByVal sender As Object, ByVal args As ResolveEventArgs) As Assembly
        Dim assemblyName = New AssemblyName(args.Name)
        Dim dllName = "Vitevic.EmbeddedAssembly." + assemblyName.Name + ".dll"

        Dim resourceStream As Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(dllName)
        ' Returning Nothing means this handler cannot supply the assembly.
        If resourceStream Is Nothing Then
            Return Nothing
        End If

        Try
            ' The upper bound is Length - 1, so the array holds exactly Length bytes.
            Dim assemblyData = New [Byte](resourceStream.Length - 1) {}
            resourceStream.Read(assemblyData, 0, assemblyData.Length)
            Return Assembly.Load(assemblyData)
        Finally
            If resourceStream IsNot Nothing Then
                resourceStream.Dispose()
            End If
        End Try
    End Function

End Class
