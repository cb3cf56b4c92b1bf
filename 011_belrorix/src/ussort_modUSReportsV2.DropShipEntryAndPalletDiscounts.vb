' Two private helper classes for the drop-ship and pallet reporting in this module. DropShipEntry
' holds one entry route with its pallet and piece totals and treats two entries as equal when the
' route matches. PalletDiscounts holds one pallet type with a counter for each price category, and
' every counter starts at zero.
Partial Module ussort_modUSReportsV2

    Private Class DropShipEntry
        Public Property EntryLevel As String
        Public Property EntryZip As String
        Public Property DestinationZip As String
        Public Property PalletCount As Integer
        Public Property PieceCount As Integer

        ''' <summary>
        ''' Nothing arguments become empty strings, so each string property is non-null for later
        ''' string work and comparison.
        ''' </summary>
        Public Sub New(entryLevel As String, entryZip As String, destinationZip As String, palletCount As Integer, pieceCount As Integer)
            Me.EntryLevel = If(entryLevel, String.Empty)
            Me.EntryZip = If(entryZip, String.Empty)
            Me.DestinationZip = If(destinationZip, String.Empty)
            Me.PalletCount = palletCount
            Me.PieceCount = pieceCount
        End Sub

        Public Overrides Function Equals(obj As Object) As Boolean
            ' The exact runtime type must match, so a subclass instance never equals a
            ' DropShipEntry.
            If obj Is Nothing OrElse Not Me.GetType() Is obj.GetType() Then
                Return False
            Else
                Dim typedObj As DropShipEntry = CType(obj, DropShipEntry)
                ' Only level and the two ZIPs take part. Two entries on the same route compare
                ' equal even when their pallet or piece counts differ, which lets list searches
                ' find an existing route so its counts can be added to.
                Return Me.EntryLevel = typedObj.EntryLevel AndAlso Me.EntryZip = typedObj.EntryZip AndAlso Me.DestinationZip = typedObj.DestinationZip
            End If
        End Function
    End Class

    Private Class PalletDiscounts
        Public Property PalletType As String
        Public Property Pieces5DG As Integer
        Public Property Pieces3DG As Integer
        Public Property PiecesADC As Integer
        Public Property PiecesWSSauto As Integer
        Public Property PiecesWSSnon As Integer
        Public Property PiecesEDDMauto As Integer
        Public Property PiecesEDDMnon As Integer
        Public Property PiecesHDPlusauto As Integer
        Public Property PiecesHDPlusnon As Integer
        Public Property PiecesHDauto As Integer
        Public Property PiecesHDnon As Integer
        Public Property PiecesCRauto As Integer
        Public Property PiecesCRnon As Integer

        ''' <summary>
        ''' Integer properties already start at 0, so the only real change here is PalletType moving
        ''' from Nothing to an empty string.
        ''' </summary>
        Public Sub New()
            PalletType = String.Empty
            Pieces5DG = 0
            Pieces3DG = 0
            PiecesADC = 0
            PiecesWSSauto = 0
            PiecesWSSnon = 0
            PiecesEDDMauto = 0
            PiecesEDDMnon = 0
            PiecesHDPlusauto = 0
            PiecesHDPlusnon = 0
            PiecesHDauto = 0
            PiecesHDnon = 0
            PiecesCRauto = 0
            PiecesCRnon = 0
        End Sub
    End Class

End Module
