Option Strict Off
Option Explicit On

''' <summary>
''' The Canadian presort report component that iAddress creates (CASortReports): DoCAReports reads
''' the sort details that CASortDetails.ToXml writes, opens the sorted job file they name (PJFFILE)
''' and writes each label file that the details ask for: container labels from the BAG table,
''' bundle labels from the BUNDLE table and pallet labels from the PALLET table. It raises
''' CurrentStatus while it works and returns "" on success, otherwise the error text.
''' </summary>
Public Class CANLCPRPT

    Public Event CurrentStatus(ByRef title As String, ByRef percent As Double)

    Public Function DoCAReports(ByVal xml As String) As String
        Dim sortDetails As New CASortDetails
        Dim result As String = ""

        If Not sortDetails.LoadXML(xml) Then
            Return "Unable to read the sort details."
        End If
        Try
            Using db As New DBOLE(sortDetails.PJFFile, DBOLE.DatabaseTypeEnum.Accdb, DBOLE.OpenModeEnum.READ, False, "")
                ' The simple machineable labels print from the counts in the details, without rows.
                If Not String.IsNullOrWhiteSpace(sortDetails.ContainerLabelFile) Then
                    SetCurrentStatus("Creating Container Labels", 0)
                    result = CreateContainerLabels(Me, sortDetails, If(sortDetails.MachineableLabelsOnly, New DataTable, db.GetDataTable("SELECT * FROM BAG ORDER BY CONTAIN")))
                End If
                If result = "" AndAlso Not String.IsNullOrWhiteSpace(sortDetails.BundleLabelFile) Then
                    SetCurrentStatus("Creating Bundle labels", 0)
                    result = CreateBundleLabels(Me, sortDetails, db.GetDataTable("SELECT * FROM BUNDLE ORDER BY unique_bundle"))
                End If
                If result = "" AndAlso Not String.IsNullOrWhiteSpace(sortDetails.PalletLabelFile) Then
                    SetCurrentStatus("Creating Pallet Labels", 0)
                    result = CreatePalletLabels(Me, sortDetails, If(sortDetails.MachineableLabelsOnly, New DataTable, db.GetDataTable("SELECT * FROM PALLET ORDER BY MONOPAL")))
                End If
            End Using
        Catch ex As Exception
            FileLog(C.LOG_FILE_CA_LABEL, ex)
            result = ex.Message
        End Try
        SetCurrentStatus("", 100)
        Return result
    End Function

    ''' <summary>The label modules report their progress through this.</summary>
    Friend Sub SetCurrentStatus(ByVal title As String, ByVal percent As Double)
        RaiseEvent CurrentStatus(title, percent)
    End Sub

End Class
