' Runs a modal order form on which the user picks a transaction quantity on one of four product
' tabs, fills in order details, confirms the price and posts the order to a server. OpenOrderForm
' must be called first: it selects the starting tab, fills the four shared INFO_ lists with label
' text and radio buttons, then shows the dialog. Submitting finds the checked row on the current
' tab, validates it, asks for confirmation and posts the parameters. The form closes only when the
' reply equals "SUCCESS". Option Compare Text makes that comparison case-insensitive.
Option Compare Text

Imports System.Collections.Generic
Imports System.Windows.Forms

Partial Friend Class FormSelfOrder
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' These WithEvents controls back the international correction rows built in OpenOrderForm, where
  ''' each info label is paired with the price label and radio button of the same index.
  ''' </summary>
  Public WithEvents optIntCorr1 As System.Windows.Forms.RadioButton
  Public WithEvents lblIntCorrInfo3 As System.Windows.Forms.Label
  Public WithEvents lblIntCorrInfo4 As System.Windows.Forms.Label
  Public WithEvents lblIntCorrPrice7 As System.Windows.Forms.Label
  Public WithEvents lblIntCorrPrice6 As System.Windows.Forms.Label
  Public WithEvents lblIntCorrInfo5 As System.Windows.Forms.Label
  Public WithEvents lblIntCorrPrice5 As System.Windows.Forms.Label
  Public WithEvents lblIntCorrInfo6 As System.Windows.Forms.Label
  Public WithEvents lblIntCorrPrice4 As System.Windows.Forms.Label
  Public WithEvents lblIntCorrInfo7 As System.Windows.Forms.Label
  Public WithEvents lblIntCorrPrice3 As System.Windows.Forms.Label
  Public WithEvents lblIntCorrPrice1 As System.Windows.Forms.Label
  Public WithEvents lblIntCorrPrice2 As System.Windows.Forms.Label
  Public WithEvents lblIntCorrPrice0 As System.Windows.Forms.Label

  ''' <summary>
  ''' One selectable quantity row, holding the transaction count text, its price text and the radio
  ''' button that selects it. Because strings are immutable, the stored texts stay as they were when
  ''' the row was built, even if the labels change later.
  ''' </summary>
  Private Class OrderInfo
    Public Property Transactions As String
    Public Property Price As String
    Public Property OptBtn As RadioButton
    
    Public Sub New(ByRef transactions As String, ByRef price As String, ByRef optBtn As RadioButton)
      Me.Transactions = transactions
      Me.Price = price
      Me.OptBtn = optBtn
    End Sub
  End Class
  
  ''' <summary>
  ''' startTab must be one of the TAB_ indexes that ProcessSubmit and GetOptionSelected recognise;
  ''' any other tab makes submit do nothing. The rows are appended to the INFO_ lists with AddRange,
  ''' and the label text is read before ShowDialog raises Load.
  ''' </summary>
  Public Sub OpenOrderForm(ByRef parent As Form, ByVal startTab As Integer)
    tabOrderForms.SelectedIndex = startTab
    
    With INFO_NCOA
      .AddRange( _
        New OrderInfo() { _
          New OrderInfo(lblNCOAInfo0.Text, lblNCOAprice0.Text, optNCOA0), _
          New OrderInfo(lblNCOAInfo1.Text, lblNCOAprice1.Text, optNCOA1), _
          New OrderInfo(lblNCOAInfo2.Text, lblNCOAprice2.Text, optNCOA2), _
          New OrderInfo(lblNCOAInfo3.Text, lblNCOAprice3.Text, optNCOA3), _
          New OrderInfo(lblNCOAInfo4.Text, lblNCOAprice4.Text, optNCOA4), _
          New OrderInfo(lblNCOAInfo5.Text, lblNCOAprice5.Text, optNCOA5), _
          New OrderInfo(lblNCOAInfo6.Text, lblNCOAprice6.Text, optNCOA6), _
          New OrderInfo(lblNCOAInfo7.Text, lblNCOAprice7.Text, optNCOA7), _
          New OrderInfo(lblNCOAInfo8.Text, lblNCOAprice8.Text, optNCOA8) _
        })
    End With
    
    With INFO_EMAIL
      .AddRange( _
        New OrderInfo() { _
          New OrderInfo(lblEmailInfo0.Text, lblEmailPrice0.Text, optEmail0), _
          New OrderInfo(lblEmailInfo1.Text, lblEmailPrice1.Text, optEmail1), _
          New OrderInfo(lblEmailInfo2.Text, lblEmailPrice2.Text, optEmail2), _
          New OrderInfo(lblEmailInfo3.Text, lblEmailPrice3.Text, optEmail3), _
          New OrderInfo(lblEmailInfo4.Text, lblEmailPrice4.Text, optEmail4), _
          New OrderInfo(lblEmailInfo5.Text, lblEmailPrice5.Text, optEmail5), _
          New OrderInfo(lblEmailInfo6.Text, lblEmailPrice6.Text, optEmail6), _
          New OrderInfo(lblEmailInfo7.Text, lblEmailPrice7.Text, optEmail7) _
        })
    End With
    
    With INFO_PHONE
      .AddRange( _
        New OrderInfo() { _
          New OrderInfo(lblPhoneInfo0.Text, lblPhonePrice0.Text, optPhone0), _
          New OrderInfo(lblPhoneInfo1.Text, lblPhonePrice1.Text, optPhone1), _
          New OrderInfo(lblPhoneInfo2.Text, lblPhonePrice2.Text, optPhone2), _
          New OrderInfo(lblPhoneInfo3.Text, lblPhonePrice3.Text, optPhone3), _
          New OrderInfo(lblPhoneInfo4.Text, lblPhonePrice4.Text, optPhone4), _
          New OrderInfo(lblPhoneInfo5.Text, lblPhonePrice5.Text, optPhone5), _
          New OrderInfo(lblPhoneInfo6.Text, lblPhonePrice6.Text, optPhone6), _
          New OrderInfo(lblPhoneInfo7.Text, lblPhonePrice7.Text, optPhone7) _
        })
    End With
    
    With INFO_INTERNATIONALCORRECTION
      .AddRange( _
        New OrderInfo() { _
          New OrderInfo(lblIntCorrInfo0.Text, lblIntCorrPrice0.Text, optIntCorr0), _
          New OrderInfo(lblIntCorrInfo1.Text, lblIntCorrPrice1.Text, optIntCorr1), _
          New OrderInfo(lblIntCorrInfo2.Text, lblIntCorrPrice2.Text, optIntCorr2), _
          New OrderInfo(lblIntCorrInfo3.Text, lblIntCorrPrice3.Text, optIntCorr3), _
          New OrderInfo(lblIntCorrInfo4.Text, lblIntCorrPrice4.Text, optIntCorr4), _
          New OrderInfo(lblIntCorrInfo5.Text, lblIntCorrPrice5.Text, optIntCorr5), _
          New OrderInfo(lblIntCorrInfo6.Text, lblIntCorrPrice6.Text, optIntCorr6), _
          New OrderInfo(lblIntCorrInfo7.Text, lblIntCorrPrice7.Text, optIntCorr7) _
        })
    End With
    
    
    ' Blocks until the form closes, which happens through Cancel or a successful submit.
    ShowDialog(parent)
  End Sub
  
  Private Sub CmdCancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdCancel.Click
  	Close()
  End Sub
  
  ''' <summary>
  ''' Both buttons are disabled while the blocking confirmation and post run, so a second click
  ''' cannot start a second order. Finally re-enables them whether the submit fails, returns early
  ''' or throws.
  ''' </summary>
  Private Sub CmdSubmit_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdSubmit.Click
    Try
      cmdSubmit.Enabled = False
      cmdCancel.Enabled = False
      
      ' A False result keeps the form open with every field intact, so the user can correct the
      ' input and retry.
      If Not ProcessSubmit() Then
        Return
      End If
      
      Close()
      
    Finally
      cmdCancel.Enabled = True
      cmdSubmit.Enabled = True
    End Try
  End Sub
  
  Private Function ProcessSubmit() As Boolean
    ' This is Nothing when no radio button on the current tab is checked; VerifyForm reports that
    ' case before the row is used.
    Dim infoSelected As OrderInfo = GetOptionSelected(tabOrderForms.SelectedIndex)
    
    If Not VerifyForm(infoSelected) Then
      Return False
    End If
    
    Dim productcode As String
    Dim productText As String
    
    Select Case tabOrderForms.SelectedIndex
      Case TAB_NCOA
        productcode = Le("NCOA")
        productText = Lt("NCOA")
      Case TAB_EMAIL
        productcode = Le("EMAIL")
        productText = Lt("email validation")
      Case TAB_TELEPHONE
        productcode = Le("PHONE")
        productText = Lt("telephone number validation")
      Case TAB_INTERNATIONCORRECTION
        productcode = Le("INTCORR")
        productText = Lt("international correction")
      ' A tab outside the four products returns False without any message.
      Case Else
        Return False
    End Select
    
    ' For example, a row with "10,000" and "$99" on the NCOA tab reads "You are about to purchase
    ' 10,000 NCOA transactions. The cost is $99 plus applicable taxes." The same text is also
    ' posted as the message parameter.
    Dim strmessage As String = _
      Lt("You are about to purchase") + Space(1) + _
      infoSelected.Transactions + Space(1) + _
      productText + Space(1) + _
      Lt("transactions.") + Environment.NewLine + _
      Lt("The cost is") + Space(1) + _
      infoSelected.Price + Space(1) + _
      Lt("plus applicable taxes.") + Environment.NewLine + Environment.NewLine + _
      Lt("By clicking CONFIRM, you authorize Contoso Corp. to bill you for the above charges.") + Environment.NewLine + Environment.NewLine + _
      Lt("Please click to confirm this purchase.")

    ' Confirm if the user really wants to purchase this
    Using frmMsgBox As New FormMsgBox2()
      ' Declining shows a notice and returns False, so no request is sent and the form stays open.
      If frmMsgBox.DisplayConfirmMsgBox(Lt("Confirm Order"), strmessage) = MsgBoxResult.No Then
        MsgBox(Lt("Order was NOT submitted"), MsgBoxStyle.OkOnly, "iAddress™")
        Return False
      End If
    End Using
    
    Cursor = Cursors.WaitCursor

    Dim Res As String
    Using webClient As New WebClientEx()
      ' The count is sent with its commas removed, so "10,000" becomes num=10000. The product code
      ' and count are not URL-encoded, but every free-text field is.
      webClient.AddParameters(GetUserPasswordScodeArray(), New String() { _
        "app=iaddress", _
        "product=" + productCode, _
        "num=" + Replace(infoSelected.Transactions, ",", ""), _
        "orderedBy=" + URLEncode(txtOrderedBy.Text), _
        "email=" + URLEncode(txtEmailReceipt.Text), _
        "poNumber=" + URLEncode(txtPONumber.Text), _
        "phoneNumber=" + URLEncode(txtPhonenNumber.Text), _
        "userComment=" + URLEncode(txtComments.Text), _
        "message=" + URLEncode(strmessage) _
      })
      
      Res = webClient.Post( _
        C.SERVER_SASWL_URL(), _
        Le("SelfOrder"), _
        webClient.GetParameters(), _
        False _
      )
    End Using
    
    Cursor = Cursors.Default
    
    ' Any other reply, including an empty one, counts as failure. The raw reply is logged so the
    ' server's error text is kept.
    If "SUCCESS" = Res Then
      MsgBox(Lt("Order processed successfully."), MsgBoxStyle.OkOnly, "iAddress™")
      Return True
    Else
      MsgBox(Lt("Processing order failed."), MsgBoxStyle.OkOnly, "iAddress™")
      LogIt(Lt("Order submit. Error=") & Res, 0, False)
      Return False
    End If
  End Function
  
  ''' <summary>
  ''' Searches only the list for the given tab and returns the first row whose radio button is
  ''' checked. It returns Nothing when none is checked or the tab index matches no product.
  ''' </summary>
  Private Function GetOptionSelected(ByVal pageSelected As Integer) As OrderInfo
    Select Case pageSelected
      Case TAB_NCOA
        For Each info As OrderInfo In INFO_NCOA
          If info.OptBtn.Checked Then
            Return info
          End If
        Next
      Case TAB_EMAIL
        For Each info As OrderInfo In INFO_EMAIL
          If info.OptBtn.Checked Then
            Return info
          End If
        Next
      Case TAB_TELEPHONE
        For Each info As OrderInfo In INFO_PHONE
          If info.OptBtn.Checked Then
            Return info
          End If
        Next
      Case TAB_INTERNATIONCORRECTION
        For Each info As OrderInfo In INFO_INTERNATIONALCORRECTION
          If info.OptBtn.Checked Then
            Return info
          End If
        Next
    End Select

    Return Nothing
  End Function
  
  ''' <summary>
  ''' The selection is checked before the Ordered By field, so at most one message appears. A blank
  ''' or whitespace-only name is rejected and that field receives focus.
  ''' </summary>
  Private Function VerifyForm(ByRef infoSelected As OrderInfo) As Boolean
    If infoSelected Is Nothing Then
      MsgBox(Lt("Please select the number of transactions."), MsgBoxStyle.OkOnly, "iAddress™")
      Return False
    End If
    
    If String.IsNullOrWhiteSpace(txtOrderedBy.Text) Then
      MsgBox(Lt("ORDER BY must be specified."), MsgBoxStyle.OkOnly, "iAddress™")
      txtOrderedBy.Focus()
      Return False
    End If
    
    Return True
  End Function
  
  ''' <summary>
  ''' Load is raised by ShowDialog, after OpenOrderForm has already read the label texts into the
  ''' INFO_ lists.
  ''' </summary>
  Private Sub FormNCOAOrder2_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
    UpdateCaptions(Me)
  End Sub
End Class
