' Saves, hides and later restores the Visible state of the main form's record-count and date
' statistics labels. SetInvisible first copies each label's Visible value into a matching private
' Boolean property, then hides that label, and does this only while IsSet is False. SetVisible
' writes the saved values back, and ClearVisibilitySet resets the flag. The calls must run in the
' order SetInvisible, SetVisible, ClearVisibilitySet. If the reset is skipped, later SetInvisible
' calls hide nothing. A label that was already hidden before SetInvisible stays hidden after
' SetVisible, and one that was shown comes back shown.
Partial Class FormMainMenu2
    Inherits System.Windows.Forms.Form

    Partial Private Class InfoControlsVisibility

        ''' <summary>
        ''' Each property holds the Visible value a statistics label had before SetInvisible hid
        ''' it, so SetVisible restores that state rather than showing every label.
        ''' </summary>
        Private Property LblUnSortableRecordCount As Boolean
        Private Property LblSortedCountWord As Boolean
        Private Property LblSortedRecordCount As Boolean

#Region "DLV DMD "
        ''' <summary>
        ''' Saved values for the two DMD date label pairs, each a caption label followed by its data
        ''' label, in the order both methods walk them.
        ''' </summary>
        Private Property LblDMDDates As Boolean
        Private Property LblDMDDatesData As Boolean
        Private Property LblDMDDatesFuture As Boolean
        Private Property LblDMDDatesFutureData As Boolean

#End Region

#Region "USCOR "
        Private Property LblUSCorDate As Boolean
        Private Property LblUSCorDateData As Boolean
#End Region

#Region "USLKP "
        Private Property LblUSLookupDate As Boolean
        Private Property LblUSLookupDateData As Boolean
#End Region

#Region "USSRT "
        Private Property LblUSSortDate As Boolean
        Private Property LblUSSortDateData As Boolean
#End Region

        ''' <summary>
        ''' True from the first SetInvisible until ClearVisibilitySet; it keeps the saved values
        ''' from being overwritten.
        ''' </summary>
        Private _IsSet As Boolean
        ''' <summary>
        ''' The property is read-only, so _IsSet changes only through SetInvisible and
        ''' ClearVisibilitySet.
        ''' </summary>
        Public ReadOnly Property IsSet As Boolean
            Get
                Return _IsSet
            End Get
        End Property

        ''' <summary>
        ''' The object starts unset so that the first SetInvisible captures the labels' current
        ''' state.
        ''' </summary>
        Public Sub New()
            _IsSet = False
        End Sub

        ''' <summary>
        ''' In each pair of lines the Visible value is read before it is set to False; swapping the
        ''' two lines would save False, and SetVisible would then leave that label hidden.
        ''' </summary>
        Public Sub SetInvisible(ByRef frm As FormMainMenu2)
            ' Without this guard, a second call would save False for labels this method already
            ' hid, and the original state would be lost.
            If Not IsSet Then
                LblRecordCountWord = frm.lblRecordCountWord.Visible
                frm.lblRecordCountWord.Visible = False
                LblRecordCount = frm.lblRecordCount.Visible
                frm.lblRecordCount.Visible = False

                LblUnSortableCountWord = frm.lblUnSortableCountWord.Visible
                frm.lblUnSortableCountWord.Visible = False
                LblUnSortableRecordCount = frm.lblUnSortableRecordCount.Visible
                frm.lblUnSortableRecordCount.Visible = False

                LblSortedCountWord = frm.lblSortedCountWord.Visible
                frm.lblSortedCountWord.Visible = False
                LblSortedRecordCount = frm.lblSortedRecordCount.Visible
                frm.lblSortedRecordCount.Visible = False

                LblDMDDates = frm.lblDMDDates.Visible
                frm.lblDMDDates.Visible = False
                LblDMDDatesData = frm.lblDMDDatesData.Visible
                frm.lblDMDDatesData.Visible = False
                LblDMDDatesFuture = frm.lblDMDDatesFuture.Visible
                frm.lblDMDDatesFuture.Visible = False
                LblDMDDatesFutureData = frm.lblDMDDatesFutureData.Visible
                frm.lblDMDDatesFutureData.Visible = False

                LblUSCorDate = frm.lblUSCorDate.Visible
                frm.lblUSCorDate.Visible = False
                LblUSCorDateData = frm.lblUSCorDateData.Visible
                frm.lblUSCorDateData.Visible = False

                LblUSLookupDate = frm.lblUSLookupDate.Visible
                frm.lblUSLookupDate.Visible = False
                LblUSLookupDateData = frm.lblUSLookupDateData.Visible
                frm.lblUSLookupDateData.Visible = False

                LblUSSortDate = frm.lblUSSortDate.Visible
                frm.lblUSSortDate.Visible = False
                LblUSSortDateData = frm.lblUSSortDateData.Visible
                frm.lblUSSortDateData.Visible = False


                ' The flag is raised only after every label has been saved and hidden.
                _IsSet = True
            End If
        End Sub
        ''' <summary>
        ''' Does nothing without a prior SetInvisible. IsSet stays True, so a later SetInvisible
        ''' hides nothing until ClearVisibilitySet is called.
        ''' </summary>
        Public Sub SetVisible(ByRef frm As FormMainMenu2)
            If IsSet Then
                frm.lblRecordCountWord.Visible = LblRecordCountWord
                frm.lblRecordCount.Visible = LblRecordCount
                frm.lblUnSortableCountWord.Visible = LblUnSortableCountWord
                frm.lblUnSortableRecordCount.Visible = LblUnSortableRecordCount
                frm.lblSortedCountWord.Visible = LblSortedCountWord
                frm.lblSortedRecordCount.Visible = LblSortedRecordCount

                frm.lblDMDDates.Visible = LblDMDDates
                frm.lblDMDDatesData.Visible = LblDMDDatesData
                frm.lblDMDDatesFuture.Visible = LblDMDDatesFuture
                frm.lblDMDDatesFutureData.Visible = LblDMDDatesFutureData

                frm.lblUSCorDate.Visible = LblUSCorDate
                frm.lblUSCorDateData.Visible = LblUSCorDateData

                frm.lblUSLookupDate.Visible = LblUSLookupDate
                frm.lblUSLookupDateData.Visible = LblUSLookupDateData

                frm.lblUSSortDate.Visible = LblUSSortDate
                frm.lblUSSortDateData.Visible = LblUSSortDateData
            End If
        End Sub

        ''' <summary>
        ''' Call after SetVisible so the next SetInvisible saves fresh visibility values.
        ''' </summary>
        Public Sub ClearVisibilitySet()
            ' This clears only the flag; the old saved values stay until the next SetInvisible
            ' overwrites them.
            _IsSet = False
        End Sub

    End Class

End Class
