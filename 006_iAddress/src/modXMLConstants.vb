Module modXMLConstants

    'XML definitions are specified here
    'These must match the XML Option control tree in:  modOption
    '
    '   level 1 sections are

    'section_flagship_registry
    '   <section name="iAddress">
    '       <section name="options">
    '         <section name="us">
Public Const XML_STARS_FIRST_US As String = "StarsFirstUS"
Public Const XML_STARS_LAST_US As String = "StarsLastUS"
''' <summary>
''' Same strings as BREAK_MARK_BUNDLE, BREAK_MARK_CONTAINER, BREAK_MARK_PALLET and OPT_IMB_ENCODE in
''' modUSConstant. Rename both together so the registry value names and XML item keys stay aligned.
''' </summary>
Public Const XML_BREAK_MARK_BUNDLE As String = "BREAK_MARK_BUNDLE"
Public Const XML_BREAK_MARK_CONTAINER As String = "BREAK_MARK_CONTAINER"
Public Const XML_BREAK_MARK_PALLET As String = "BREAK_MARK_PALLET"
Public Const XML_OPT_IMB_ENCODE As String = "IMB_ENCODE"

'           Important!!!:::
'           To make various machines have the same XML options... save the /options/ node BODY (the /options/ node is the one you want to save)(not the /options/us/ node)
'           as OPTION.XML file (whereever your app is installed) (version 4.1.20 and grater)
'
'##2
'               Update Sorter Options:::::
'           If you want to save the SORTER options which are not contained in the /options/
'           Delete the file Sorter.ini from your AppData directory (%APPDATA%\FlagShip\iAddress)
'           On startup, a default file will be created.. set the inidividual options and then rename Sorter.ini to Sorter_OPTIONSNAME.xml (on the machine that's options you want to save)
'           and save / applied to all machines like OPTION.xml
'               Note if you need alternate option files, your option name may not appear in the "Open Tag List" maybe it's missing in our startup options... but your
'               updation options file is still available at %APPDATA%\FlagShip\iAddress
'           Conversely, if you get a corrupt or missing options file, you can copy your default Sorter.ini from your present working machine to the cooresponding dir (%APPDATA%\FlagShip\iAddress)

Public Const XML_REGISTRY_SERVER_NCOA As String = "NCOA_SERVER" 'formally known as SnapServerToUse
Public Const XML_SECURE_TRANSFER As String = "secure_transfer"
Public Const XML_INPUT_PATH As String = "input_path"
Public Const XML_OUTPUT_PATH As String = "output_path"
Public Const XML_EXPORT_PRINT_PATH As String = "export_print_path"
    '   Temp trick to hide an option
    '         <option name="temp">
    '            <item key="OkToSaveFileBackups">No</item>
    '         </option>


    Public Const XML_OELAUTO As String = "Use_AUTO_on_automation_oel_lines"

    'sorterOptions:
Public Const XML_BARCODE_US_TRAY_LABELS_C128 As String = "US_Tray_Labels_Barcode_Code_128"  'BARCODE_US_TRAY_LABELS_C128", "Yes"
Public Const XML_FAST_SORT As String = "FastSort"
Public Const XML_STARS_FIRST As String = "StarsFirst"    'BREAK_S_FIRST", "No"
Public Const XML_STARS_LAST As String = "StarsLast"     'BREAK_S_LAST", "Yes"
'US OEL
Public Const XML_US_OEL_STARS As String = "StarsOnOEL"     'OEL_STAR_ON_US_OEL", "STAR"
Public Const XML_AUTO_SAVE As String = "AutoSave"      '(in Global Alternate AutoSave= AutoSave.02xx )
Public Const XML_AUTO_CHECK_UPDATES As String = "AutoCheckUpdates"
Public Const XML_WORKPATH As String = "WorkPath"

'CA Range information
Public Const XML_REGISTRY_CA_BAGBUN_ADD_BREAK As String = "CABagBunAddBundleBreak"
Public Const XML_REGISTRY_CA_OEL_FRONT_AND_END As String = "CAOELFrontAndEnd"
Public Const XML_REGISTRY_CA_BUNDLE_BREAK_STRING As String = "CABundleBreakString"
Public Const XML_REGISTRY_CA_CONTAINER_BREAK_STRING As String = "CAContainerBreakString"
Public Const XML_REGISTRY_CA_PALLET_BREAK_STRING As String = "CAPalletBreakString"
Public Const XML_REGISTRY_CA_CITY_BREAK_STRING As String = "CACityBreakString"
Public Const XML_REGISTRY_CA_OEL_NUMBER_OF_STARS As String = "CAOELNumberOfStars"

