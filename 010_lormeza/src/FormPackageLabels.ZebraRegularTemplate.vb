' Builds the ZPL II definition of a regular package label and returns it as one string for
' download to a Zebra printer. ^DF stores it as the format FLGPKG instead of printing it. Its
' variable parts are ^FN placeholders that a later recall job fills: 1 icon, 2 top-right text, 3
' service banner, 4 return address, 6 destination, 7 barcode data and 8 text under the barcode.
' Only the banner above the barcode is fixed when the string is built, from soptions.
Partial Class FormPackageLabels
    Inherits System.Windows.Forms.Form

    Private Function GetRegularPackageTemplate(ByRef soptions As USSortOptions) As String
        Dim s As String = ""

        s &= Le("^XA") & Environment.NewLine
        ' ^DF must come after ^XA and before every field, so that everything up to ^XZ is stored
        ' as a format rather than printed as a label.
        s &= Le("^DFFLGPKG^FS") & Environment.NewLine
        s &= Le("^CF0") & Environment.NewLine
        s &= "" & Environment.NewLine


        s &= Le("^FX Service icon block ^FS") & Environment.NewLine
        s &= Le("^FO0,0") & Environment.NewLine
        s &= Le("^GB203,206,3^FS") & Environment.NewLine
        s &= Le("^FO30,25") & Environment.NewLine
        s &= Le("^A0N,178,0") & Environment.NewLine
        s &= Le("^FB160,1,,C") & Environment.NewLine
        s &= Le("^FN1^FS") & Environment.NewLine
        s &= "" & Environment.NewLine

        s &= Le("^FX Text Block Top Right^FS") & Environment.NewLine
        s &= Le("^FO406,45") & Environment.NewLine
        s &= Le("^GB326,113,3^FS") & Environment.NewLine
        s &= Le("^FO406,57") & Environment.NewLine
        s &= Le("^A0N,22,0") & Environment.NewLine
        s &= Le("^FB326,4,,C") & Environment.NewLine
        s &= Le("^FN2^FS") & Environment.NewLine
        s &= "" & Environment.NewLine


        s &= Le("^FX Service Banner fontsize:4xh/4^FS") & Environment.NewLine
        s &= Le("^FO0,203") & Environment.NewLine
        ' Two full-width rules at y 203 and 269 frame a band 66 dots high, and the 51-dot banner
        ' text starting at y 215 sits between them.
        s &= Le("^GB812,3,3^FS") & Environment.NewLine
        s &= Le("^FO0,269") & Environment.NewLine
        s &= Le("^GB812,3,3^FS") & Environment.NewLine
        s &= Le("^FO0,215") & Environment.NewLine
        s &= Le("^A0N,51,0") & Environment.NewLine
        s &= Le("^FB812,,,C") & Environment.NewLine
        s &= Le("^FN3^FS") & Environment.NewLine
        s &= "" & Environment.NewLine

        s &= Le("^FX Return Address ^FS") & Environment.NewLine
        s &= Le("^FO30,300") & Environment.NewLine
        s &= Le("^A0N,28,0") & Environment.NewLine
        s &= Le("^FB500,5,,L") & Environment.NewLine
        s &= Le("^FN4^FS") & Environment.NewLine
        s &= "" & Environment.NewLine

        s &= Le("^FX Destination Address ^FS") & Environment.NewLine
        s &= Le("^FO102,515") & Environment.NewLine
        s &= Le("^A0N,34,0") & Environment.NewLine
        s &= Le("^FB700,6,,L") & Environment.NewLine
        ' Field number 5 is not used, so a job filling this format must send the destination as
        ' ^FN6.
        s &= Le("^FN6^FS") & Environment.NewLine
        s &= "" & Environment.NewLine

        s &= Le("^FX BARCODE ^FS") & Environment.NewLine
        s &= Le("^FO0,774") & Environment.NewLine
        s &= Le("^GB812,10,10^FS") & Environment.NewLine
        s &= Le("^FO0,794") & Environment.NewLine
        s &= Le("^A0N,33,0") & Environment.NewLine
        s &= Le("^FB812,,,C") & Environment.NewLine
        ' This banner text is written into the stored format itself, so labels for other sort
        ' options need the template rebuilt and downloaded again.
        s &= Le("^FD") & modIMB.GetIMBServiceTypeBanner(soptions) & Le("^FS") & Environment.NewLine
        s &= "" & Environment.NewLine

        s &= Le("^FO76,860^BY3") & Environment.NewLine

        ' The Code 128 barcode is 152 dots high and prints no interpretation line, so its readable
        ' text comes from ^FN8 below it.
        s &= Le("^BCN,152,N,N,N") & Environment.NewLine ', barcode height
        s &= Le("^FN7^FS") & Environment.NewLine
        s &= "" & Environment.NewLine

        s &= Le("^FO0,1053") & Environment.NewLine
        s &= Le("^A0N,33,0") & Environment.NewLine
        s &= Le("^FB812,,,C") & Environment.NewLine
        s &= Le("^FN8^FS") & Environment.NewLine
        s &= "" & Environment.NewLine

        s &= Le("^FO0,1089") & Environment.NewLine
        s &= Le("^GB812,10,10^FS") & Environment.NewLine
        s &= "" & Environment.NewLine

        s &= Le("^XZ")

        Return s
    End Function

End Class
