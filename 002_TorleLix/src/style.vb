' Applies a colour and visual-style scheme to Windows Forms and C1 controls, chosen by the global
' layout setting. SetStyleToControl picks a palette in its Select Case, sets the colours of the
' control it receives according to the control's type, and then passes the control's children to
' SetMyStyle. SetMyStyle calls SetStyleToControl on each child and descends into any child that
' has children of its own. Calling SetStyleToControl on a form therefore styles the whole control
' tree beneath it.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Ribbon

''' <summary>
''' Modul zur Formatierung der Oberfläche
''' </summary>
''' <remarks>
''' einzige Stelle, um Design gesammelt vorzugeben
''' </remarks>
Friend Module style

    ''' <summary>
    ''' Walks a control collection depth first and styles each control before its own children, so a
    ''' container gets its colours before the controls inside it.
    ''' </summary>
    Private Sub SetMyStyle(ByVal ccc As System.Windows.Forms.Control.ControlCollection)
        For Each ctlc As Control In ccc
            SetStyleToControl(ctlc)
            If ctlc.Controls.Count > 0 Then
                SetMyStyle(ctlc.Controls)
            End If
        Next ctlc
    End Sub

    ''' <summary>
    ''' Styles one control and, through SetMyStyle, everything it contains. The palette is rebuilt
    ''' from GlobalDefinition.m_VisualLayout on every call, so calling this again after the layout
    ''' changes restyles the tree. Returns True on every path.
    ''' </summary>
    Public Function SetStyleToControl(ByVal ctl As Control) As Boolean
        Dim DialogStyle As C1.Win.C1Command.VisualStyle
        Dim backClientColor, backControlColor, foreSelectColor, foreColor, groupForeColor, gridBackColor As Color
        Dim gridVisualStyle As C1.Win.C1FlexGrid.VisualStyle
        Dim ribbnVisualStyle As C1.Win.C1Ribbon.VisualStyle

        ' If the layout matches none of the three cases, every colour stays Color.Empty and the
        ' three visual styles keep their enum zero value. Those defaults are then assigned below.
        Select Case GlobalDefinition.m_VisualLayout
            Case mC_Layout_Office2007Blue
                DialogStyle = CType(2, C1.Win.C1Command.VisualStyle)
                gridVisualStyle = CType(2, C1.Win.C1FlexGrid.VisualStyle)
                ribbnVisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2007Blue
                foreSelectColor = Color.SteelBlue
                backClientColor = Color.DarkBlue
                groupForeColor = Color.DarkGreen

                foreColor = Color.Ivory
                gridBackColor = Color.AliceBlue
                backControlColor = Color.AliceBlue

            ' The Silver layout uses the Office2007Black ribbon style and the same dialog and grid
            ' style values as the next layout, so only the colours tell the two apart.
            Case mC_Layout_Office2007Silver
                DialogStyle = CType(4, C1.Win.C1Command.VisualStyle)
                gridVisualStyle = CType(3, C1.Win.C1FlexGrid.VisualStyle)
                ribbnVisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2007Black
                foreSelectColor = Color.DarkSlateGray
                backClientColor = Color.Black
                groupForeColor = Color.DarkSlateGray
                foreColor = Color.WhiteSmoke

                backControlColor = Color.LightGray
                gridBackColor = Color.LightGray

            Case mC_Layout_Office2007Zennelia
                DialogStyle = CType(4, C1.Win.C1Command.VisualStyle)
                gridVisualStyle = CType(3, C1.Win.C1FlexGrid.VisualStyle)
                ribbnVisualStyle = C1.Win.C1Ribbon.VisualStyle.Office2007Black
                foreSelectColor = Color.MediumPurple
                backClientColor = Color.DarkMagenta
                groupForeColor = Color.MediumPurple
                foreColor = Color.WhiteSmoke
                backControlColor = Color.WhiteSmoke
                gridBackColor = Color.WhiteSmoke

        End Select


        Dim bInternStyle = True

        ' The colours are crossed here: backClientColor becomes the text colour and foreColor the
        ' background. Under Office2007Blue a combo box therefore shows DarkBlue text on Ivory.
        If TypeOf ctl Is System.Windows.Forms.ComboBox Then
            Dim cbo As ComboBox = DirectCast(ctl, ComboBox)
            cbo.ForeColor = backClientColor
            cbo.BackColor = foreColor
        End If

        If TypeOf ctl Is System.Windows.Forms.Label Then
            Dim lbl As Label = DirectCast(ctl, Label)
            lbl.ForeColor = backClientColor
            lbl.BackColor = backControlColor
        End If

        If TypeOf ctl Is System.Windows.Forms.Button Then
            Dim btn As System.Windows.Forms.Button = DirectCast(ctl, Button)
            btn.ForeColor = backClientColor
        End If

        If TypeOf ctl Is System.Windows.Forms.RadioButton Then
            Dim rb As System.Windows.Forms.RadioButton = DirectCast(ctl, RadioButton)
            rb.ForeColor = backClientColor
            rb.BackColor = backControlColor
        End If

        ' A CheckedListBox is also a ListBox, so it passes both this test and the next one, and
        ' both assign the same foreSelectColor text on a foreColor background.
        If TypeOf ctl Is System.Windows.Forms.ListBox Then
            Dim lb As ListBox = DirectCast(ctl, System.Windows.Forms.ListBox)
            lb.ForeColor = foreSelectColor
            lb.BackColor = foreColor
        End If

        If TypeOf ctl Is System.Windows.Forms.CheckedListBox Then
            Dim lb As CheckedListBox = DirectCast(ctl, System.Windows.Forms.CheckedListBox)
            lb.ForeColor = foreSelectColor
            lb.BackColor = foreColor
        End If

        ' A GroupBox that matches here is matched again further down, and that later block
        ' overwrites both colours with groupForeColor and backControlColor.
        If TypeOf ctl Is System.Windows.Forms.GroupBox Then
            Dim lb As GroupBox = DirectCast(ctl, System.Windows.Forms.GroupBox)
            lb.ForeColor = foreSelectColor
            lb.BackColor = foreColor
        End If

        If TypeOf ctl Is System.Windows.Forms.TextBox Then
            Dim txt As TextBox = DirectCast(ctl, TextBox)
            ' Read-only and editable text boxes differ only in text colour. Under Office2007Blue,
            ' read-only boxes get SteelBlue and editable ones DarkBlue, both on Ivory.
            If txt.ReadOnly Then
                txt.ForeColor = foreSelectColor
            Else
                txt.ForeColor = backClientColor
            End If
            txt.BackColor = foreColor
        End If

        If TypeOf ctl Is System.Windows.Forms.CheckBox Then
            Dim lb As System.Windows.Forms.CheckBox = DirectCast(ctl, CheckBox)
            lb.ForeColor = backClientColor
            lb.BackColor = backControlColor
        End If

        ' Normal rows use foreColor and alternate rows use gridBackColor, which equals
        ' backControlColor in all three layouts. Alternate rows copy the normal font, so the row
        ' banding changes only the colour.
        If TypeOf ctl Is C1.Win.C1FlexGrid.C1FlexGrid Then
            Dim gr As C1.Win.C1FlexGrid.C1FlexGrid = DirectCast(ctl, C1.Win.C1FlexGrid.C1FlexGrid)
            gr.ForeColor = foreSelectColor
            gr.BackColor = backControlColor
            gr.VisualStyle = gridVisualStyle

            gr.Styles.EmptyArea.BackColor = gridBackColor
            gr.Styles.Normal.BackColor = foreColor
            gr.Styles.Alternate.BackColor = gridBackColor
            gr.Styles.Alternate.Font = gr.Styles.Normal.Font

        End If

        ' Ribbon forms and status bars both follow ribbnVisualStyle, but only the form also gets a
        ' background colour.
        If TypeOf ctl Is C1.Win.C1Ribbon.C1RibbonForm Then
            Dim rb As C1.Win.C1Ribbon.C1RibbonForm = DirectCast(ctl, C1.Win.C1Ribbon.C1RibbonForm)
            rb.VisualStyle = ribbnVisualStyle
            rb.BackColor = backControlColor
        End If

        If TypeOf ctl Is C1.Win.C1Ribbon.C1StatusBar Then
            Dim rb As C1.Win.C1Ribbon.C1StatusBar = DirectCast(ctl, C1.Win.C1Ribbon.C1StatusBar)
            rb.VisualStyle = ribbnVisualStyle
        End If

        If TypeOf ctl Is C1.Win.C1Command.C1DockingTab Then
            Dim rb As C1.Win.C1Command.C1DockingTab = DirectCast(ctl, C1.Win.C1Command.C1DockingTab)
            rb.VisualStyle = DialogStyle
            rb.ForeColor = foreSelectColor
            rb.BackColor = backControlColor
        End If

        If TypeOf ctl Is C1.Win.C1Command.C1DockingTabPage Then
            Dim rb As C1.Win.C1Command.C1DockingTabPage = DirectCast(ctl, C1.Win.C1Command.C1DockingTabPage)
            rb.ForeColor = backClientColor
            rb.BackColor = backControlColor
        End If

        If TypeOf ctl Is System.Windows.Forms.GroupBox Then
            Dim gb As System.Windows.Forms.GroupBox = DirectCast(ctl, System.Windows.Forms.GroupBox)
            gb.ForeColor = groupForeColor
            gb.BackColor = backControlColor

        End If

        ' Descends into the children after the control itself is styled. A control without
        ' children leaves the loop in SetMyStyle with nothing to do.
        SetMyStyle(ctl.Controls)


        Return bInternStyle
    End Function

End Module
