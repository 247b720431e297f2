' Stand-in for the program's embedded art, which the source tree does not hold. It answers the
' runtime's ResourceResolve event with an assembly that holds a blank image under whatever
' resource name the program asks for, so each GetManifestResourceStream call gets a blank
' placeholder, large enough for the program's crops and colour-key reads.
Imports System.Reflection
Imports System.Reflection.Emit

Namespace Stubs
    Public Module BlankResources
        Private ReadOnly Made As New System.Collections.Generic.Dictionary(Of String, Assembly)

        Public Sub Install()
            RemoveHandler AppDomain.CurrentDomain.ResourceResolve, AddressOf OnResourceResolve
            AddHandler AppDomain.CurrentDomain.ResourceResolve, AddressOf OnResourceResolve
        End Sub

        Private Function OnResourceResolve(ByVal sender As Object, ByVal args As ResolveEventArgs) As Assembly
            SyncLock Made
                If Not Made.ContainsKey(args.Name) Then
                    Dim folder As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "BlankArt" & Guid.NewGuid().ToString("N"))
                    System.IO.Directory.CreateDirectory(folder)
                    Dim assemblyName As New AssemblyName("BlankArt" & Made.Count)
                    Dim builder As AssemblyBuilder = AppDomain.CurrentDomain.DefineDynamicAssembly(assemblyName, AssemblyBuilderAccess.Save, folder)
                    Dim moduleBuilder As ModuleBuilder = builder.DefineDynamicModule(assemblyName.Name, assemblyName.Name & ".dll")
                    moduleBuilder.DefineManifestResource(args.Name, BlankImage(), ResourceAttributes.Public)
                    builder.Save(assemblyName.Name & ".dll")
                    Made(args.Name) = Assembly.LoadFile(System.IO.Path.Combine(folder, assemblyName.Name & ".dll"))
                End If
                Return Made(args.Name)
            End SyncLock
        End Function

        Private Function BlankImage() As System.IO.Stream
            Dim stream As New System.IO.MemoryStream()
            Using image As New Bitmap(1024, 1024)
                Using g As Graphics = Graphics.FromImage(image)
                    g.Clear(Color.White)
                End Using
                image.Save(stream, System.Drawing.Imaging.ImageFormat.Png)
            End Using
            stream.Position = 0
            Return stream
        End Function
    End Module
End Namespace
