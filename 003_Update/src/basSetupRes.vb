' Declares named Short constants whose values are the numeric IDs of Setup resource strings, so
' code can refer to a message by name instead of by number. The values fall into blocks by
' hundreds or thousands, each block opened by a comment naming a dialog or message area. Within a
' block the numbers rise but may leave gaps. Every value in the module is distinct, and all lie
' between 1 and 2213, well inside the Short range of -32768 to 32767.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Namespace Update
Module basSetupRes
    '---------------------------------------------------------------------------
    'We use the following "alias" constants to enhance readability and compile-
    'time error checking.  The format of the constant names is:
    '
    '  resMSG     where
    '  res        is a standard prefix denoting that the constant is an
    '             Setup resource file string ID number
    '
    '  MSG        is descriptive
    '---------------------------------------------------------------------------

    Public Const resSETMSG As Short = 1
    ''' <summary>
    ''' Blocks are not densely packed: after 1 the next ID is 100. The destination-prompt block
    ''' begins at 301, so 300 is never used.
    ''' </summary>
    Public Const resSPECDEST As Short = 100
    Public Const resSPECNODEST As Short = 101
    Public Const resWELCOME As Short = 200
    Public Const resDESTPROMPT As Short = 301
    Public Const resDESTDIR As Short = 302
    Public Const resCREATE As Short = 303
    Public Const resCHANGEDIR As Short = 304
    ''' <summary>
    ''' Within the 400 block the numbers skip 404 to 406 before resMAKEDIR. The Miscellaneous
    ''' heading therefore marks no numeric boundary, and 407 still belongs to the same hundred.
    ''' </summary>
    Public Const resCALCSPACE As Short = 400
    Public Const resDRVREAD As Short = 401
    Public Const resDRVCHK As Short = 402
    Public Const resCANTOPEN As Short = 403

    '*** Miscellaneous
    Public Const resMAKEDIR As Short = 407
    Public Const resASKEXIT As Short = 411
    Public Const resINTERRUPTED As Short = 412
    Public Const resCANRUN As Short = 413
    Public Const resINCOMPLETE As Short = 414
    Public Const resQUITNOW As Short = 415
    Public Const resQUITSETUP As Short = 416
    Public Const resSUCCESS As Short = 417
    Public Const resERROR As Short = 418
    Public Const resALLOCUNIT As Short = 419
    Public Const resSAMEASSRC As Short = 420
    ''' <summary>
    ''' 421 and 422 are unused. A constant placed in such a gap must not take a value already
    ''' assigned elsewhere, because two names with one value would name the same resource string.
    ''' </summary>
    Public Const resINSERT As Short = 423
    Public Const resDISK As Short = 424
    Public Const resINTO As Short = 425
    Public Const resSECTNAME As Short = 426
    Public Const resINVLINE As Short = 427
    Public Const resDIRSPECIFIED As Short = 428
    Public Const resDIRINVALID As Short = 429
    Public Const resNOTEXIST As Short = 430
    Public Const resDIRINVNAME As Short = 431
    Public Const resWRITEPROT As Short = 432
    Public Const resINUSE As Short = 433
    Public Const resOUTOFSPACE As Short = 434
    Public Const resACCESSVIOLATION As Short = 435
    Public Const resSHARINGVIOLATION As Short = 436
    Public Const resOUTOFMEMORY As Short = 437
    Public Const resCANNOTCREATE As Short = 438
    Public Const resCANNOTDELETE As Short = 439
    Public Const resCANNOTRENAME As Short = 440
    Public Const resCANNOTREADSRC As Short = 441
    Public Const resCANNOTREADDST As Short = 442
    Public Const resBUFFTOOSMALL As Short = 443
    Public Const resNOINSTALL As Short = 444
    Public Const resCHKCONNECT As Short = 445
    Public Const resWARNIGNORE As Short = 446
    Public Const resCANTREADUNC As Short = 449
    Public Const resCHECKUNC As Short = 450
    Public Const resCANTFINDAPPREMOVALLOG As Short = 451
    Public Const resBADCOMMANDLINE As Short = 452
    Public Const resCANTFINDAPPREMOVALEXE As Short = 453
    Public Const resCANTREGISTERAPPREMOVER As Short = 455
    ''' <summary>
    ''' 460 is the last ID in the 400 block, and 447, 448, 454, 456 to 459 and 461 are all unused.
    ''' </summary>
    Public Const resCHOOSENEWDEST As Short = 460

    '*** Errors (setup.pdi)
    Public Const resERR_REG As Short = 462
    ''' <summary>
    ''' By its number, 463, this constant sits in the block headed Errors (setup.pdi), even though
    ''' its name describes no error.
    ''' </summary>
    Public Const resMICROSOFTSHARED As Short = 463

    '***Progman/Windows95 shell - runitem
    Public Const resCANTCREATEPROGRAMGROUP As Short = 465
    Public Const resCANTCREATEPROGRAMICON As Short = 466
    Public Const resCANTCOPYLOG As Short = 467
    Public Const resCANTFINDREGFILE As Short = 468
    Public Const resCANTRUNPROGRAM As Short = 469
    Public Const resREMOTELINENOTFOUND As Short = 470
    ''' <summary>
    ''' 471 and 472 are skipped, so the two path-too-long IDs continue at 473 and 474.
    ''' </summary>
    Public Const resCANTCOPYPATHTOOLONG As Short = 473
    Public Const resCANTCREATEICONPATHTOOLONG As Short = 474
    Public Const resICONMISSING As Short = 475

    '*** Installation dialogs
    Public Const resBADDEFDIR As Short = 500
    Public Const resDISKSPACE As Short = 501
    Public Const resPROGMAN As Short = 502
    Public Const resUPDATING As Short = 503

    ''' <summary>
    ''' 504 is unused, and 508 and 513 are further gaps in this block.
    ''' </summary>
    Public Const resSETUP As Short = 505
    Public Const resNOSETUPLST As Short = 506
    Public Const resUNEXPECTED As Short = 507
    Public Const resSTILLWITHINACTION As Short = 509
    Public Const resREMAUTGROUPNAME As Short = 510
    Public Const resAUTMGR32ICON As Short = 511
    Public Const resRACMGR32ICON As Short = 512
    Public Const resINSTALLADO As Short = 514
    Public Const resREBOOT As Short = 515
    Public Const resREBOOTNO As Short = 516

    '*** Disk Space
    Public Const resDISKSPCERR As Short = 600

    '*** Directory Services dialog
    Public Const resFRMDIRECTORY As Short = 701
    ''' <summary>
    ''' The Directory Services IDs run without gaps from 701 to 719, so the next free number in this
    ''' run is 720.
    ''' </summary>
    Public Const resBTNCHGDIR As Short = 702
    Public Const resBTNEXIT As Short = 703
    Public Const resLBLBEGIN As Short = 704
    Public Const resBTNCANCEL As Short = 705
    Public Const resLBLDESTFILE As Short = 706
    Public Const resBTNINSTALLNOW As Short = 707
    Public Const resBTNCHGDRV As Short = 708
    Public Const resLBLDRIVE As Short = 709
    Public Const resLBLAVAIL As Short = 710
    Public Const resLBLNEEDED As Short = 711
    Public Const resLBLREQUIRED As Short = 712
    Public Const resLBLNOSPACE As Short = 713
    Public Const resBTNOK As Short = 714
    Public Const resLBLDRIVES As Short = 715
    Public Const resLBLDIRS As Short = 716
    Public Const resLBLPATH As Short = 717
    Public Const resLBLRUNNING As Short = 718
    Public Const resBTNTOOLTIPBEGIN As Short = 719

    '*** Program Manager and Windows 95 groups dialog
    Public Const resGROUPFRM As Short = 800
    ''' <summary>
    ''' The group dialog IDs run from 800 to 805 with none skipped.
    ''' </summary>
    Public Const resGROUPLBLMAIN As Short = 801
    Public Const resGROUPLBLGROUP As Short = 802
    Public Const resGROUPLBLGROUPS As Short = 803
    Public Const resGROUPBTNCONTINUE As Short = 804
    Public Const resGROUPINVALIDGROUPNAME As Short = 805

    '*** Remote Server Selection Dialog
    Public Const resNETWORKADDRESS As Short = 900
    Public Const resNETWORKPROTOCOL As Short = 901
    ''' <summary>
    ''' resOK and resCANCEL, at 902 and 903, are separate IDs from resBTNOK at 714 and resBTNCANCEL
    ''' at 705. Each has its own number, so changing one leaves the other untouched.
    ''' </summary>
    Public Const resOK As Short = 902
    Public Const resCANCEL As Short = 903
    Public Const resREMOTESERVERDETAILSTITLE As Short = 904
    Public Const resREMOTESERVERDETAILSLBL As Short = 905
    Public Const resNOTEPROTOSEQNOTSUPPORTED As Short = 906
    Public Const resNOTEPROTOSEQINVALID As Short = 907
    Public Const resPROTOSEQUNEXPECTEDERR As Short = 908
    Public Const resNOPROTOCOLSINSETUPLST As Short = 909
    ''' <summary>
    ''' The two numbered constants take the consecutive IDs 910 and 911, which the names mark as two
    ''' parts of one message.
    ''' </summary>
    Public Const resNOPROTOCOLSSUPPORTED1 As Short = 910
    Public Const resNOPROTOCOLSSUPPORTED2 As Short = 911
    Public Const resSELECTEDPROTONOTSUPPORTED As Short = 912

    '*** Incremental Installation
    Public Const resOVERWRITEFORM As Short = 1000

    ''' <summary>
    ''' The overwrite IDs continue directly from the form ID, 1000, through 1008 without gaps.
    ''' </summary>
    Public Const resOVERWRITEINFO As Short = 1001
    Public Const resOVERWRITEFILE As Short = 1002
    Public Const resOVERWRITEDESC As Short = 1003
    Public Const resOVERWRITEVER As Short = 1004
    Public Const resOVERWRITEKEEP As Short = 1005
    Public Const resOVERNOTOALL As Short = 1006
    Public Const resOVERYES As Short = 1007
    Public Const resOVERNO As Short = 1008

    '*** Log file messages
    Public Const resLOG_FILEUPTODATE As Short = 2000

    ''' <summary>
    ''' The log block jumps from 2004 to 2012, leaving 2005 to 2011 unused.
    ''' </summary>
    Public Const resLOG_FILECOPIED As Short = 2001
    Public Const resLOG_ERROR As Short = 2002
    Public Const resLOG_WARNING As Short = 2003
    Public Const resLOG_DURINGACTION As Short = 2004

    Public Const resLOG_USERRESPONDEDWITH As Short = 2012
    Public Const resLOG_CANTRUNAPPREMOVER As Short = 2013
    Public Const resLOG_ABOUTTOREMOVEAPP As Short = 2014
    ''' <summary>
    ''' The seven resLOG_vb constants follow the order of the MsgBoxResult values OK=1, Cancel=2,
    ''' Abort=3, Retry=4, Ignore=5, Yes=6 and No=7, so each equals 2099 plus that value. For Yes,
    ''' 2099 + 6 = 2105.
    ''' </summary>
    Public Const resLOG_vbok As Short = 2100
    Public Const resLOG_vbCancel As Short = 2101
    Public Const resLOG_vbabort As Short = 2102
    Public Const resLOG_vbretry As Short = 2103
    Public Const resLOG_vbignore As Short = 2104
    Public Const resLOG_vbyes As Short = 2105
    Public Const resLOG_vbno As Short = 2106

    ''' <summary>
    ''' 2107 is the first number after the seven result IDs, one past No at 2106.
    ''' </summary>
    Public Const resLOG_IDUNKNOWN As Short = 2107

    '*** Common errors
    Public Const resCOMMON_CANTREG As Short = 2200

    ''' <summary>
    ''' The registration-failure IDs run from 2200 to 2205 without gaps.
    ''' </summary>
    Public Const resCOMMON_CANTREGUNEXPECTED As Short = 2201
    Public Const resCOMMON_CANTREGOLE As Short = 2202
    Public Const resCOMMON_CANTREGLOAD As Short = 2203
    Public Const resCOMMON_CANTREGENTRY As Short = 2204
    Public Const resCOMMON_CANTREGREG As Short = 2205

    ''' <summary>
    ''' 2206 to 2208 are unused. The remaining common error IDs run from 2209 to 2213, the highest
    ''' value in the module.
    ''' </summary>
    Public Const resCOMMON_INVALIDFILECHARS As Short = 2209
    Public Const resCOMMON_MULTDIRBASENAME As Short = 2210
    Public Const resCOMMON_CANTFINDSRCFILE As Short = 2211
    Public Const resCOMMON_CANTREGTLB As Short = 2212
    Public Const resCOMMON_RICHED32NOTCOPIED As Short = 2213
End Module
End Namespace
