Public Class CustomToolStripMenuItem
    Inherits System.Windows.Forms.ToolStripMenuItem

    Private CustomEnable As Boolean = True
    Private Property OriginalForeColor As Color = Color.Empty
    ''' <summary>
    ''' Enabled always reads True and keeps the base item enabled. The requested state lives in
    ''' CustomEnable, which only changes the look and which events pass through.
    ''' </summary>
    Public Overrides Property Enabled As Boolean
        Get
            Return True
        End Get
        Set(value As Boolean)
            MyBase.Enabled = True
            CustomEnable = value
            DoCustomEnableText()
        End Set
    End Property

    Public Overrides Property Font As System.Drawing.Font
        Get
            Return MyBase.Font
        End Get
        Set(value As System.Drawing.Font)
            MyBase.Font = value
            DoCustomEnableText()
        End Set
    End Property

    Public Overrides Property ForeColor As System.Drawing.Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(value As System.Drawing.Color)
            MyBase.ForeColor = value
            ' Only the first non-empty colour is kept for restoring. While disabled, the grey set
            ' below overwrites the value just assigned.
            If OriginalForeColor = Color.Empty Then OriginalForeColor = value
            DoCustomEnableText()
        End Set
    End Property

    Private Sub DoCustomEnableText()
        If CustomEnable Then
            If OriginalForeColor <> Color.Empty Then MyBase.ForeColor = OriginalForeColor
            ' Re-enabling resets the style to Regular, which drops any bold or other style the
            ' font had.
            MyBase.Font = New Font(Me.Font, FontStyle.Regular)
        Else
            MyBase.ForeColor = Color.FromArgb(CType(CType(173, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(174, Byte), Integer))
            MyBase.Font = New Font(Me.Font, FontStyle.Italic)
        End If
    End Sub

    ''' <summary>
    ''' While disabled, clicks and mouse events stop here, so handlers attached to the item never
    ''' run.
    ''' </summary>
    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        If CustomEnable Then MyBase.OnClick(e)
    End Sub
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        If CustomEnable Then MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseHover(ByVal e As EventArgs)
        If CustomEnable Then MyBase.OnMouseHover(e)
    End Sub
    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        If CustomEnable Then MyBase.OnMouseEnter(e)
    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        If CustomEnable Then MyBase.OnMouseLeave(e)
    End Sub
    Protected Overrides Sub OnMouseMove(ByVal mea As MouseEventArgs)
        If CustomEnable Then MyBase.OnMouseMove(mea)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        If CustomEnable Then MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
        If CustomEnable Then MyBase.OnDoubleClick(e)
    End Sub

End Class
