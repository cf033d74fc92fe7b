' Supplies two interop assemblies from resources embedded in the executable when the runtime
' cannot find them on disk. Startup registers the resolve handler. From then on, each failed
' assembly load passes through the handler, which maps the requested name to a resource name,
' reads that resource into bytes and loads it from memory.
Namespace My
    Partial Friend Class MyApplication

        ''' <summary>
        ''' Runs at application startup, so the handler is registered before any code that needs the
        ''' interop assemblies loads them.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Try
                AddHandler AppDomain.CurrentDomain.AssemblyResolve, New ResolveEventHandler(AddressOf CurrentDomain_AssemblyResolve)

            Catch ex As Exception
                MsgBox("Fail finding system resources. Please notify your systema manager.")
            End Try
        End Sub

        ''' <summary>
        ''' The runtime calls this with the full display name of the missing assembly. Any name
        ''' other than the two interop ones returns Nothing, so that load fails as usual.
        ''' </summary>
        Private Function CurrentDomain_AssemblyResolve(ByVal sender As Object, ByVal e As System.ResolveEventArgs) As System.Reflection.Assembly
            Try
                'Resolves resources loading.
                Dim Assembly As Byte()
                Dim ResourceStream As System.IO.Stream
                Dim ResourceNo As Integer
                Dim PosSt As Integer = 0
                ResourceNo = 0
                Dim AssemblyName As String = ""
                ' The Ax name is tested first because it contains the plain interop name as a
                ' substring. For example, "AxInterop.VAXSIPUSERAGENTOCXLib, Version=..." would
                ' otherwise also match case 2.
                PosSt = InStr(e.Name.ToLower.Trim, "axinterop.vaxsipuseragentocxlib", CompareMethod.Text)
                If PosSt > 0 Then
                    ResourceNo = 1
                Else
                    PosSt = InStr(e.Name.ToLower.Trim, "interop.vaxsipuseragentocxlib", CompareMethod.Text)
                    If PosSt > 0 Then
                        ResourceNo = 2
                    End If
                End If

                Select Case ResourceNo
                    Case 1
                        AssemblyName = "miroZa.AxInterop.VAXSIPUSERAGENTOCXLib.dll"
                    Case 2
                        AssemblyName = "miroZa.Interop.VAXSIPUSERAGENTOCXLib.dll"
                    Case Else
                        AssemblyName = ""
                        Return Nothing
                End Select

                ' An unknown resource name gives Nothing here, and reading its Length then throws
                ' into the Catch below.
                ResourceStream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(AssemblyName)
                Using ResourceStream
                    ReDim Assembly(CInt(ResourceStream.Length))
                    ResourceStream.Read(Assembly, 0, CInt(ResourceStream.Length))
                    Return System.Reflection.Assembly.Load(Assembly)
                End Using
            Catch ex As Exception
                ' Failures are reported with the requested name, and the handler returns Nothing
                ' instead of throwing.
                MsgBox("System resource not found. Resource name: " & e.Name.ToLower.Trim & ". Please notify your systema manager.")
                Return Nothing
            End Try

        End Function
    End Class
End Namespace
