''' <summary>
''' The spreadsheet helpers that FormPackageLabels.CustomsPICAndServiceBlocks.vb imports as lormeza.modSpreadsheetUtilities.
''' Nothing calls a member of it, so it holds none; it is here so that the import names a module
''' of this part.
''' </summary>
Module modSpreadsheetUtilities
End Module
