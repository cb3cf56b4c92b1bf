Imports System.Runtime.InteropServices

Module modTypes
    ''' <summary>
    ''' Schema types run 0 to 5. NO_SCHEMA is 0, the default of an unset Short, so a fresh Schema
    ''' reports no schema.
    ''' </summary>
    Public Const LABEL_FORMAT As Short = 5
    Public Const CSV_DELIMITED As Short = 4
    Public Const SPECIFY_DELIMITER As Short = 3
    Public Const FIXED_LENGTH As Short = 2
    Public Const TAB_DELIMITED As Short = 1
    Public Const NO_SCHEMA As Short = 0

    ' Types of justification for a text unit.
    Public Const JUST_LEFT As Short = 0
    Public Const JUST_RIGHT As Short = 1
    Public Const JUST_CENTER As Short = 2

    ' Case formats for a text unit.
    Public Const CASE_NONE As Short = 0
    ''' <summary>
    ''' CASE_NONE and JUST_LEFT are both 0, so a new ienv_Control or ienv_unit starts with no case
    ''' change and left justification.
    ''' </summary>
    Public Const CASE_UPPER As Short = 1

    ' Picture unit types.
    Public Const PICTURE_BOX As Short = 0

    ' Universal types of value occurances.
    Public Const CONSTANT_VALUE As Short = 0
    Public Const FIELD_VALUE As Short = 1

    ' Variable indices into text unit variables.
    Public Const NEWLINE_VALUE As Short = 2
    ''' <summary>
    ''' These continue after FIELD_VALUE, so the four kinds 0 to 3 stay distinct.
    ''' </summary>
    Public Const SINGLE_VALUE As Short = 3

    Public Const TYPE_TEXT_BOX As Short = 100

    Public Const TEMPLATE_TEXT As String = "Template"

    Public Const IMB_BARCODE As String = "USPSIMBStandard"
    Public Const PLANET_BARCODE_SM As String = "iBarPlanetsm"
    Public Const PLANET_BARCODE_MED As String = "iBarPlanetmed"
    Public Const PLANET_BARCODE_LG As String = "iBarPlanetlg"
    Public Const USPS_BARCODE_SM As String = "iBarUSPSsm"
    Public Const USPS_BARCODE_MED As String = "iBarUSPSmed"
    Public Const USPS_BARCODE_LG As String = "iBarUSPSlg"
    ''' <summary>
    ''' Element flags take 10 to 18, clear of TYPE_TEXT_BOX 100 and the print modes.
    ''' </summary>
    Public Const BARCODE_FLAG As Short = 10
    Public Const TEXTBOX_FLAG As Short = 11
    Public Const GRAPHIC_TEXTBOX_FLAG As Short = 12
    Public Const PICTURE_FLAG As Short = 13
    Public Const ROTATE_TEXT_FLAG As Short = 14
    Public Const CLUSTER_FLAG As Short = 15
    Public Const PERMIT_FLAG As Short = 16
    Public Const RESIZE_FLAG As Short = 17
    Public Const INDICIA_FLAG As Short = 18
    Public Const CLOSE_MARGIN As Short = 50

    ''' <summary>
    ''' Print modes use 200 to 205, apart from the element flags and the text box type.
    ''' </summary>
    Public Const PRINT_CANCELLED As Short = 200
    Public Const PRINT_CONTINOUS As Short = 201
    Public Const PRINT_TEMPLATE As Short = 202
    Public Const PRINT_OVERLAY As Short = 203
    Public Const PRINT_VARIABLE As Short = 204
    Public Const PRINT_FIRST_OVERLAY As Short = 205


    Public Const BLANK_LINES_UP As Short = 0
    Public Const BLANK_LINES_DOWN As Short = 1
    Public Const BLANK_LINES_DISPLAY As Short = 2

    ' Options for displaying the barcodes.
    Public Const BARCODE_MANUAL As Short = 0
    Public Const BARCODE_ABOVE As Short = 1
    Public Const BARCODE_BELOW As Short = 2

    ' Various BC sizes
    Public Const PERMIT_BOX_THICKNESS As Short = 8
    ''' <summary>
    ''' Measured in twips at 1440 to the inch, so 30 is 1/48 inch.
    ''' </summary>
    Public Const PERMIT_BOX_THICKNESS_TWIPS As Short = 30

    ' API Constants
    Public Const CCHDEVICENAME As Short = 32
    Public Const CCHFORMNAME As Short = 32
    Public Const DM_COPY As Short = 2
    ''' <summary>
    ''' The IN and OUT names alias the same bits, so modes combine with Or: DM_IN_BUFFER Or
    ''' DM_OUT_BUFFER gives 10.
    ''' </summary>
    Public Const DM_OUT_BUFFER As Short = DM_COPY
    Public Const DM_PROMPT As Short = 4
    Public Const DM_IN_PROMPT As Short = DM_PROMPT
    Public Const DM_MODIFY As Short = 8
    Public Const DM_IN_BUFFER As Short = DM_MODIFY

    Public Structure Schema

        Dim DelimitType As Short
        ''' <summary>
        ''' Starts as Nothing in a new Schema; allocate it before indexing.
        ''' </summary>
        Dim FixedCols() As Short
        Dim delimiter As String
        Dim numColumns As Short

    End Structure

    ' Used in the preview to store information about a control on the page.
    Public Structure ienv_Control

        Dim type As Short
        ' Specifies a control type (text or picture).
        Dim upperCase As Short
        ' Used to print all uppercase
        Dim blankLine As Short
        ' Used to set line spacing
        Dim unit() As ienv_unit

    End Structure

    ' Used to store a piece of text in a preview structure.
    Public Structure ienv_unit

        Dim text As String
        ' The actual text or field name.
        Dim justification As Short
        ''' <summary>
        ''' At 1440 twips per inch, 720 starts the text half an inch along the line.
        ''' </summary>
        Dim startPoint As Double
        ' Point on the line where the text should start.  In TWIPS.
        Dim type As Short
        ' Determines whether text is from a Lookup, File Array, Constant, etc.
        Dim FontName As String
        Dim fontBold As Boolean
        Dim fontItalic As Boolean
        Dim fontSize As Integer
        Dim fontStrikethru As Boolean
        Dim fontUnderline As Boolean

    End Structure

    Public Structure ienv_pic_unit

        Dim FileName As String

    End Structure

    ' Previewer data structure for use with IBAR OCX coolness
    Public Structure ienv_barcode

        Dim text As String
        Dim FontName As String
        Dim calCheckDigit As Boolean
        Dim fontSize As Short
        Dim Position As Short
        Dim textboxIndex As Short

    End Structure

    ' Previewer data structure for use with indicias.
    Public Structure ienv_indicia

        Dim mailType As String
        Dim CPCNumber As String
        Dim language As String

    End Structure

    Public Structure ienv_rotatetext

        Dim FontName As String
        Dim fontSize As Short
        Dim text As String
        Dim angle As Single
        Dim fontBold As Boolean
        Dim fontItalic As Boolean
        Dim fontStrikethru As Boolean
        Dim fontUnderline As Boolean

    End Structure

    Public Structure ienv_permit

        Dim mailType As String
        Dim paid As String
        Dim mailFromZip As String
        Dim permitCityState As String
        Dim permitNumber As String
        Dim permitTop As String
        Dim permitBottom As String

    End Structure

    Public Structure ienv_job

        Dim active As Boolean
        Dim FileName As String
        Dim bagBunCol As String
        Dim searchString As String
        Dim stateTemplate As Boolean
        Dim headerRow As Boolean

        'New fields added for iemailer.ocx
        Dim printerName As String
        Dim paperSize As Short
        Dim paperBin As Short
        Dim paperHeight As Double
        Dim paperWidth As Double
        Dim printQuality As Integer
        Dim orientation As Short

    End Structure

End Module
