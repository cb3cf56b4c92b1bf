' Builds one fixed-width CASS header record as a string and returns it through
' modStandardUtils.SpaceFix with a length of 600. The record starts from the line returned by
' modPAVECertifcation.GetImportFirstLine. Constant identification text, the CASS version from C
' and today's date are then written into fixed positions with modUSUtilityDB.InsertHeaderField.
' After that, each row of the cassreport table in ImpFile.DbTemp places its data value at
' positions chosen by its description. Option Compare Text makes the Select Case matches on those
' descriptions case-insensitive.
Option Compare Text
Imports iAddress.modSTDRecordSetUtilsADODB
Imports iAddress.modGlobals
Imports vb = Microsoft.VisualBasic
Imports iAddress.modStartUp
Imports ADODB

Module modCASSUtils
    ''' <summary>
    ''' InsertHeaderField is called with the record, a value, a start position and a width, and the
    ''' fields sit end to end: 46 plus 40 gives 86, where the second 40-wide field begins, and 126
    ''' plus 3 gives 129.
    ''' </summary>
    Public Function CreateCASSHeaderRow() As String

        Dim rst As Recordset

        ' Any position that no later call overwrites keeps whatever this starting line holds.
        Dim strRecord As String = modPAVECertifcation.GetImportFirstLine

        modUSUtilityDB.InsertHeaderField(strRecord, Le("Contoso Systems Inc."), 46, 40)
        modUSUtilityDB.InsertHeaderField(strRecord, Le("Contoso Systems Inc."), 86, 40)
        modUSUtilityDB.InsertHeaderField(strRecord, "STD", 126, 3)
        modUSUtilityDB.InsertHeaderField(strRecord, "STD", 129, 3)
        modUSUtilityDB.InsertHeaderField(strRecord, "iAddress", 132, 30)
        modUSUtilityDB.InsertHeaderField(strRecord, C.CASSVersionForCASSHEADER & ".M", 162, 16)
        modUSUtilityDB.InsertHeaderField(strRecord, "iAddress", 178, 30)
        modUSUtilityDB.InsertHeaderField(strRecord, C.CASSVersionForCASSHEADER & ".M", 208, 16)
        modUSUtilityDB.InsertHeaderField(strRecord, "JOHN SAMPLE", 224, 25)
        ' The yyyyMMdd format always yields eight digits, which matches the width of 8 used for
        ' each of these date fields.
        modUSUtilityDB.InsertHeaderField(strRecord, Now.ToString("yyyyMMdd"), 249, 8)
        modUSUtilityDB.InsertHeaderField(strRecord, Now.ToString("yyyyMMdd"), 257, 8)
        modUSUtilityDB.InsertHeaderField(strRecord, Now.ToString("yyyyMMdd"), 265, 8)
        modUSUtilityDB.InsertHeaderField(strRecord, Now.ToString("yyyyMMdd"), 273, 8)
        modUSUtilityDB.InsertHeaderField(strRecord, Now.ToString("yyyyMMdd"), 577, 8)
        modUSUtilityDB.InsertHeaderField(strRecord, "WINDOWS", 586, 12)

        modUSUtilityDB.InsertHeaderField(strRecord, "STD", 598, 3)
        modUSUtilityDB.InsertHeaderField(strRecord, "B00016AE", 313, 25)
        modUSUtilityDB.InsertHeaderField(strRecord, "001", 338, 3)
        modUSUtilityDB.InsertHeaderField(strRecord, "150000", 341, 6)

        ' Each cassreport row pairs a description, which picks the target position, with a data
        ' value, which is the text written there.
        rst = ImpFile.DbTemp.OpenRecordSet("select data, description from cassreport")

        ' EOF and BOF are both true only for an empty result; in that case no summary fields are
        ' written and the record keeps only the fixed values set above.
        If Not (rst.EOF And rst.BOF) Then
            While Not rst.EOF
                ' Rows with a null data value are skipped, so their positions keep their earlier
                ' content.
                If Not IsDBNull(rst.Fields("data").Value) Then
                    ' Descriptions that match no Case are ignored. If two rows share a
                    ' description, the later row overwrites the earlier one at the same position.
                    Select Case FVADODB(rst.Fields("description"))
                        Case "Total Records ZIP+4 Coded"
                            modUSUtilityDB.InsertHeaderField(strRecord, rst.Fields("data").Value, 347, 6)
                        Case "ZIP+4 Valid From Date"
                            ' Slashes are removed before writing, so a ten-character value
                            ' containing two slashes shrinks to the eight characters the field
                            ' allows.
                            modUSUtilityDB.InsertHeaderField(strRecord, Replace(rst.Fields("data").Value, "/", ""), 353, 8)
                            ' The same stripped date is also written to a second position, 281.
                            ' The carrier route and eLot from dates are handled the same way.
                            modUSUtilityDB.InsertHeaderField(strRecord, Replace(rst.Fields("data").Value, "/", ""), 281, 8)
                        Case "ZIP+4 Valid To Date"
                            modUSUtilityDB.InsertHeaderField(strRecord, Replace(rst.Fields("data").Value, "/", ""), 361, 8)
                        Case "Total DPBC Coded"
                            modUSUtilityDB.InsertHeaderField(strRecord, rst.Fields("data").Value, 391, 6)
                        Case "DPBC Valid From Date"
                            ' DPBC and eLot dates are written as stored, without removing slashes.
                            modUSUtilityDB.InsertHeaderField(strRecord, rst.Fields("data").Value, 397, 8)
                        Case "DPBC Valid To Date"
                            modUSUtilityDB.InsertHeaderField(strRecord, rst.Fields("data").Value, 405, 8)
                        Case "Total Records 5-Digit Coded"
                            modUSUtilityDB.InsertHeaderField(strRecord, rst.Fields("data").Value, 413, 6)
                        Case "5-Digit Valid From Date"
                            modUSUtilityDB.InsertHeaderField(strRecord, Replace(rst.Fields("data").Value, "/", ""), 419, 8)
                        Case "5-Digit Valid To Date"
                            modUSUtilityDB.InsertHeaderField(strRecord, Replace(rst.Fields("data").Value, "/", ""), 427, 8)
                        Case "Total Records Carrier Route Coded"
                            modUSUtilityDB.InsertHeaderField(strRecord, rst.Fields("data").Value, 435, 6)
                        Case "Carrier Route Valid From Date"
                            modUSUtilityDB.InsertHeaderField(strRecord, Replace(rst.Fields("data").Value, "/", ""), 441, 8)
                            modUSUtilityDB.InsertHeaderField(strRecord, Replace(rst.Fields("data").Value, "/", ""), 305, 8)
                        Case "Carrier Route Valid To Date"
                            modUSUtilityDB.InsertHeaderField(strRecord, Replace(rst.Fields("data").Value, "/", ""), 449, 8)
                        Case "Total Records eLot Coded"
                            modUSUtilityDB.InsertHeaderField(strRecord, rst.Fields("data").Value, 457, 6)
                        Case "eLot Valid From Date"
                            modUSUtilityDB.InsertHeaderField(strRecord, rst.Fields("data").Value, 463, 8)
                            modUSUtilityDB.InsertHeaderField(strRecord, rst.Fields("data").Value, 297, 8)
                        Case "eLot Valid To Date"
                            modUSUtilityDB.InsertHeaderField(strRecord, rst.Fields("data").Value, 471, 8)
                        Case "Total High-rise Default"
                            ' The positions do not follow the order of the Case blocks: the Exact
                            ' counts sit before the Default counts, at 495 and 507.
                            modUSUtilityDB.InsertHeaderField(strRecord, rst.Fields("data").Value, 501, 6)
                        Case "Total High-rise Exact"
                            modUSUtilityDB.InsertHeaderField(strRecord, rst.Fields("data").Value, 495, 6)
                        Case "Total Rural Route Default"
                            modUSUtilityDB.InsertHeaderField(strRecord, rst.Fields("data").Value, 513, 6)
                        Case "Total Rural Route Exact"
                            modUSUtilityDB.InsertHeaderField(strRecord, rst.Fields("data").Value, 507, 6)
                        Case "Total LACS"
                            modUSUtilityDB.InsertHeaderField(strRecord, rst.Fields("data").Value, 519, 6)
                        Case "Total EWS"
                            modUSUtilityDB.InsertHeaderField(strRecord, rst.Fields("data").Value, 525, 6)
                        Case "Total SUITE"
                            modUSUtilityDB.InsertHeaderField(strRecord, rst.Fields("data").Value, 531, 6)
                    End Select
                End If
                ' Advancing the cursor is what lets the loop reach EOF and end.
                rst.MoveNext()
            End While
        End If
        ' The recordset is closed before the record is returned.
        rst.Close()
        ' The record passes through SpaceFix with a length of 600, the same span that includes the
        ' last header field, which starts at 598 and is 3 wide.
        Return modStandardUtils.SpaceFix(strRecord, 600)
    End Function



End Module
