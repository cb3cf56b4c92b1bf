''' <summary>
''' A menu item that keeps its Windows Forms enabled state on but tracks its own enabled flag. When
''' that flag is false, it draws its text grey and italic and drops click and mouse events by not
''' passing them to the base handlers. Setting Enabled, Font or ForeColor records the value and then
''' calls DoCustomEnableText to reapply the look. Enabled always reads True, so callers cannot read
''' back the flag they set.
''' </summary>
Public Class CustomToolStripMenuItem
    Inherits System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' The real enabled state, which starts True so the item behaves normally until Enabled is set
    ''' to False.
    ''' </summary>
    Private CustomEnable As Boolean = True
    ''' <summary>
    ''' Color.Empty means no colour has been assigned yet, so re-enabling leaves the current fore
    ''' colour as it is.
    ''' </summary>
    Private Property OriginalForeColor As Color = Color.Empty
    Private Property OriginalFontStyle As FontStyle = FontStyle.Regular
    Public Overrides Property Enabled As Boolean
        Get
            Return True
        End Get
        Set(value As Boolean)
            ' The base item stays enabled, so the disabled state is shown only by the colour, font
            ' and event filtering in this class.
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
            ' A Nothing font falls back to Regular as the style to restore.
            OriginalFontStyle = If(value Is Nothing, FontStyle.Regular, value.Style)
            DoCustomEnableText()
        End Set
    End Property

    Public Overrides Property ForeColor As System.Drawing.Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(value As System.Drawing.Color)
            MyBase.ForeColor = value
            ' The last colour assigned is kept for restoring. While disabled, the grey set
            ' below overwrites the value just assigned.
            OriginalForeColor = value
            DoCustomEnableText()
        End Set
    End Property

    Private Sub DoCustomEnableText()
        If CustomEnable Then
            If OriginalForeColor <> Color.Empty Then MyBase.ForeColor = OriginalForeColor
            ' Re-enabling restores the style of the last font assigned.
            MyBase.Font = New Font(Me.Font, OriginalFontStyle)
        Else
            MyBase.ForeColor = Color.FromArgb(CType(CType(173, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(174, Byte), Integer))
            ' Writing MyBase.Font skips the overridden setter, so OriginalFontStyle keeps the
            ' pre-italic style.
            MyBase.Font = New Font(Me.Font, FontStyle.Italic)
        End If
    End Sub

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        ' This and each event override below pass the event on only while CustomEnable is True.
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
