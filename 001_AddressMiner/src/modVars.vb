Friend Module modVars
    ''' <summary>
    ''' A value type: assigning it copies the fields, but array fields still point at the same
    ''' arrays.
    ''' </summary>
    Structure formatSettings
        ' Holds the fomat info for the File Wizard formating processes
        Dim inputFile As AMFile            'structure for holding file record info
        Dim outputFile As AMFile       'structure for holding file record info
        ''' <summary>
        ''' VBFixedArray(1) gives bounds 0 to 1, two elements, but only for file I/O; these stay
        ''' Nothing until Initialize runs.
        ''' </summary>
        <VBFixedArray(1)> Dim fileIn() As String
        <VBFixedArray(1)> Dim fileOut() As String
        Dim isLabel As Boolean                 'Is the file label stock, or sheet stock
        Dim doMerge As Boolean                 'Do we merge or not
        Dim resultFile As String
        Dim killFile As Boolean                    'Kill the results we do not want


        ''' <summary>
        ''' Nothing until assigned, so its length cannot be read before then.
        ''' </summary>
        Dim headerRow() As String              'The header row
        Dim preAddressFields As Short           'How many fields we have before the address is specified.
        Dim postAddressFields As Short           'How many fields we have after the address is specified
        Dim fileType_Renamed As Short

        Public Sub Initialize()
            ReDim fileIn(1)
            ReDim fileOut(1)
        End Sub
    End Structure

    Structure AddressResult
        ' This structure is used for the splitting of a record.
        ' It holds the result set for the formatting(from the split) and the record state
        ' of the formatting. (Fixed, Out of Bounds, Garbage)
        Dim result() As String
        ''' <summary>
        ''' Defaults to 0, which is UNFIXED.
        ''' </summary>
        Dim recordState As Short  ' Holds the state of the record FIXED, UNFIXED
    End Structure
    

    '''''''''''''''' * Please add all other new modVars under here  *''''''''''''''''''''''''''''''

    Public globalTextHeader As Boolean
    Public DEBUG_MODE As Boolean

    Public pbar_Renamed As pBar

    Public job As AutoJob

End Module
