''' <summary>
''' The database helpers that FormPackageLabels.CustomsPICAndServiceBlocks.vb imports as lormeza.modDatabaseUtilities.
''' Nothing calls a member of it, so it holds none; it is here so that the import names a module
''' of this part.
''' </summary>
Module modDatabaseUtilities
End Module
