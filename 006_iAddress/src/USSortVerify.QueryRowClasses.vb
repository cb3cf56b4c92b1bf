' Declares property-only row types nested in the USSortVerify module, each grouping pallet, tray,
' bundle, ZIP and count values into one object. None has methods, constructors or validation, so
' whatever code in the module fills them decides their contents. Unset Integer properties read as
' 0 and unset String properties as Nothing. Because they are Private nested classes, only code
' inside the module's partial parts can use them.
Imports System.Data.SqlClient
Imports System.Runtime.ConstrainedExecution
Imports System.Security.Policy
Imports System.Web.UI.WebControls

Imports System.Reflection
Imports belrorix
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing


Partial Module USSortVerify


#Region "Classes"
    Partial Private Class PieceDestDiff
        ''' <summary>
        ''' PieceDestDiff is declared Partial, so other parts of the module may add members beyond
        ''' these four.
        ''' </summary>
        Property PalletID As Integer
        Property OrderReport As Integer
        Property BundlePartNum As Integer
        Property Count As Integer
    End Class
    ''' <summary>
    ''' Despite its name, OELComparer holds no comparison logic. It only stores the AOEL and BOEL
    ''' strings next to the sort, pallet, tray and bundle position.
    ''' </summary>
    Private Class OELComparer
        Property SortType As Integer
        Property BundleSortNumber As Integer
        Property Pallet As Integer
        Property TrayNum As Integer
        Property BundleNum As Integer
        Property RateCode As String
        Property AOEL As String
        Property ListOrder As Integer

        Property BOEL As String
        Property CR As String
        Property BunType As String
        Property PkgDest As String
        Property RateLevel As String

        Property PresortPieces As Integer
    End Class
    ''' <summary>
    ''' Pairs a pallet, tray and bundle position with one integer count and two string descriptors.
    ''' </summary>
    Private Class VTIOverflowCounts
        Property PalletID As Integer
        Property TrayNum As Integer
        Property BundleNum As Integer
        Property OverflowCount As Integer
        Property BundleDest As String
        Property BunType As String
    End Class
    Private Class VTIFirmCounts
        Property BundleSortNumber As Integer
        Property PalletID As Integer
        Property TrayNum As Integer
        Property FirmBundleTotal As Integer
        Property FirmTotal As Integer
    End Class
    ''' <summary>
    ''' This is the widest row type. Its FirmBundleTotal, FirmTotal, PalletID and TrayNum match
    ''' VTIFirmCounts in both name and type, so those values can be assigned across directly.
    ''' </summary>
    Private Class VTIMainTrayQuery
        Property MaxRate_Code As String
        Property MinRate_Code As String
        Property TrayThickness As Integer
        Property SortNumber As Integer
        Property SortType As Integer
        Property TrayNum As Integer
        Property T1 As String
        Property Pd As String
        Property Tl As String
        Property ContainerType As String
        Property AutoPresort As String
        Property Crrt As String
        Property CinCode As Integer
        Property CINVerbiage As String
        Property TrayProcessCode As String
        Property Rl As String
        Property TrayZip As String
        Property PresortPieces As Integer
        Property PalletLevel As String
        Property PalletID As Integer
        Property TEntryCode As String
        Property PEntryCode As String

        Property FirmBundleTotal As Integer
        Property FirmTotal As Integer
    End Class
    ''' <summary>
    ''' Holds four separate integer counts alongside Cnt for one ZIP and tray, and they are not tied
    ''' together. Nothing here keeps CRCount, BCRCount or PCCount consistent with Cnt.
    ''' </summary>
    Private Class ProperTrayLevelResult
        Property ContainerSortNumber As Integer
        Property Pallet As Integer
        Property TrayNum As Integer
        Property Zip As String
        Property CarrierRoute As String
        Property BlankCR As String
        Property Cnt As Integer
        Property CRCount As Integer
        Property BCRCount As Integer
        Property PCCount As Integer

    End Class
    ''' <summary>
    ''' Keeps the tray ZIP and the piece ZIP as separate strings, so one row can relate a tray to a
    ''' ZIP that differs from its own.
    ''' </summary>
    Private Class ProperTrayLevelTrayResults
        Property SortNumber As Integer
        Property PalletID As Integer
        Property TrayNum As Integer
        Property TrayZip As String
        Property TrayLevel As String
        Property PieceZip As String
        Property PieceCount As Integer
        Property ZipCount As Integer

    End Class
    Private Class ReducedOverflowResult
        Property Zip As String
        Property PresortPieces As Integer
        Property SortNumber As Integer
        Property DEntryCode As String
    End Class
    ''' <summary>
    ''' Uses PkgDest and PieceTotal where ReducedOverflowResult uses Zip and PresortPieces. The two
    ''' types cannot be swapped for each other.
    ''' </summary>
    Private Class ReducedOverflowResult2
        Property PkgDest As String
        Property PieceTotal As Integer
        Property RateLevel As String
        Property PalletID As Integer
        Property TrayNum As Integer
    End Class


    Private Class MergeContainersResult
        Property Zip As String
        Property TrayNum As Integer
        Property PalletID As Integer
    End Class
    Private Class MergeContainersResult2
        Property ZIP As String
        ''' <summary>
        ''' HasCR is an Integer rather than a Boolean, so readers must test its numeric value.
        ''' </summary>
        Property HasCR As Integer
        Property Cnt As Integer
    End Class
#End Region

End Module
