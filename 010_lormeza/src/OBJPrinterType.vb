''' <summary>
''' The objType values that OBJPrinter's Constructor takes (its PICTURE_PRINTER and GRAPHICS_PRINTER
''' constants), and the VB6 printer scale modes that SetScaleMode takes.
''' </summary>
Public Enum OBJPrinterType As Short
    PTPictureBox = 3
    graphic = 6
End Enum

Public Enum PrinterScaleModes As Short
    vbPPInches = 5
End Enum
