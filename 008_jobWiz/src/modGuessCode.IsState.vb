' Decides whether a piece of text names a US state, district, territory, freely associated state
' or armed-forces postal region, accepting full names, two-letter codes and several listed
' alternate spellings. The single function trims and upper-cases its input once, then compares it
' against fixed literal lists.
Partial Module modGuessCode

    ''' <summary>
    ''' The argument must not be Nothing, because Trim is called on it directly and would throw; any
    ''' other string yields True or False, with no indication of which region matched.
    ''' </summary>
    Public Function IsState(ByVal state As String) As Boolean
        ' Only leading and trailing whitespace and letter case are normalized, so " ny " becomes
        ' "NY" and matches. Inner spacing is kept as typed, so "NEW  YORK" with two spaces fails.
        ' ToUpper uses the current culture, so under some cultures a lower-case input may
        ' upper-case to letters these literals do not contain.
        Select Case state.Trim.ToUpper
            ' Every Case returns True, so the order of branches and any alias repeated between
            ' them make no difference. A new alias must be written upper-case with no outer
            ' spaces, or the normalized input can never equal it.
            Case "ALABAMA", "AL", "ALA", "ALAB", "A_L" : Return True
            Case "ALASKA", "AK", "A_K", "ALSAKA" : Return True
            Case "AMERICAN SAMOA", "AS", "A_S" : Return True
            Case "ARIZONA", "AZ", "ARZIONA" : Return True
            Case "ARKANSAS", "AR" : Return True
            Case "CALIFORNIA", "CA", "CALI", "C_A", "CALFIONIA" : Return True
            Case "COLORADO", "CO", "COL", "C_O" : Return True
            Case "CONNECTICUT", "CT", "CONN" : Return True
            Case "DELAWARE", "DE", "DEL", "D_E" : Return True
            Case "DISTRICT OF COLUMBIA", "DC", "D_C" : Return True
            Case "FEDERATED STATES OF MICRONESIA", "FM" : Return True
            Case "FLORIDA", "FL", "F_L", "FLOR" : Return True
            Case "GEORGIA", "GA", "GEOR", "G_A" : Return True
            Case "GUAM", "GU", "G_U" : Return True
            Case "HAWAII", "HI", "HAW", "H_I" : Return True
            Case "IDAHO", "ID", "IDA", "I_D" : Return True
            Case "ILLINOIS", "IL", "I_L" : Return True
            Case "INDIANA", "IN", "I_N" : Return True
            Case "IOWA", "IA", "I_A" : Return True
            Case "KANSAS", "KS", "KAN" : Return True
            Case "KENTUCKY", "KY", "KENUTCKY" : Return True
            Case "LOUISIANA", "LA", "L_A" : Return True
            Case "MAINE", "ME" : Return True
            Case "MARSHALL ISLANDS", "MH", "M_H" : Return True
            Case "MARYLAND", "MD" : Return True
            Case "MASSACHUSETTS", "MA", "MASS" : Return True
            Case "MICHIGAN", "MI", "MICH" : Return True
            Case "MINNESOTA", "MN" : Return True
            Case "MISSISSIPPI", "MS" : Return True
            Case "MISSOURI", "MO", "M_O" : Return True
            Case "MONTANA", "MT", "MONT" : Return True
            Case "NEBRASKA", "NE", "NEB" : Return True
            Case "NEVADA", "NV", "NEV", "NEVA" : Return True
            Case "NEW HAMPSHIRE", "NH", "NEW HAMP" : Return True
            Case "NEW JERSEY", "NJ", "NEW JERS" : Return True
            Case "NEW MEXICO", "NM", "NEW MEX" : Return True
            Case "NEW YORK", "NY" : Return True
            Case "NORTH CAROLINA", "NC", "NORTH CARO" : Return True
            Case "NORTH DAKOTA", "ND", "NORTH DAT" : Return True
            Case "NORTHERN MARIANA ISLANDS", "MP", "NORTHERN MAIRNA ISLANDS" : Return True
            Case "OHIO", "OH", "OHI" : Return True
            Case "OKLAHOMA", "OK", "OKLA" : Return True
            Case "OREGON", "OR", "O_R" : Return True
            Case "PALAU", "PW" : Return True
            Case "PENNSYLVANIA", "PA", "P_A" : Return True
            Case "PURETO RICO", "PUERTO RICO", "PR", "P_R" : Return True
            Case "RHODE ISLAND", "RI", "R_I", "RHODE_ISLAND", "RHODE-ISLAND", "RHODEISLAND" : Return True
            ' Separators are not normalized, so each form is listed on its own: " s-carolina "
            ' trims and upper-cases to "S-CAROLINA" and matches here, while "S.CAROLINA" matches
            ' nothing.
            Case "SOUTH CAROLINA", "SC", "S_C", "SOUTH_CAROLINA", "SOUTH-CAROLINA", "SOUTHCAROLINA", "S CAROLINA", "S_CAROLINA", "S-CAROLINA", "SCAROLINA" : Return True
            Case "SOUTH DAKOTA", "SD", "SOUTH_DAKOTA", "SOUTH-DAKOTA", "SOUTHDAKOTA" : Return True
            Case "TENNESSEE", "TN", "T_N" : Return True
            Case "TEXAS", "TX", "T_X" : Return True
            Case "UTAH", "UT", "U_T" : Return True
            Case "VERMONT", "VT", "V_T" : Return True
            Case "VIRGIN ISLANDS", "VI", "VIRGIN_ISLANDS", "VIRGIN-ISLANDS", "VIRGINISLANDS", "V ISLANDS", "V_ISLANDS" : Return True
            Case "VIRGINA", "VIRGINIA", "VA", "V_A", "VIGRINA" : Return True
            Case "WASHINGTON", "WA", "W_A", "WASH" : Return True
            Case "WEST VIRGINIA", "WV", "WEST_VIRGINIA", "WEST-VIRGINIA", "WESTVIRGINIA", "W VIRGINIA", "W-VIRGINIA", "WVIRGINIA" : Return True
            Case "WISCONSIN", "WI", "W_I" : Return True
            Case "WYOMING", "WY", "W_Y" : Return True
            ' The military region codes AE, AP and AA count as states alongside the geographic
            ' entries.
            Case "AE", "ARMED FORCES EUROPE" : Return True
            Case "AP", "ARMED FORCES PACIFIC" : Return True
            Case "AA", "ARMED FORCES AMERICAS" : Return True
        End Select
        ' Reached only when no Case matched, for example an empty or all-whitespace string.
        Return False
    End Function

End Module
