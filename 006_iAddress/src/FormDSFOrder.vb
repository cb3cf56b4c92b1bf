' Runs a purchase form for walk sequence transaction packages, with nine option buttons, each
' paired with a count label and a price label. Submit first shows a terms box, then ProcessSubmit
' checks the form with verifyForm and finds the chosen index with GetOptionSelected. It uses that
' index to read the matching labels and asks for a second confirmation. It then posts the order
' and closes the form when the server reply matches SUCCESS. The three index lookups must agree,
' because the same index picks the button, the count and the price.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Net
Imports System.Windows.Forms

Friend Class FormDSFOrder
	Inherits System.Windows.Forms.Form

    Private Sub CmdCancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdCancel.Click
		Me.Close()

    End Sub

    ''' <summary>
    ''' Only a Yes to the terms box leads to ProcessSubmit; both buttons stay disabled while it
    ''' runs, so the order cannot be sent twice or the form closed mid-request.
    ''' </summary>
    Private Sub CmdSubmit_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdSubmit.Click

        If MsgBoxResult.Yes = Msgbox("Important!" & Environment.NewLine & "· Refunds are not provided for lists run multiple times." & Environment.NewLine & "· Transactions are valid for 2 years from purchase date." & Environment.NewLine & "· Transactions are non-refundable once purchased." & Environment.NewLine & "Please click ""Yes"" to agree to these terms and continue with your purchase.", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Purchase Confirmation") Then
            'turn Submit off to prevent duplicate charges. use Cancel in form close
            cmdSubmit.Enabled = False

            'turn CANCEL off because it can take a while
            cmdCancel.Enabled = False

            ' ProcessSubmit returns True only after a SUCCESS reply; on any other outcome both
            ' buttons are re-enabled so the user can correct the fields and try again.
            If ProcessSubmit() Then
                Close()
            Else
                'do not close form
                cmdCancel.Enabled = True
                cmdSubmit.Enabled = True
            End If
        End If
    End Sub

    ' returns success
    Private Function ProcessSubmit() As Boolean
        ' Every early exit returns False, because ret starts False and is set True only on a
        ' SUCCESS reply.
        Dim transactionCount As Object
        Dim selectedOption As Short
        Dim ret As Boolean
        ret = False

        ' Exit Function here returns the function's default value, False, the same as ret.
        If verifyForm() = False Then
            Exit Function
        End If

        ' verifyForm has already rejected -1, so the index is 0 to 8 and the label lookups below
        ' return real labels rather than Nothing.
        selectedOption = CShort(GetOptionSelected())

        Dim strOrder As String
        Dim buySetConfirm As MsgBoxResult
        buySetConfirm = MsgBoxResult.No
        ' The confirmation text is built from the chosen count and price labels, so the user
        ' agrees to what the form shows; the same text is also sent to the server in the payload.
        strOrder = Lt("You are about to purchase") & " " & LblNumberOfTransaction(selectedOption).Text & " " & _
            Lt("Walk sequence transactions.") & Environment.NewLine & _
            Lt("The cost is") & " " & LblPrice(selectedOption).Text & " " & Lt("plus applicable taxes.") & Environment.NewLine & Environment.NewLine & _
            Lt("By clicking CONFIRM, you authorize Brightpath Mapping Inc. to bill you for the above charges.") & Environment.NewLine & Environment.NewLine & _
            Lt("Please click to confirm this purchase.")
        Using f As New FormMsgBox2
            buySetConfirm = f.DisplayConfirmMsgBox(Lt("Confirm Order"), strOrder)
        End Using

        ' Only a No answer stops the order; any other result continues.
        If buySetConfirm = MsgBoxResult.No Then
            MsgBox(Lt("Order was NOT submitted"), , "iAddress™")
            Return ret
        End If


        ' Thousands separators are stripped, so a label reading "1,000" is sent as num=1000.
        transactionCount = Replace(LblNumberOfTransaction(selectedOption).Text, ",", "")

        ' Form fields are joined with <BR> separators and later URL-encoded into the info
        ' parameter.
        Dim sbPayload As String = Le("Ordered By:") & txtOrderedBy.Text & "<BR>" & Le("Email :") & txtEmailReceipt.Text & "<BR>" & Le("PO :") & txtPONumber.Text & "<BR>" & Le("Phone Number :") & txtPhonenNumber.Text & "<BR>"
        sbPayload = sbPayload & "<BR>User Comment:<BR>" & txtComments.Text & "<BR><BR><BR>Message they clicked YES to:<BR>" & strOrder

        Dim returnString As String
        returnString = ""
        Dim postData As String = "app=" & "iaddress" & "&product=" & "DSF2" & "&" & GetUserPasswordScode() & "&num=" & transactionCount & "&info=" & URLEncode(sbPayload)
        Cursor = Cursors.WaitCursor
        Using webclient = New WebClientEx()
            ' The request parameters are the result of GetUserPasswordScodeArray plus app,
            ' product, num and info.
            webclient.AddParameters(GetUserPasswordScodeArray(), "app=" + "iaddress",
            "product=" + "DSF2", "num=" & transactionCount, ("info=" + URLEncode(sbPayload)))
            returnString = webclient.Post(C.SERVER_SASWL_URL(), Le("SelfOrder"), webclient.GetParameters, False)
        End Using

        Cursor = Cursors.Default

        ' Under Option Compare Text this test ignores case, so "success" also counts; any other
        ' reply, including an empty one, is reported as a failure and logged.
        If "SUCCESS" = returnString Then
            ret = True
            MsgBox(Lt("Walk sequence order processed successfully."), , "iAddress™")
            Close()
            Return ret
        End If

        MsgBox(Lt("Processing order failed."), , "iAddress™")
        LogIt(Lt("DSFOrder submit. Error=") & returnString, 0, False)

        Return ret
    End Function

    ''' <summary>
    ''' Maps index 0 to 8 to its price label; any other index gives Nothing. Price label n must
    ''' describe the same package as count label n and option button n.
    ''' </summary>
    Private Function LblPrice(ByVal optionSelected As Short)
		'this need to be synced with the server
        Select Case optionSelected
            Case 0
                LblPrice = _lblPrice_0
            Case 1
                LblPrice = _lblPrice_1
            Case 2
                LblPrice = _lblPrice_2
            Case 3
                LblPrice = _lblPrice_3
            Case 4
                LblPrice = _lblPrice_4
            Case 5
                LblPrice = _lblPrice_5
            Case 6
                LblPrice = _lblPrice_6
            Case 7
                LblPrice = _lblPrice_7
            Case 8
                LblPrice = _lblPrice_8
            Case Else
                LblPrice = Nothing
        End Select
	End Function
	''' <summary>
	''' Maps index 0 to 8 to its transaction count label, or Nothing for other indexes; it follows
	''' the same index order as LblPrice.
	''' </summary>
	Private Function LblNumberOfTransaction(ByVal optionSelected As Short)
		'this need to be synced with the server
        Select Case optionSelected
            Case 0
                LblNumberOfTransaction = _lblNumberOfTransaction_0
            Case 1
                LblNumberOfTransaction = _lblNumberOfTransaction_1
            Case 2
                LblNumberOfTransaction = _lblNumberOfTransaction_2
            Case 3
                LblNumberOfTransaction = _lblNumberOfTransaction_3
            Case 4
                LblNumberOfTransaction = _lblNumberOfTransaction_4
            Case 5
                LblNumberOfTransaction = _lblNumberOfTransaction_5
            Case 6
                LblNumberOfTransaction = _lblNumberOfTransaction_6
            Case 7
                LblNumberOfTransaction = _lblNumberOfTransaction_7
            Case 8
                LblNumberOfTransaction = _lblNumberOfTransaction_8
            Case Else
                LblNumberOfTransaction = Nothing
        End Select
	End Function

	''' <summary>
	''' Checks all nine option buttons and returns -1 when none is checked; because the loop keeps
	''' overwriting, the highest checked index would win.
	''' </summary>
	Private Function GetOptionSelected()
		Dim GetOptionSelectedRet As Object
		Dim i As Object
		
		GetOptionSelectedRet = -1
		
		For i = 0 To 8
			If True = optSelection(i).Checked Then
				GetOptionSelectedRet = i
			End If
		Next i
		
		Return GetOptionSelectedRet
	End Function
	''' <summary>
	''' Returns the option button for index 0 to 8 and Nothing for any other index;
	''' GetOptionSelected only passes 0 to 8.
	''' </summary>
	Private Function optSelection(ByVal i As Object)
        Select Case i
            Case 0
                optSelection = _optSelection_0
            Case 1
                optSelection = _optSelection_1
            Case 2
                optSelection = _optSelection_2
            Case 3
                optSelection = _optSelection_3
            Case 4
                optSelection = _optSelection_4
            Case 5
                optSelection = _optSelection_5
            Case 6
                optSelection = _optSelection_6
            Case 7
                optSelection = _optSelection_7
            Case 8
                optSelection = _optSelection_8
            Case Else
                optSelection = Nothing
        End Select
    End Function
	
	''' <summary>
	''' Stops at the first failing rule, shows a message and returns False. Only the option choice
	''' and a non-empty Ordered By field are required; email, PO and phone are not checked.
	''' </summary>
	Private Function verifyForm() As Boolean
		
		Dim optionSelected As Short
        verifyForm = False

		
		optionSelected = CShort(GetOptionSelected())
		
		
		If optionSelected = -1 Then 
			MsgBox(Lt("Please select the number of transactions."), MsgBoxStyle.OkOnly, "iAddress™")
		ElseIf txtOrderedBy.Text = "" Then 
			MsgBox(Lt("ORDER BY must be specified."), MsgBoxStyle.OkOnly, "iAddress™")
			txtOrderedBy.Focus()
		Else
            verifyForm = True
		End If
		
	End Function

	
	''' <summary>
	''' UpdateCaptions is given the whole form once at load, before the user can interact with it.
	''' </summary>
	Private Sub FormDSFOrder_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
		UpdateCaptions(Me)
	End Sub

End Class
