Module HasRegistered
    Public Function HasUserRegistered() As Boolean


        Try

            ' Return True if the user has registered at least once, false if not
            Dim ini As WriteReadKey.IniFile
            ini = New WriteReadKey.IniFile(Form1.InstallDirIS & "Settings.ini")
            Dim hoststr As String = ini.GetString("UserReg", "UserReg", "False")
            If hoststr = "False" Then
                Return False
            Else
                Return True
            End If

        Catch
            Return False
        End Try


    End Function

    Public Sub UserHasReg()
        Try
            Dim ini As WriteReadKey.IniFile
            ini = New WriteReadKey.IniFile(Form1.InstallDirIS & "Settings.ini")
            ini.WriteString("UserReg", "UserReg", "True")
        Catch
        End Try
    End Sub

    Public Function AreWePerm() As Boolean

        AttribMOD.SetAttribNormal(Application.StartupPath & "\sys.dat")

        Dim ini As WriteReadKey.IniFile
        ini = New WriteReadKey.IniFile(Application.StartupPath & "\sys.dat")

        Dim hoststr As String = UCase(ini.GetString("KeyString", "KeyKey", ""))

        AttribMOD.SetAttribHiddenSystem(Application.StartupPath & "\sys.dat")

        If hoststr = "PERM" Then
            Return True
        Else
            Return False
        End If

    End Function


End Module
