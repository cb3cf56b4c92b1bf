' Supplies logo images from embedded resources and fills a LabelDetails with process-stream text,
' font colour, machineable flag and logo. These values come from the sort's size and type codes
' and the province. Each logo getter builds a new ResourceImage on every call, tagged with its
' resource's image format. SetMailTypeLabels picks the stream strings, then orders them and
' chooses the logo by province. SetMailTypeLabelsOLD instead writes English and French caption
' pieces into eight ByRef strings.
Option Explicit On
Imports System.Drawing.Imaging

Module modCALCPreportUtil

    ''' <summary>
    ''' The Container variants are the ones SetMailTypeLabels assigns, chosen by province.
    ''' </summary>
    Function GetCanadaPostLogoENFRContainerPicBMP() As ResourceImage
        Return New ResourceImage(My.Resources.CPCENFRC, ImageFormat.Png)
    End Function

    Function GetCanadaPostLogoENFRPalletPicBMP() As ResourceImage
        Return New ResourceImage(My.Resources.CPCENFRS, ImageFormat.Png)
    End Function
    Function GetCanadaPostLogoFRENContainerPicBMP() As ResourceImage
        Return New ResourceImage(My.Resources.CPCFRENC, ImageFormat.Png)
    End Function
    Function GetCanadaPostLogoFRENPalletPicBMP() As ResourceImage
        Return New ResourceImage(My.Resources.CPCFRENS, ImageFormat.Png)
    End Function
    ''' <summary>
    ''' These two wrap JPEG resources, unlike the PNG logos above.
    ''' </summary>
    Function GetCanadaPostLogoPicBMP() As ResourceImage
        Return New ResourceImage(My.Resources.CAPostLogo, ImageFormat.Jpeg)
    End Function

    Function GetTimeCommittedBMP() As ResourceImage
        Return New ResourceImage(My.Resources.TCSMBR, ImageFormat.Jpeg)
    End Function

    Sub SetMailTypeLabels(ByRef inSortDetails As CASortDetails, ByRef inLabelDetails As LabelDetails, ByRef prov As String)

        Dim firstStr As String
        Dim secondStr As String

        ' Reset first, so that only mail types 11, 12 and 13 end with True, whatever the details
        ' held before.
        inLabelDetails.processStreamMachineable = False

        ' The font colour is stored as an OLE colour integer. Size code 1002 alone uses white
        ' text; unmatched codes get black with empty strings.
        Select Case inSortDetails.mailSize
            Case 1001
                inLabelDetails.processStreamFontColor = ColorTranslator.ToOle(Color.Black)
                firstStr = "STD"
                secondStr = "STD"

            Case 1002
                inLabelDetails.processStreamFontColor = ColorTranslator.ToOle(Color.White)
                firstStr = "OS"
                secondStr = "GF"

            Case 1007
                inLabelDetails.processStreamFontColor = ColorTranslator.ToOle(Color.Black)
                firstStr = "Dim."
                secondStr = "Dim."

            Case Else
                inLabelDetails.processStreamFontColor = ColorTranslator.ToOle(Color.Black)
                firstStr = ""
                secondStr = ""
        End Select


        Select Case inSortDetails.mailType
            Case 11, 12, 13
                inLabelDetails.processStreamMachineable = True

        End Select

        ' Only an exact "QC" swaps the order. For size 1002 it gives processStream1 "GF",
        ' processStream2 "OS" and the FR-first logo; any other value, including lower case or
        ' empty, gives "OS" then "GF" and the EN-first logo.
        If prov = "QC" Then
            inLabelDetails.processStream1 = secondStr
            inLabelDetails.processStream2 = firstStr
            inLabelDetails.logoPictureBMP = GetCanadaPostLogoFRENContainerPicBMP()
        Else
            inLabelDetails.processStream1 = firstStr
            inLabelDetails.processStream2 = secondStr
            inLabelDetails.logoPictureBMP = GetCanadaPostLogoENFRContainerPicBMP()
        End If

    End Sub

    ''' <summary>
    ''' Only types 11, 12, 13 and 18 assign anything; other types leave all eight arguments as the
    ''' caller passed them. enStr1 and frStr1 change only for sizes 1001 and 1002, and mailSize is
    ''' read but never written despite ByRef.
    ''' </summary>
    Sub SetMailTypeLabelsOLD(mailType As Int16, ByRef mailSize As Int16,
                             ByRef enStr1 As String, ByRef frStr1 As String,
                             ByRef enStr2 As String, ByRef frStr2 As String,
                             ByRef enStr3 As String, ByRef frStr3 As String,
                             ByRef enStr4 As String, ByRef frStr4 As String)

        Select Case mailType
            Case 11
                If mailSize = 1001 Then
                    enStr1 = "STD"
                    frStr1 = "STD"
                ElseIf mailSize = 1002 Then
                    enStr1 = "O/S"
                    frStr1 = "G/F"
                End If

                enStr2 = "Personalized"
                frStr2 = "Courrier"
                enStr3 = "Mail"
                frStr3 = "personnalisé "
                enStr4 = "Machineable"
                frStr4 = "Mécanisable"

            Case 12
                If mailSize = 1001 Then
                    enStr1 = "STD"
                    frStr1 = "STD"
                ElseIf mailSize = 1002 Then
                    enStr1 = "O/S"
                    frStr1 = "G/F"
                End If

                enStr2 = "Publications"
                frStr2 = "Poste-"
                enStr3 = "Mail"
                frStr3 = "publications"
                enStr4 = "Machineable"
                frStr4 = "Mécanisable"

            Case 13
                If mailSize = 1001 Then
                    enStr1 = "STD"
                    frStr1 = "STD"
                ElseIf mailSize = 1002 Then
                    enStr1 = "O/S"
                    frStr1 = "G/F"
                End If

                enStr2 = "Lettermail"
                frStr2 = "Poste-lettres"
                enStr3 = ""
                frStr3 = ""
                enStr4 = "Machineable"
                frStr4 = "Mécanisable"

            Case 18

                If mailSize = 1001 Then
                    enStr1 = "STD"
                    frStr1 = "STD"
                ElseIf mailSize = 1002 Then
                    enStr1 = "O/S"
                    frStr1 = "G/F"
                End If
                enStr2 = "Postal Code"
                frStr2 = "Ciblage par "
                enStr3 = "Targeting"
                frStr3 = "code postal "
                enStr4 = "Machineable"
                frStr4 = "Mécanisable"
        End Select

    End Sub

End Module
