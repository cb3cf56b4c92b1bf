''' <summary>
''' The screen numbers of the sort wizard's electronic files form, by name. ShowScreen,
''' GetScreenNum and WriteInstructions number the screens the same way (6 to 11).
''' </summary>
Public Class SortableFormID
    Public Enum FormID As Short
        eFiles = 6
        eFiles_SEGSetup = 7
        eFiles_FSSetup = 8
        eFiles_CustomsUS = 9
        eFiles_CustomsUS_CN22 = 10
        eFiles_CustomsUS_Contents = 11
    End Enum
End Class

''' <summary>
''' Mail.dat segment move update methods (EFileOptions.SEG_MoveUpdateMethod), as
''' LoadPrevFormSortElectronicFilesStuff reads them: 0 is none.
''' </summary>
Public Enum MoveUpdateTypes As Short
    None = 0
End Enum

''' <summary>
''' The mail classes whose drop points FormDropPoints lists by ADC: Periodicals, the class that
''' the sort wizard prepares on ADC pallets (GetScreenNum, the advanced pallet screen). The flat
''' variant has no class number of its own in the sort options.
''' </summary>
Public Enum eMailClassUSA As Short
    Flat = clsUSSortGroup.MailClass.Periodicals
    EveratsFlat = -1
End Enum

''' <summary>
''' The mail class of the periodical statement (PS Form 3541/3624 reports) that
''' FormMakeIntegrationConfig offers only for Periodicals jobs.
''' </summary>
Public Class ProcScr3624
    Public Enum MailClass As Short
        PeriodicalsMail = clsUSSortGroup.MailClass.Periodicals
    End Enum
End Class
