' Decides whether a free-text string names a Canadian province or territory by uppercasing it and
' matching it against English and French full names (passed through Le) and common abbreviations.
Partial Module modGuessCode

    ''' <summary>
    ''' The input is uppercased but not trimmed, so leading or trailing spaces, or spellings not
    ''' listed below, make the match fail. Any match returns True, and anything else returns False.
    ''' </summary>
    Function IsProvince(ByVal province As String) As Boolean
        'list of canadian nationalized provinces

        Dim tmpStr As String = UCase(province)

        ' From Wikipedia:
        Select Case tmpStr
            ' Alberta
            Case Le("ALBERTA"), "AB", "ALB", "ABT"
                ' Abbreviation literals are compared exactly as written. Full names are compared
                ' in whatever form Le returns for them.
                Return True
                ' British Columbia
            Case Le("BRITISH COLUMBIA"), Le("BRITISH-COLUMBIA"), Le("BRITISHCOLUMBIA"), _
                Le("COLOMBIE BRITANNIQUE"), Le("COLOMBIE-BRITANNIQUE"), Le("COLOMBIEBRITANNIQUE"), _
                "BC", "B-C", "B_C", "CB", "C-B", "C_B"
                Return True
                ' Manitoba
            Case Le("MANITOBA"), "MB", "MAN"
                Return True
                ' New Brunswick
            Case Le("NEW BRUNSWICK"), Le("NEW-BRUNSWICK"), Le("NEW_BRUNSWICK"), _
                Le("NEWBRUNSWICK"), _
                 Le("NEW BRUNSWICH"), Le("NOUVEAU BRUNSWICK"), Le("NOUVEAU-BRUNSWICK"), _
                Le("NOUVEAU_BRUNSWICK"), Le("NOUVEAUBRUNSWICK"), Le("NOUVEAUBRUNSWICH"), _
                 "NB", "N-B", "N_B"
                Return True
                ' Newfoundland and Labrador
            Case Le("NEWFOUNDLAND"), Le("TERRE NEUVE"), Le("TERRE-NEUVE"), _
                Le("NEWFOUNDLAND AND LABRADOR"), Le("TERRE-NEUVE-ET-LABRADOR"), Le("TERRE NEUVE ET LABRADOR"), _
                Le("TERRENEUVE"), "NF", "NFL", "NL", "TN"
                Return True
                ' Nova Scotia
            Case Le("NOVA SCOTIA"), Le("NOVASCOTIA"), Le("NOVA-SCOTIA"), Le("NOVA_SCOTIA"), _
                Le("NOUVELLE ECOSSE"), Le("NOUVELLEECOSSE"), Le("NOUVELLE-ECOSSE"), Le("NOUVELLE_ECOSSE"), _
                Le("NOUVELLE ÉCOSSE"), Le("NOUVELLEÉCOSSE"), Le("NOUVELLE-ÉCOSSE"), Le("NOUVELLE_ÉCOSSE"), _
                "NS", "NE"
                Return True
                ' Northwest Territories
            Case Le("NORTHWEST TERRITORIES"), Le("NORTHWESTTERRITORIES"), Le("NORTH-WEST TERRITORIES"), _
                Le("TERRITOIRES DU NORDOUEST"), Le("TERRITOIRESDUNORDOUEST"), Le("TERRITOIRES DU NORD-OUEST"), _
                "NT", "NWT", "TN", "TNO"
                ' "TN" and "NT" each appear in two branches. Select Case takes the first branch
                ' that matches, but every branch returns True, so the result is the same either
                ' way.
                Return True
                ' Ontario
            Case Le("ONTARIO"), "ON", "ONT"
                Return True
                ' Prince Edward Island
            Case Le("PRINCE EDWARD ISLAND"), Le("PRINCE_EDWARD_ISLAND"), Le("PRINCE-EDWARD-ISLAND"), _
                Le("ÎLE DU PRINCE ÉDOUARD"), Le("ÎLE_DU_PRINCE_ÉDOUARD"), Le("ÎLE-DU-PRINCE-ÉDOUARD"), _
                Le("ILE DU PRINCE EDOUARD"), Le("ILE_DU_PRINCE_EDOUARD"), Le("ILE-DU-PRINCE-EDOUARD"), _
                "P-E-I", "P.E.I.", "PE", "PEI", "I-P-E", "I.P.E.", "IPE"
                Return True
                ' Quebec
            Case Le("QUEBEC"), "QC", "PQ", Le("QUÉBEC"), Le("PROVINCE DE QUÉBEC")
                ' UCase also uppercases accented letters, so "québec" becomes "QUÉBEC". This lets
                ' the accented variants here and for Nova Scotia and Prince Edward Island match
                ' lowercase input.
                Return True
                ' Saskatchewan
            Case Le("SASKATCHEWAN"), "SK", "SS", Le("SASK")
                Return True
            ' Yukon: for example, "yt" uppercases to "YT" and lands here.
            Case Le("YUKON"), "YK", "YT", "YN"
                Return True
                ' Nunavut
            Case Le("NUNAVUT"), "NU", Le("NUNUVUT"), Le("NUNOVUT"), _
                 Le("NUNAVOT"), "NN", "NT"
                Return True
            ' Any string not listed above, such as "NY", falls through to False.
            Case Else
                Return False
        End Select

    End Function

End Module