Public Const XML_REGISTRY_CA_TEXT_REPORT_MARGIN As String = "CATextReportMargin"

Public Const XML_CONTAINER_LEFT_MARGIN_OFFSET As String = "Container_Left_Offset"
Public Const XML_CONTAINER_TOP_MARGIN_OFFSET As String = "Container_Top_Offset"

Public Const XML_AUDIT_TRAIL As String = "AuditTrail"
    ' Use iDataPath's enum ieiDataPath names:
    '       <iDataPathEnumNames> = "Current","Future","US","CA","GB","OTHER"

    '       <option name="DataPath">
    '            <item key="Current">
    '               <value data="Current" path="%LOCALAPPDATA%\iAddress\Data" />
    '            </item>
    '            <item key="Future">
    '               <value data="Future" path="C:\Misc\iAddress\data\Future Data" />
    '            </item>

    '            <item key="US">
    '               <value data="US" path="C:\Misc\iAddress\data\US" />
    '            </item>
    'iADdress.xml modOption alt4 setting is overriden by Registry setting as of [4.1.58 12/17/2023]
    '            <item key="CA">
    '               <value data="CA" path="C:\Misc\iAddress\data\CA" />
    '            </item>

    '            <item key="GB">
    '               <value data="GB" path="C:\Misc\iAddress\data\GB" />
    '            </item>

    '            <item key="OTHER">
    '               <value data="OTHER" path="C:\Misc\iAddress\data\Other" />
    '            </item>
    '         </option>
    Public Const XML_DATAPATH As String = "DataPath"
    ''' <summary>
    ''' Item keys under DataPath. Each must be spelled as a name in the enum list above.
    ''' </summary>
    Public Const XML_CURRENT_PATH As String = "Current"
    Public Const XML_FUTURE_PATH As String = "Future"

    ' Use Trefoil's MailOrderItemType.Translation enum names:
    '       <MailOrderItemTypeEnumNames> = "US","CA","GB","CN","IN","JP","S4","DN","NA","NB","NC"

    Public Const XML_US_DATA_PATH As String = "US"

    ' Use XBASE's enum Ixbase.oCharSet names as XML node names:
    '       <option name="XBaseCodePage">
    '         <item key="xbCodePage_ce">
    '            <value data="850" path="USA, Oem Code Page 850, Latin-1" />
    '        </item>
    '         <item key="xbCodePage_Central_Europe">
    '            <value data="1250" path="Europe, Windows Code Page 1250, Latin-2 Slavic" />
    '         </item>
    '         <item key="xbCodePage_ce_ansi">
    '            <value data="1252" path="Europe, Windows Code Page 1250, Latin-2 Slavic" />
    '         </item>
    '         <item key="xbCodePage_Cyrillic">
    '            <value data="1251" path="Cyrillic, Windows Code Page 1251" />
    '         </item>
    '         <item key="xbCodePage_Greek">
    '            <value data="1253" path="Greek, Windows Code Page 1253" />
    '         </item>
    '         <item key="xbCodePage_Turkish">
    '            <value data="1254" path="Turkish, Windows Code Page 1254" />
    '         </item>
    '      </option>
    '      <option name="DataCodePage">
    '         <item key="xbCodePage_Central_Europe_ansi">
    '            <value data="utf-8" path="Central Europe, Windows Code Page 1252, utf-8" />
    '         </item>
    '         <item key="xbCodePage_Central_Europe_oem">
    '            <value data="1250" path="Central Europe, Windows Code Page 1250, Latin-2 Slavic" />
    '         </item>
    '         <item key="xbCodePage_Cyrillic">
    '            <value data="1251" path="Cyrillic, Windows Code Page 1251" />
    '         </item>
    '         <item key="xbCodePage_Greek">
    '            <value data="1253" path="Greek, Windows Code Page 1253" />
    '         </item>
    '         <item key="xbCodePage_Turkish">
    '            <value data="1254" path="Turkish, Windows Code Page 1254" />
    '         </item>
    '         <item key="xbCodePage_Latin1">
    '            <value data="850" path="US, Oem Code Page 850, Latin-1" />
    '         </item>
    '      </option>


    Public Const XML_XBASE_CODE_PAGE As String = "DataCodePage"


    'Pallet thresholds
Public Const XML_REGISTRY_PALLET_WEIGHT_KG_MAX As String = "Pallet_Weight_kg_Max"       '50kg
Public Const XML_REGISTRY_PALLET_LETTERTAINER_MIN As String = "Pallet_Lettertainer_Min" '75x370x225
Public Const XML_REGISTRY_PALLET_LETTERTAINER_MAX As String = "Pallet_Lettertainer_Max" '98x400x225

Public Const XML_REGISTRY_PALLET_LETTERFLATAINER_MIN As String = "Pallet_Letterflatainer_Min"   '98x400x225
Public Const XML_REGISTRY_PALLET_LETTERFLATAINER_MAX As String = "Pallet_Letterflatainer_Max"   '180x220x210

Public Const XML_REGISTRY_PALLET_FLAT_TUB_MIN As String = "Pallet_Flat_Tub_Min"         '180x220x210
Public Const XML_REGISTRY_PALLET_FLAT_TUB_MAX As String = "Pallet_Flat_Tub_Max"         '240x220x300

''' <summary>
''' The 210 noted for this minimum is also the note on Monotainer_Height_mm_Max below.
''' </summary>
Public Const XML_REGISTRY_PALLET_HEIGHT_MM_MIN As String = "Pallet_Height_mm_Min"       '210
Public Const XML_REGISTRY_PALLET_HEIGHT_MM_MAX As String = "Pallet_Height_mm_Max"       '600

