' Loads a whole file into dataArray and, only if that read succeeds, runs the parsing and UI-setup
' steps in sequence, ends by drawing map 1 and unlocks the form. If the read fails, it shows the
' error and leaves the form locked with only Load enabled.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub ReadFile(ByVal file_name As String)
        Dim fsCb As System.IO.FileStream = Nothing
        Dim brCB As System.IO.BinaryReader
        Try
            fsCb = New System.IO.FileStream(file_name, _
                      IO.FileMode.Open, IO.FileAccess.Read)
            brCB = New System.IO.BinaryReader(fsCb)
            dataArray = brCB.ReadBytes(brCB.BaseStream.Length)
        Catch ex As Exception
            MessageBox.Show(ex.Message, _
             "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Lock everything, then re-enable Load so the user can pick another file.
            LockForm()
            btnLoad.Enabled = True
            If fsCb IsNot Nothing Then fsCb.Close()
            Return
        End Try


        ' Close failures are ignored because the bytes are already in dataArray.
        Try 'Close files
            brCB.Close()
            fsCb.Close()
        Catch ex As Exception
        End Try

        ReadToc(dataArray)
        BuildOffsets()
        PopulateMaps()
        PopulateMOB()
        LoadContextMenu()
        DrawMap(1)
        UnlockForm()
    End Sub

End Class
