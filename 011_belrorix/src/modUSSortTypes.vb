''' <summary>
''' Names under which the report queries compare SubSortDetails.sortType, the sort type of a
''' sort number that the US presort writes: the values 1 to 6 of ussort_modConstants
''' (USSORTTYPE_CARRIERROUTE ... USSORTTYPE_MERGED).
''' </summary>
Module modUSSortTypes

    Public Enum SortTypeENUM As Short
        ENH_CAR_SORT = USSORTTYPE_CARRIERROUTE
        STD_LTR_AUTO = USSORTTYPE_AUTOMATION
        NPF_LTR_AUTO = USSORTTYPE_AUTOMATION
    End Enum

    ' The non-automation part of the Marketing statement (its "NON_AUTO_MACHINABLE_LETTERS" lines): machinable, not automation.
    Public Enum sortType As Short
        Letters = USSORTTYPE_MACHINABLE
        AutoFlats = USSORTTYPE_MACHINABLE
        NonMachinableLetters = USSORTTYPE_NONMACHINABLE
        FlatNotCheckedMailable = USSORTTYPE_NONMACHINABLE
    End Enum

    Public Enum PresortSortType_e As Short
        Single_Line = USSORTTYPE_AUTOMATION
        Single_Line_Bundles = USSORTTYPE_MACHINABLE
        Single_Line_Tray = USSORTTYPE_NONMACHINABLE
        Single_Line_Sack = USSORTTYPE_COSACKED
    End Enum

    ' The non-automation part B of the First-Class statement: the sort types 3, 4 and 5 that part A
    ' leaves out (part A takes USSORTTYPE_AUTOMATION).
    Public Enum USSortContainerType As Short
        Tray = USSORTTYPE_NONMACHINABLE
        Crate = USSORTTYPE_MACHINABLE
        sack = USSORTTYPE_COSACKED
    End Enum

    ''' <summary>
    ''' Mail.dat segment move update methods (EFileOptions.SEG_MoveUpdateMethod): 0 none, 2 NCOA.
    ''' </summary>
    Public Enum eMoveUpdateMethodConstant As Short
        None = 0
        UseNCOALink = 2
    End Enum

    ' USSortOptions.MailClass numbers: 100 First-Class Mail, 103 Bound Printed Matter, 111 USPS Ground Advantage.
    Public Enum USPSMailClass As Short
        CLASS_FIRST_CLASS = 100
        CLASS_BOUND_PRINTED_MATTER = 103
    End Enum

    Public Const vbPCMCLetter As Short = 100
    Public Const vbPCMCGroundAdvantage As Short = 111

End Module