'Monotainer thresholds
Public Const XML_REGISTRY_MONOTAINER_WEIGHT_KG_MAX As String = "Monotainer_Weight_kg_Max" '50kg
Public Const XML_REGISTRY_MONOTAINER_LETTERTAINER_MIN As String = "Monotainer_Lettertainer_Min" '0
Public Const XML_REGISTRY_MONOTAINER_LETTERTAINER_MAX As String = "Monotainer_Lettertainer_Max" '98x400x225

Public Const XML_REGISTRY_MONOTAINER_LETTERFLATAINER_MIN_IN_PROV As String = "Monotainer_Letterflatainer_Min_In_Prov"     '98x400x225
Public Const XML_REGISTRY_MONOTAINER_LETTERFLATAINER_MIN_OUT_PROV As String = "Monotainer_Letterflatainer_Min_Out_Prov"   '180x220x210
Public Const XML_REGISTRY_MONOTAINER_LETTERFLATAINER_MAX As String = "Monotainer_Letterflatainer_Max"   '180x220x210

Public Const XML_REGISTRY_MONOTAINER_FLAT_TUB_MIN As String = "Monotainer_Flat_Tub_Min"         '180x220x210
Public Const XML_REGISTRY_MONOTAINER_FLAT_TUB_MAX As String = "Monotainer_Flat_Tub_Max"         '240x220x300

Public Const XML_REGISTRY_MONOTAINER_HEIGHT_MM_MIN As String = "Monotainer_Height_mm_Min"       '0
Public Const XML_REGISTRY_MONOTAINER_HEIGHT_MM_MAX As String = "Monotainer_Height_mm_Max"       '210

    '        '<option name="FillRateSettings">
    '           <item key="Use_Monotainers">
    '              <value data="YES" />
    '           </item>
    '           <item key="Monotainer_Weight_kg_Max">
    '              <value data="50" />
    '           </item>
    '           <item key="Monotainer_Lettertainer_Min">
    '              <value data="0" />
    '           </item>
    '           <item key="Monotainer_Lettertainer_Max">
    '              <value data="0" />
    '           </item>
    '           <item key="Monotainer_Letterflatainer_Min_In_Prov">
    '              <value data="0" />
    '           </item>
    '           <item key="Monotainer_Letterflatainer_Min_Out_Prov">
    '              <value data="98x400x225" />
    '           </item>
    '           <item key="Monotainer_Letterflatainer_Max">
    '              <value data="180x220x210" />
    '           </item>
    '           <item key="Monotainer_Flat_Tub_Min">
    '              <value data="180x220x210" />
    '           </item>
    '           <item key="Monotainer_Flat_Tub_Max">
    '              <value data="240x220x300" />
    '           </item>
    '           <item key="Monotainer_Height_mm_Min">
    '              <value data="0" />
    '           </item>
    '           <item key="Monotainer_Height_mm_Max">
    '              <value data="200" />
    '           </item>
    '        </option>
    '        <comments /> 

    Public Const XML_DELETE_AUTO_SAVE As String = "UseAutoDelete"    'section_global_options
    Public Const XML_NUM_DAYS_AUTO_DELETE As String = "AutoDeleteDays"    'section_global_options

    Public Const XML_DEFAULT_UNITS As String = "Default_Units"          'Default_Inch, Default_cm
    Public Const XML_CURRENT_LANGUAGE_IS As String = "Current_Language_is"

    Public Const XML_OEL_BUNDLE_POSITION As String = "OELBundlePosition"



End Module
