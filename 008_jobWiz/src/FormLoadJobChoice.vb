' Chooser of a saved wizard configuration: its one caller (FormStart.CmdLoadFromConfigFile_Click)
' wants the path of a .cfg or "".
Option Strict Off
Option Explicit On
Friend Class FormLoadJobChoice
    Inherits System.Windows.Forms.Form

    Public Function loadJobData(ByVal owner As System.Windows.Forms.IWin32Window) As String
        Using dlg As New OpenFileDialog
            dlg.Filter = Lt("iAddress Config File") & " (*.cfg)|*.cfg"
            dlg.InitialDirectory = modiAddressSave.GetUserOutputPath()
            dlg.CheckFileExists = False
            If dlg.ShowDialog(owner) = DialogResult.OK Then Return dlg.FileName
        End Using
        Return ""
    End Function
End Class
