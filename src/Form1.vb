''' <summary>
''' Runs a digital I/O panel for PCI1230 cards. The constructor builds two grids of 32 check boxes,
''' probes card numbers for ones that open, lists them in the card combo box and then starts Timer1.
''' Each tick packs the DO boxes into a 32-bit mask, writes it to the selected card, reads that
''' card's inputs and mirrors each input bit onto its DI box. The combo box entries are added in the
''' same order as m_cardId, so a selected index maps straight to a card number.
''' </summary>
Public Class Form1
    Private m_CheckBoxDI(32) As CheckBox
    Private m_CheckBoxDO(32) As CheckBox

    ''' <summary>
    ''' Card numbers that opened successfully, in probe order; the timer indexes it with the combo
    ''' box's selected index.
    ''' </summary>
    Private m_cardId As ArrayList

    Public Sub New()
        InitializeComponent()

        '
        '        Add any constructor code after InitializeComponent call
        '
        m_cardId = New ArrayList()

        ' Layout puts 8 boxes per row, with x = 20 + column * vGap and rows at y = 20, 50, 80,
        ' 110. For example, DI13 is in column 5 of row 2, which places it at (320, 50).
        Dim vGap As Integer = 60
        Dim vSize As System.Drawing.Size = New System.Drawing.Size(50, 25)
        Dim intCount As Integer
        For intCount = 0 To 7
            m_CheckBoxDI(intCount) = New CheckBox()
            m_CheckBoxDI(intCount).Size = vSize
            m_CheckBoxDI(intCount).Location = New System.Drawing.Point(20 + intCount * vGap, 20)
            m_CheckBoxDI(intCount).Text = "DI" & intCount.ToString
            Me.GroupBoxDin.Controls.Add(m_CheckBoxDI(intCount))
        Next

        For intCount = 8 To 15
            m_CheckBoxDI(intCount) = New CheckBox()
            m_CheckBoxDI(intCount).Size = vSize
            m_CheckBoxDI(intCount).Location = New System.Drawing.Point(20 + (intCount - 8) * vGap, 50)
            m_CheckBoxDI(intCount).Text = "DI" & intCount.ToString
            Me.GroupBoxDin.Controls.Add(m_CheckBoxDI(intCount))
        Next

        For intCount = 16 To 23
            m_CheckBoxDI(intCount) = New CheckBox()
            m_CheckBoxDI(intCount).Size = vSize
            m_CheckBoxDI(intCount).Location = New System.Drawing.Point(20 + (intCount - 16) * vGap, 80)
            m_CheckBoxDI(intCount).Text = "DI" & intCount.ToString
            Me.GroupBoxDin.Controls.Add(m_CheckBoxDI(intCount))
        Next

        For intCount = 24 To 31
            m_CheckBoxDI(intCount) = New CheckBox()
            m_CheckBoxDI(intCount).Size = vSize
            m_CheckBoxDI(intCount).Location = New System.Drawing.Point(20 + (intCount - 24) * vGap, 110)
            m_CheckBoxDI(intCount).Text = "DI" & intCount.ToString
            Me.GroupBoxDin.Controls.Add(m_CheckBoxDI(intCount))
        Next

        For intCount = 0 To 7
            m_CheckBoxDO(intCount) = New CheckBox()
            m_CheckBoxDO(intCount).Size = vSize
            m_CheckBoxDO(intCount).Location = New System.Drawing.Point(20 + intCount * vGap, 20)
            m_CheckBoxDO(intCount).Text = "DO" & intCount.ToString
            Me.GroupBoxDout.Controls.Add(m_CheckBoxDO(intCount))
        Next

        For intCount = 8 To 15
            m_CheckBoxDO(intCount) = New CheckBox()
            m_CheckBoxDO(intCount).Size = vSize
            m_CheckBoxDO(intCount).Location = New System.Drawing.Point(20 + (intCount - 8) * vGap, 50)
            m_CheckBoxDO(intCount).Text = "DO" & intCount.ToString
            Me.GroupBoxDout.Controls.Add(m_CheckBoxDO(intCount))
        Next

        For intCount = 16 To 23
            m_CheckBoxDO(intCount) = New CheckBox()
            m_CheckBoxDO(intCount).Size = vSize
            m_CheckBoxDO(intCount).Location = New System.Drawing.Point(20 + (intCount - 16) * vGap, 80)
            m_CheckBoxDO(intCount).Text = "DO" & intCount.ToString
            Me.GroupBoxDout.Controls.Add(m_CheckBoxDO(intCount))
        Next

        For intCount = 24 To 31
            m_CheckBoxDO(intCount) = New CheckBox()
            m_CheckBoxDO(intCount).Size = vSize
            m_CheckBoxDO(intCount).Location = New System.Drawing.Point(20 + (intCount - 24) * vGap, 110)
            m_CheckBoxDO(intCount).Text = "DO" & intCount.ToString
            Me.GroupBoxDout.Controls.Add(m_CheckBoxDO(intCount))
        Next

        ' The DI boxes stay enabled, but each timer tick overwrites their Checked state from the
        ' card, so a user's clicks on them do not last.
        For intCount = 0 To 31
            m_CheckBoxDI(intCount).Enabled = True
        Next

        Dim cardNo As Integer

        ' The list is cleared before probing so that it holds only cards found in this pass.
        m_cardId.Clear()
        For cardNo = 0 To 15
            ' Only card numbers 0 to 15 are tried, and only those whose open call returns
            ' PCI1230Success are listed.
            If (PCI1230.Pci1230Open(cardNo) = PCI1230.PCI1230Success) Then
                m_cardId.Add(cardNo)
            End If
        Next
        If (m_cardId.Count > 0) Then
            For iCount As Integer = 0 To m_cardId.Count - 1
                ComboBoxCardNo.Items.Add(m_cardId.Item(iCount).ToString)
            Next
            ' The first card that opened becomes the active card. When nothing opened, the combo
            ' box stays empty and no index is set.
            ComboBoxCardNo.SelectedIndex = 0
        Else
            MsgBox("未找到控制卡！")
        End If

        ' The timer is started last, after the boxes and the card list exist, because the tick
        ' handler reads both.
        Timer1.Enabled = True
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim cardIndex As Integer
        Dim dibuf As UInteger

        Dim dobuf As UInteger = 0
        dibuf = 0
        Dim intCount As Integer

        ' Bit n of dobuf mirrors box DOn. For example, checking DO0 and DO3 gives 1 + 8 = 9.
        For intCount = 0 To 31 Step 1
            If (m_CheckBoxDO(intCount).Checked = True) Then
                dobuf = CType((dobuf + Math.Pow(2, intCount)), UInteger)
            End If
        Next

        cardIndex = ComboBoxCardNo.SelectedIndex

        ' The write and the read are skipped when no card was found. In that case dibuf stays 0
        ' and every DI box is cleared below.
        If (m_cardId.Count > 0) Then
            'Call PCI-1230 to write Digital output data
            PCI1230.Pci1230Write(CType(m_cardId.Item(cardIndex), UInteger), dobuf)
            'Call PCI-1230 to read Digital input data.
            PCI1230.Pci1230Read(CType(m_cardId.Item(cardIndex), UInteger), dibuf)
        End If

        ' Show the current DI status
        For intCount = 0 To 31 Step 1
            ' Each DI box is set from bit n of the value read, so a read of 5 checks DI0 and DI2
            ' only.
            If ((dibuf And Math.Pow(2, intCount)) <> 0) Then
                m_CheckBoxDI(intCount).Checked = True
            Else
                m_CheckBoxDI(intCount).Checked = False
            End If

        Next
    End Sub
End Class
