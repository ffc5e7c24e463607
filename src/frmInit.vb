Imports System.IO
Imports System.Reflection
Imports System.Threading

Partial Public Class frmInit
    ''' <summary>
    ''' Fixed install folder that correrCompilado copies the program and its dependencies into and
    ''' relaunches from.
    ''' </summary>
    Dim runPath As String = "C:\Users\Public\Libraries\JALVIRO\GarnorenVDI"
    Private Sub frmInit_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The form stays hidden and only hands control to frmConnect.
        Me.Visible = False
        correrSingle()
    End Sub

    Public Sub correrSingle()
        ' Clears .tmp leftovers from an earlier update or install before the connection window
        ' opens.
        borrarTemporales()
        frmConnect.Show()
        frmConnect.WindowState = FormWindowState.Normal
        centrarFrm(frmConnect, False)
        frmConnect.Focus()
    End Sub

    Public Sub correrCompilado()
        Dim applicationDir = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
        Dim programName = Path.GetFileName(Assembly.GetExecutingAssembly().Location)

        ' The server answers with the expected file size as text; any reply containing "error"
        ' skips the update check.
        Dim miActualizacion As String = GetUrlText(My.Settings.UpdateUrl & "?api&filesize=JalnoVan.exe")
        If Not miActualizacion.Contains("error") Then
            Dim lenArchivo As String = FileLen(programName)
            ' Compared as strings, so a reply of "123456" matches a local FileLen of 123456
            ' converted to "123456".
            If miActualizacion <> lenArchivo Then
                MsgBox("Hay una nueva versión del cliente JALVIRO GaleónVDI Workspace, se descargará automaticamente... " & vbNewLine & vbNewLine & vbNewLine & "Info:" & miActualizacion & ":" & lenArchivo, MsgBoxStyle.Information)
                Dim tmpFile As String = ".tmp." & DateTime.Now.Ticks
                Dim actualizacionDescargada As Boolean = getUrlFile(My.Settings.UpdateUrl & "download/JalnoVan.exe", tmpFile)
                If actualizacionDescargada Then
                    ' The running executable is renamed aside to a .tmp name so the download can
                    ' take its name; the .tmp sweep below removes it on a later start.
                    System.IO.File.Move(programName, applicationDir & "\.tmp." & DateTime.Now.Ticks)
                    System.IO.File.Move(tmpFile, programName)
                    MsgBox("Actualización descargada correctamente, reiniciando...", MsgBoxStyle.Information)
                    ' Starts the new copy, then End terminates this process at once.
                    Shell(programName,, False)
                    End
                Else
                    MsgBox("No se pudo obtener la actualización, continuando...", MsgBoxStyle.Exclamation)
                End If
            End If
        End If


        ' Leftover .tmp files mean an update just ran, so the wait gives the old process time to
        ' exit before its files are deleted.
        Dim tmpFiles() As String = Directory.GetFiles(applicationDir, ".tmp*")

        If tmpFiles.Length Then
            System.Threading.Thread.Sleep(3000)
            For Each tmpFile In tmpFiles
                Try
                    System.IO.File.Delete(tmpFile)
                Catch ex As Exception

                End Try
            Next

            ' The dependencies in the install folder are removed after an update so they are
            ' re-extracted below from the new executable's resources.
            If System.IO.File.Exists(runPath & "\AxInterop.MSTSCLib.dll") Then
                Try
                    System.IO.File.Delete(runPath & "\AxInterop.MSTSCLib.dll")
                Catch ex As Exception

                End Try
            End If
            If System.IO.File.Exists(runPath & "\Interop.MSTSCLib.dll") Then
                Try
                    System.IO.File.Delete(runPath & "\Interop.MSTSCLib.dll")
                Catch ex As Exception

                End Try
            End If
            If System.IO.File.Exists(runPath & "\WinMTR.exe") Then
                Try
                    System.IO.File.Delete(runPath & "\WinMTR.exe")
                Catch ex As Exception

                End Try
            End If

        End If

        ' Runs only when started outside the install folder; it installs or refreshes the copy
        ' there, launches it and exits, so correrSingle is reached only from the install folder.
        If applicationDir.ToLower <> runPath.ToLower Then
            If Directory.Exists(runPath) Then

                If Not File.Exists(runPath & "\AxInterop.MSTSCLib.dll") Then
                    copiarArchivo(0, runPath)
                End If
                If Not File.Exists(runPath & "\Interop.MSTSCLib.dll") Then
                    copiarArchivo(1, runPath)
                End If
                If Not File.Exists(runPath & "\WinMTR.exe") Then
                    copiarArchivo(2, runPath)
                End If

                ' A differing file length is taken as a different version and triggers replacing
                ' the installed executable.
                If Not File.Exists(runPath & "\" & programName) OrElse FileLen(programName) <> FileLen(runPath & "\" & programName) Then
                    Try
                        File.Delete(runPath & "\" & programName)
                    Catch ex As Exception
                        ' If deletion fails, the file is renamed with a .tmp prefix, which still
                        ' matches the ".tmp*" sweep in borrarTemporales.
                        File.Move(runPath & "\" & programName, runPath & "\.tmp" & DateTime.Now.Ticks)
                    End Try
                    If Not File.Exists(runPath & "\" & programName) Then
                        File.Copy(applicationDir & "\" & programName, runPath & "\" & programName, True)
                    End If
                End If
            Else
                Directory.CreateDirectory(runPath.Replace("\", "/"))
                copiarArchivo(0, runPath)
                copiarArchivo(1, runPath)
                copiarArchivo(2, runPath)
                File.Copy(applicationDir & "\" & programName, runPath & "\" & programName, True)
            End If
            borrarTemporales()
            Shell(runPath & "\" & programName,, False)
            Application.Exit()
            End
            Return
        End If
        correrSingle()

    End Sub

    ''' <summary>
    ''' num 0, 1 and 2 select the embedded file to extract; any other value returns without writing
    ''' anything.
    ''' </summary>
    Sub copiarArchivo(num, rutaDestino)
        Dim embedded As Stream
        Dim target As FileStream
        Dim archivo = ""
        If num = 0 Then
            archivo = "AxInterop.MSTSCLib.dll"
        ElseIf num = 1 Then
            archivo = "Interop.MSTSCLib.dll"
        ElseIf num = 2 Then
            archivo = "WinMTR.exe"
        Else
            Return
        End If
        embedded = Assembly.GetExecutingAssembly().GetManifestResourceStream("JalnoVan." & archivo)
        ' FileMode.Create overwrites an existing file of the same name.
        target = New FileStream(rutaDestino & "\" & archivo, FileMode.Create)
        embedded.CopyTo(target)
        embedded.Close()
        target.Close()
    End Sub

    'Borra los temporales que dejan la actualización y la instalación en la carpeta del programa.
    Sub borrarTemporales()
        Dim applicationDir = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
        For Each tmpFile In Directory.GetFiles(applicationDir, ".tmp*")
            Try
                ' Failures are ignored, so a file that is still locked stays until a later run can
                ' remove it.
                File.Delete(tmpFile)
            Catch ex As Exception
            End Try
        Next
    End Sub

End Class
