' Tests a city string against a fixed list of words that are also common given names or surnames,
' and returns True on an exact match, ignoring letter case.
Imports CanPocadCLI.basDataBase
Imports CanPocadCLI.cDataBase
Imports CanPocadCLI.basGeodetic
Imports CanPocadCLI.basMainDB
Imports System.Data.SQLite
Imports Microsoft.Win32

Imports CanPocadCLI.mod_CodingRules
Imports CanPocadCLI.mod_CodingRules.cCodeRules

Partial Module modGuessCode

    Public Function Disregard_Cities_that_Sound_like_Names(ByRef city As String) As Boolean
        ' UCase makes the comparison case-insensitive, so "Smith" and "smith" both match, but
        ' surrounding spaces are not trimmed, so " Smith" returns False; a Nothing city becomes an
        ' empty string and matches nothing.
        Select Case UCase(city)
            ' Each case is a whole-string equality test, not a substring search, so "SMITH FALLS"
            ' or "NEW LINCOLN" fall through to False.
            Case "SMITH", "JONES", "MARTIN", "ALEX", "ALEXANDER", "ALFRED", "ALICE", "ALLEN", "ALVIN",
                "ANGELA", "ALICIA", "AUSTIN", "ADRIAN", "ANDERSON", "ANITA", "AMANADA", "ANGIE",
                    "ARNOLD", "ASHLEY", "BENSON", "BENOIT", "BRADLEY", "BRADY", "BEVERLY", "BROOK", "BRUCE",
            "BRITTANY", "BATES", "BLACK", "BRYAN", "CANADA", "CARRIE", "CATHERINE", "CARMEN", "CECIL", "CHRISTOPHER",
                "CLARK", "CONRAD", "CUMMINGS", "CHRISTINE", "DANIELS",
                "DAVID", "DAVIS", "DENNIS", "DIANA", "DAVIDSON",
                "DILLON", "DONNA", "DOROTHY", "DOUGLAS", "DREW", "DUNCAN",
                "EDDY", "EDWARD", "EDWARDS", "ELIZABETH", "ELLIOTT", "ERIN", "FRANKLIN", "FREDERICK",
            "GARDNER", "GLEN", "GARCIA", "GODFREY", "GRAHAM", "HARRIS", "HECTOR",
            "HELEN", "HENDRIX", "HELENA", "HOLLY", "HUMPHREY", "HOBBS",
                "JACK", "JACKSON", "JACOB", "JOSEPH", "JEFFERSON", "JEFFREY", "JENKINS", "JEROME", "JOYCE", "JOANNA", "JUSTIN",
                "KATHLEEN", "KATHRYN", "KELLY", "KEVIN", "KERR", "KIM",
                "LAURA", "LEONA", "LAWTON", "LEROY", "LESLIE", "LINCOLN", "LUCAS", "LYNN", "LYNCH",
                "MARTHA", "MARTINEZ", "MARVIN", "MARTY", "MELISSA", "MITCHELL", "MURRAY", "MARCY", "MICHAEL", "MILLER", "MORGAN", "MYRA",
                "NANCY", "NELSON", "OLIVER", "PAUL", "PAULINE", "PHILIP", "PEGGY", "OSBORNE", "QUINN", "RAVEN", "RAY", "REX", "RILEY",
                "ROBERT", "ROGERS", "ROY", "ROBERTA", "ROBERTS", "RODNEY", "SCOTT", "SETH", "SHARON", "SUSAN", "SYLVESTER",
                "SHANNON", "SAVAGE", "TERRY", "THOMAS", "THERESA", "THOMPSON", "TINA", "TODD", "TONY", "TUCKER",
                "VICTOR", "VICTORIA", "WESLEY", "WHITE", "WILLIAMS", "WILLIS", "WILSON", "ZACHARY"
                Return True
        End Select
        ' Reached for any string not in the list, including an empty one.
        Return False
    End Function

End Module
