' Asks the user for the number part of an address and builds one address string from that number,
' a unit or box entry, and a street name held in a label. A caller first passes the street name to
' SetStreetName and then calls StartupStreet or StartupPOBox. Each of those sets the captions,
' shows or hides the street-number box, and shows the form modally, so it blocks until the form
' closes. The built text is left in completeAddress for the caller to read afterwards. Option
' Compare Text makes the caption comparison in the OK handler case-insensitive.
Option Compare Text

Friend Class FormSearchGetStreetNumber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The caller reads this after the dialog returns: Load resets it to empty, so it stays empty
    ''' if the window is closed without OK, Cancel or Enter, and Cancel sets it to the Le("CANCEL")
    ''' text.
    ''' </summary>
    Public completeAddress As String

    Dim frm As System.Windows.Forms.Form

    Public Sub StartupStreet(ByRef in_frm As System.Windows.Forms.Form)
        frm = in_frm
        Me.Text = Lt("Enter Street Number/Apt Number")
        lblAptSuitePO.Text = Lt("Apt/Suite")
        lblStreetNumber.Visible = True
        txtStreetNumber.Visible = True
        lblStreetName.Visible = True
        ShowDialog(in_frm)
    End Sub
    Public Sub StartupPOBox(ByRef in_frm As System.Windows.Forms.Form)
        frm = in_frm
        Me.Text = Lt("Enter PO Box Number")
        lblAptSuitePO.Text = Lt("PO Box")
        lblStreetNumber.Visible = False
        txtStreetNumber.Visible = False
        lblStreetName.Visible = True
        ShowDialog(in_frm)
    End Sub
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        completeAddress = Le("CANCEL")
        Close()
    End Sub
    Private Sub CmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        Dim apt As String
        Dim i2 As Integer

        ' Dots, hyphens and hash signs become spaces, and only the text before the first space is
        ' kept for the apartment test. For example, "#4-B" becomes "4 B" and is tested as "4",
        ' while the typed text itself goes into the result unchanged.
        apt = Trim(Replace(Replace(Replace(txtAptPOUnit.Text, ".", " "), "-", " "), "#", " "))
        i2 = InStr(apt, " ")
        If i2 > 0 Then
            Dim suffix As String = Trim(Mid(apt, i2))
            apt = Trim(Strings.Left(apt, i2))
        End If
        If IsApartment(apt) Then
            completeAddress = Trim(txtStreetNumber.Text & Space(1) & lblStreetName.Text & Space(1) & txtAptPOUnit.Text)
        Else
            ' Because of the text compare mode, this matches the PO Box caption regardless of
            ' case, and any other caption is treated as street mode.
            Select Case lblAptSuitePO.Text
                Case Lt("PO Box")
                    completeAddress = Trim(Lt("PO Box") & Space(1) & txtAptPOUnit.Text)

                Case Else
                    If (txtAptPOUnit.Text.Trim.Length > 0) Then
                        ' A non-empty unit is labelled with the Suite caption and has all its
                        ' spaces removed, so "2 B" gives "... Suite 2B".
                        completeAddress = Trim(txtStreetNumber.Text & Space(1) & lblStreetName.Text & Space(1) & Lt("Suite") & Space(1) & Replace(txtAptPOUnit.Text, " ", ""))

                    Else
                        ' This is only reached with a blank unit, so the result is just the number
                        ' and street name.
                        completeAddress = Trim(txtStreetNumber.Text & Space(1) & lblStreetName.Text & Space(1) & txtAptPOUnit.Text)
                    End If

            End Select

        End If

        Close()
    End Sub


    Private Sub FormSearchGetStreetNumber_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        completeAddress = ""
    End Sub
    Public Sub SetStreetName(ByVal streetName As String)
        lblStreetName.Text = streetName
    End Sub

    Private Sub TxtStreetNumber_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtStreetNumber.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Return Then

            ' Pressing Enter here closes the form at once with a plain concatenation, skipping the
            ' apartment, PO Box and suite rules of the OK handler.
            completeAddress = Trim(txtStreetNumber.Text & " " & lblStreetName.Text & " " & txtAptPOUnit.Text)

            Close()
        End If
        ' KeyChar is written back unchanged, and Handled is set only for a null character.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub FormSearchGetStreetNumber_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Call UpdateCaptions(Me)
    End Sub
End Class
