''' <summary>
''' Holds the display settings for one column: a caption, a width, a visibility flag and a separate
''' set flag, each behind a getter and setter pair. The setters take ByRef parameters but only copy
''' the value into the field, so the caller's variable is never changed.
''' </summary>
Friend Class ColumnInformation
   Private caption As String
   Private width As Double
   Private colSet As Boolean
   Private visible As Boolean

   Public Function IsVisible() As Boolean
      Return visible
   End Function
   Public Sub SetVisible(ByRef value As Boolean)
      visible = value
   End Sub

   Public Function GetCaption() As String
      Return caption
   End Function
   Public Sub SetCaption(ByRef value As String)
      caption = value
   End Sub

   Public Function GetWidth() As Double
      Return width
   End Function
   Public Sub SetWidth(ByRef value As Double)
      width = value
   End Sub

   Public Function IsSet() As Boolean
      Return colSet
   End Function
   Public Sub SetCol(ByRef value As Boolean)
      colSet = value
   End Sub
End Class
