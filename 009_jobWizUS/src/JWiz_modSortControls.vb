' Holds the sort wizard's shared display labels and a few public module-wide fields, together with
' the checks used for parcel pieces and sort forms. Parcel checking runs in two stages.
' CheckParcelSizeMachinable tests weight-tiered size limits, and only when those pass does it hand
' the same measurements to CheckMailClassParcels, which applies the limits of the mail class
' stored for the current JobNumber. Each stage returns the first failing message, or an empty
' string when the piece passes, so callers treat an empty result as success. CheckValues picks a
' form-specific checker by the form's exact type and returns that checker's message.
Partial Module JWiz_modSortControls

    'private file level variables for instructions
    Private instructionInfoText As String = String.Empty
    Private instructionErrorText As String = String.Empty
    ''' <summary>
    ''' Each label below is built once, when the module is first initialized, and cannot be
    ''' reassigned afterward; Friend access shares them across the assembly only.
    ''' </summary>
    Friend ReadOnly DISPLAY_USCUSTOMER_PERMITHOLDER As String = Lt("Permit Holder")
    Friend ReadOnly DISPLAY_USCUSTOMER_MAILINGAGENT As String = Lt("Mailing Agent")
    Friend ReadOnly DISPLAY_USCUSTOMER_MAILOWNER As String = Lt("Mail Owner")
    Friend ReadOnly DISPLAY_MAILCLASS_FCM As String = Lt("First Class Mail")
    Friend ReadOnly DISPLAY_MAILCLASS_MKT As String = Lt("Marketing Mail")
    Friend ReadOnly DISPLAY_MAILCLASS_PER As String = Lt("Periodical Mail")
    Friend ReadOnly DISPLAY_MAILCLASS_BPM As String = Lt("Bound Printed Matter")
    Friend ReadOnly DISPLAY_MAILCLASS_GRA As String = Lt("Ground Advantage")

    Friend ReadOnly DISPLAY_PIECETYPE_LTR As String = Lt("Letter")
    Friend ReadOnly DISPLAY_PIECETYPE_CRD As String = Lt("Card")
    Friend ReadOnly DISPLAY_PIECETYPE_FLT As String = Lt("Flat")
    Friend ReadOnly DISPLAY_PIECETYPE_PCL As String = Lt("Parcel")
    Friend ReadOnly DISPLAY_PIECETYPE_IRG As String = Lt("Irregular Parcel")
    Friend ReadOnly DISPLAY_PIECETYPE_CPP As String = Lt("Commercial Plus Parcel")
    Friend ReadOnly DISPLAY_PIECETYPE_MPC As String = Lt("Machinable Parcel")
    Friend ReadOnly DISPLAY_PIECETYPE_PCL_RECT As String = Lt("Rectangular Parcel")
    Friend ReadOnly DISPLAY_PIECETYPE_PCL_NRECT As String = Lt("Nonrectangular Parcel")
    Friend ReadOnly DISPLAY_PIECETYPE_PCL_SOFT As String = Lt("Soft Pack")
    Friend ReadOnly DISPLAY_PIECETYPE_PCL_TUBE As String = Lt("Tube or Roll")

    Friend ReadOnly DISPLAY_CONTAINERTYPE_MM As String = Lt("MM Letter Tray")
    Friend ReadOnly DISPLAY_CONTAINERTYPE_EMM As String = Lt("EMM Letter Tray")
    Friend ReadOnly DISPLAY_CONTAINERTYPE_EMM1 As String = Lt("EMM/MM Letter Trays")
    Friend ReadOnly DISPLAY_CONTAINERTYPE_FLT As String = Lt("Flat Tray")
    Friend ReadOnly DISPLAY_CONTAINERTYPE_SCK As String = Lt("Sacks")
    Friend ReadOnly DISPLAY_CONTAINERTYPE_NONE As String = Lt("None")

    Friend ReadOnly DISPLAY_PALLETIZATION_TOP As String = Lt("Trays on Pallets")
    Friend ReadOnly DISPLAY_PALLETIZATION_BOP As String = Lt("Bundles on Pallets")
    Friend ReadOnly DISPLAY_PALLETIZATION_SOP As String = Lt("Sacks on Pallets")
    Friend ReadOnly DISPLAY_PALLETIZATION_POP As String = Lt("Parcels on Pallets")

    Friend ReadOnly DISPLAY_CARRIERROUTE_NONE As String = Lt("No Carrier Route")
    Friend ReadOnly DISPLAY_CARRIERROUTE_ELOT As String = Lt("Use ELOT Sequencing")
    Friend ReadOnly DISPLAY_CARRIERROUTE_WALK As String = Lt("Use WALK Sequencing")

    Friend ReadOnly DISPLAY_HANDLING_MERGED As String = Lt("Merge all Mailings")
    Friend ReadOnly DISPLAY_HANDLING_COTRAY As String = Lt("Cotray Mailing")
    Friend ReadOnly DISPLAY_HANDLING_COSACK As String = Lt("Cosack Mailing")
    Friend ReadOnly DISPLAY_HANDLING_AUTONONAUTO As String = Lt("Automation & Non-Automation")
    Friend ReadOnly DISPLAY_HANDLING_BARCODENONBARCODE As String = Lt("Barcoded & Non-Barcoded")
    Friend ReadOnly DISPLAY_HANDLING_AUTO As String = Lt("Automation Only")
    Friend ReadOnly DISPLAY_HANDLING_BARCODE As String = Lt("Barcoded Only")
    Friend ReadOnly DISPLAY_HANDLING_NONAUTO As String = Lt("Non-Automation Only")
    Friend ReadOnly DISPLAY_HANDLING_NONBARCODE As String = Lt("Non-Barcoded Only")
    Friend ReadOnly DISPLAY_HANDLING_PRESORT As String = Lt("Presorted")
    Friend ReadOnly DISPLAY_HANDLING_NONPRESORT As String = Lt("NonPresorted")

    Friend ReadOnly DISPLAY_POSTAGETYPE_PERMITIMPRINT As String = Lt("Permit Imprint")
    Friend ReadOnly DISPLAY_POSTAGETYPE_PCPOSTAGE As String = Lt("PC Postage")
    Friend ReadOnly DISPLAY_POSTAGETYPE_PRECANCELEDSTAMP As String = Lt("Precanceled Stamp")
    Friend ReadOnly DISPLAY_POSTAGETYPE_FEDERALAGENCY As String = Lt("Federal Agency")
    Friend ReadOnly DISPLAY_POSTAGETYPE_METERED As String = Lt("Metered")
    Friend ReadOnly DISPLAY_POSTAGETYPE_SMARTMETER As String = Lt("Smart Meter")

    Friend ReadOnly DISPLAY_PAYMENT_BILLING As String = Lt("Billing")
    Friend ReadOnly DISPLAY_PAYMENT_COMMERCIALPLUPRICING As String = Lt("Commercial Plus Pricing")
    Friend ReadOnly DISPLAY_PAYMENT_DEBIT As String = Lt("Debit")
    Friend ReadOnly DISPLAY_PAYMENT_EPS As String = Lt("E.P.S.")
    Friend ReadOnly DISPLAY_PAYMENT_PLANTVERIFIEDDROPSHIPMENT As String = Lt("Plant Verified Drop Shipment")
    Friend ReadOnly DISPLAY_PAYMENT_OTHER As String = Lt("Other")


    ''' <summary>
    ''' These are public module fields, so one value of each is shared by every caller for the life
    ''' of the program.
    ''' </summary>
    Public screenInProgression As Short
    Public runningSortAsPart As Boolean
    Public lastSortMovement As Short

    ''' <summary>
    ''' A single ServiceTypeCodes instance is created when the module initializes and is shared
    ''' through this public field.
    ''' </summary>
    Public STC As New ServiceTypeCodes

    Public Sub MovePBarCaption(ByVal currentProgress As Double, ByVal value As String)


    End Sub

    ''' <summary>
    ''' Returns the first machinability failure for a parcel, with weight w in ounces and length,
    ''' height and thickness in inches, choosing limits by weight tier: under 3.5, 3.5 to under 5, 5
    ''' to under 6, and 6 or more. None of the ByRef arguments is assigned here, so the caller's
    ''' values stay as passed. For example w=4, l=6.5, h=4, t=2 falls in the 3.5 to 5 tier, passes
    ''' all three ranges, and then goes on to the mail class checks.
    ''' </summary>
    Public Function CheckParcelSizeMachinable(ByRef w As Double, ByRef l As Double, ByRef h As Double, ByRef t As Double) As String
        Dim errorString As String = String.Empty
        ' A zero in any measurement returns an empty string at once, so a piece with incomplete
        ' measurements skips both stages and reads as passing.
        If (w = 0 OrElse l = 0 OrElse h = 0) OrElse t = 0 Then Return String.Empty

        ' Tiers are tested from lightest upward, so each later branch only sees weights at or
        ' above the previous bound; a negative weight also lands in this first branch.
        If w < 3.5 Then 'less than 3.5 oz
            errorString = Lt("Parcels must weigh at least 3.5oz  DMM 201.7.5.2")
        ElseIf w < 5 Then  ' 3.5 - 5 oz
            'check within values
            If l < 6 Or l > 7 Then '6-7 in
                ' Only the first failing dimension is reported, and length is tested before height
                ' and thickness, so a piece wrong in several ways shows just the length message.
                errorString = Lt("Lightweight parcels between 3.5-5oz must have a length between 6 And 7 inches.") & Environment.NewLine & Le("DMM 201.7.5.2b")
            ElseIf h < 3.5 Or h > 5 Then '3.5-5 in
                errorString = Lt("Lightweight parcels between 3.5-5oz must have a height between 3.5 And 5 inches.") & Environment.NewLine & Le("DMM 201.7.5.2b")
            ElseIf t < 1.5 Or t > 3 Then ' 1.5-3 in
                errorString = Lt("Lightweight parcels between 3.5-5oz must have a thickness between 1.5 And 3 inches.") & Environment.NewLine & Le("DMM 201.7.5.2b")
            End If
        ElseIf w < 6 Then
            If l < 6 Or l > 12 Then  '6-12in
                ' This tier follows the same pattern with wider ranges; for example w=5.5, l=10,
                ' h=4, t=0.5 fails on thickness because 0.5 is below 0.75.
                errorString = Lt("Lightweight parcels between 5-6oz must have a length between 6 And 12 inches.") & Environment.NewLine & Le("DMM 201.7.5.2c")
            ElseIf h < 3.5 Or h > 9 Then   '3.5 -9in
                errorString = Lt("Lightweight parcels between 5-6oz must have a height between 3.5 And 9 inches.") & Environment.NewLine & Le("DMM 201.7.5.2c")
            ElseIf t < 0.75 Or t > 6 Then  '0.75-6in
                errorString = Lt("Lightweight parcels between 5-6oz must have a thickness between 0.75 And 6 inches.") & Environment.NewLine & Le("DMM 201.7.5.2c")
            End If
        Else '6 oz or more
            If l < 6 Or l > 27 Then   '6 - 27 in
                ' For 6 oz and heavier, length and thickness are tested before the weight ceiling,
                ' so an overweight piece with a bad length reports the length error first.
                errorString = Lt("Machinable parcels 6oz Or more must have a length between 6 And 27 inches.") & Environment.NewLine & Le("DMM 201.7.5.1")
            ElseIf t < 0.25 Or t > 17 Then ' 0.25 - 17in
                errorString = Lt("Machinable parcels 6oz Or more must have a thickness between 0.25 And 17 inches.") & Environment.NewLine & Le("DMM 201.7.5.1")
            ElseIf w > 400 Then 'MAXIMUM WEIGHT MACHINABLE
                ' 400 oz is 25 lb at 16 oz per pound, which matches the message.
                errorString = Lt("Machinable parcels cannot have a weight greater than 25lbs.") & Environment.NewLine & Le("DMM 201.7.5.1b")
            ElseIf t = 0.25 And (h < 3.5 Or h > 17) Then '3.5 - 17 in - ONLY  IF THICKNESS IS a 1/4 in
                ' The exact 1/4 inch case must come before the general height test. With w=8,
                ' l=10, t=0.25, h=3.2 this branch fails because 3.2 is under 3.5, while the same
                ' piece with t=0.3 passes the general 3 to 17 inch range.
                errorString = Lt("Machinable parcels 6oz Or more with a thickness of exactly 1/4"" must have a height between 3.5 And 17 inches.") & Environment.NewLine & Le("DMM 201.7.5.1")
            ElseIf h < 3 Or h > 17 Then ' 3 - 17 in
                errorString = Lt("Machinable parcels 6oz Or more must have a height between 3 And 17 inches.") & Environment.NewLine & Le("DMM 201.7.5.1")
            End If
        End If

        If String.IsNullOrWhiteSpace(errorString) Then
            ' Mail class limits run only after every machinability test has passed, so the caller
            ' gets the first failure across both stages.
            errorString = CheckMailClassParcels(w, l, h, t)
        End If
        Return errorString
    End Function

    ''' <summary>
    ''' Returns the first failing limit for the mail class of the current JobNumber. Any class other
    ''' than 100, 101, 103 or 111 returns the unsupported message, so a parcel that passed machinability
    ''' still fails under those classes.
    ''' </summary>
    Private Function CheckMailClassParcels(ByRef w As Double, ByRef l As Double, ByRef h As Double, ByRef t As Double) As String
        Dim errorString As String = String.Empty

        If String.IsNullOrWhiteSpace(errorString) Then

            ' The class is read from the job flow entry indexed by the current JobNumber, so
            ' JobNumber must point at the job being edited before this is called; the codes are
            ' compared in the order 100, 101, 103, 111.
            If typeAutomate.JobFlow(JobNumber).USSortOptions.MailClass = 100 Then  'First Class Mail
                If w > 16 Then
                    errorString = Lt("First Class parcels must have a weight of 16 oz Or less.") & Environment.NewLine & Le("DMM 201.8.3.1")
                ElseIf l > 22 Then
                    errorString = Lt("First Class parcels must have a length of 22"" Or less.") & Environment.NewLine & Le("DMM 201.8.3.2d")
                ElseIf h > 18 Then
                    errorString = Lt("First Class parcels must have a height of 18"" Or less.") & Environment.NewLine & Le("DMM 201.8.3.2d")
                ElseIf t > 15 Then
                    errorString = Lt("First Class parcels must have a thickness of 12"" Or less.") & Environment.NewLine & Le("DMM 201.8.3.2d")
                End If
            ElseIf typeAutomate.JobFlow(JobNumber).USSortOptions.MailClass = 101 Then 'Marketing Mail
                If w > 16 Then
                    errorString = Lt("Marketing parcels must have a weight of 16 oz Or less") & Environment.NewLine & Le("DMM 201.8.4.1")
                ElseIf t <= 0.25 And h < 3.5 Then  'dimensions for Irregular Parcels
                    errorString = Lt("Marketing parcels with a thickness of 1/4"" Or less must have a height greater than 3.5"".") & Environment.NewLine & Le("DMM 201.8.4.2a")
                ElseIf h > 9 Then  'dimensions for Irregular Parcels
                    errorString = Lt("Marketing parcels must have a height of 9"" Or less") & Environment.NewLine & Le("DMM 201.8.4.2a")
                ElseIf t <= 0.25 And l < 5 Then  'dimensions for Irregular Parcels
                    ' This test only applies to pieces 1/4 inch thick or thinner; a thicker piece
                    ' shorter than 5 inches passes here and is then held only to the 12 inch
                    ' maximum.
                    errorString = Lt("Marketing parcels with a thickness of 1/4"" Or less must have a length greater than 5"".") & Environment.NewLine & Le("DMM 201.8.4.2b")
                ElseIf l > 12 Then  'dimensions for Irregular Parcels
                    errorString = Lt("Marketing parcels must have a length of 12"" Or less.") & Environment.NewLine & Le("DMM 201.8.4.2b")
                ElseIf t < 0.009 Or t > 2 Then  'dimensions for Irregular Parcels
                    errorString = Lt("Marketing parcels must have a thickness between 0.009 And 2 inches.") & Environment.NewLine & Le("DMM 201.8.4.2c")
                End If
            ElseIf typeAutomate.JobFlow(JobNumber).USSortOptions.MailClass = 103 Then 'Bound Printed Matter
                If w > 240 Then '15lbs = 240 oz
                    errorString = Lt("Parcels mailed at Bound Printed Matter prices may Not weigh more than 15lbs.") & Environment.NewLine & Le("DMM 201.8.6")
                End If
            ElseIf typeAutomate.JobFlow(JobNumber).USSortOptions.MailClass = 111 Then 'Ground Advantage: weight, length and girth are checked on the piece screen
            Else
                'mail class does Not support parcel pricing
                errorString = Lt("Selected mail class does Not support parcels.")
            End If
        End If

        Return errorString
    End Function

    ''' <summary>
    ''' Routes checking to the routine for the given form and returns its message; a form of any
    ''' other type gets an empty string. The test compares exact runtime types, so a form derived
    ''' from one of these three classes falls through to the empty result. The record count
    ''' replacement on the next line runs on every call, before dispatch, whatever form is passed.
    ''' </summary>
    Public Function CheckValues(ByRef frm As Windows.Forms.Form, ByRef currentlyShowing As Short) As String
        If globalRecordCount = 0 Then globalRecordCount = 1000 'github 736- must be something greater than 0.  But 1000 because screen change is quoted against that number.
        If frm.GetType Is GetType(FormSortation) Then
            ' This assignment relies on an implicit conversion from Form, which holds because the
            ' exact type was matched just above.
            Dim f As FormSortation = frm
            Return CheckFormSortationStuff(f, currentlyShowing)
        ElseIf frm.GetType Is GetType(FormSortElectronicFiles) Then
            Dim f As FormSortElectronicFiles = frm
            Return CheckFormSortElectronicFilesStuff(f, currentlyShowing)
        ElseIf frm.GetType Is GetType(FormSortSummaryScreen) Then
            Dim f As FormSortSummaryScreen = frm
            Return CheckFormSortSummaryStuff(f, currentlyShowing)
        End If
        Return String.Empty
    End Function

End Module
